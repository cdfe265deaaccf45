Imports NorteVo
Imports NorteVo.Parsers
Imports QueryDesigner.Documents
Imports QueryDesigner.QueryDesignObjects

''' <summary>
''' The program's main window (MDI parent), opened after the sign-on. Each top-level window gets the sign-on's context
''' (web-service URL, user id and name, separator, worlds, timeout) from here, opens as a child of this window or as a
''' dialog over it, and raises its events here. The forecast windows also get the forecast database's connection from
''' conf.xml (ForecastServerConfigFile) beside the program.
''' </summary>
Public Class MainForm

    ''' <summary>The application name the forecast documents are kept under on the server.</summary>
    Private Const SystemAppId As String = "DEMANDPLANNING"

    Private m_WebServiceURL As String
    Private m_UserId As Integer
    Private m_UserName As String
    Private m_Password As String
    Private m_AppSeparator As String
    Private m_UseCompression As Boolean
    Private m_IsSysAdmin As Boolean
    Private m_WorldsUserCanAccess As Hashtable
    Private m_TimeoutSeconds As Integer
    Private m_ShowStartup As Boolean
    Private m_ForecastConnObject As ConnectionObject
    ''' <summary>The server name the user signed on to (the sign-on form keeps it as LastServer); favourites are kept by it.</summary>
    Private m_ServerName As String

    Public Sub New(ByVal SignOn As ValidateUserHelper)
        InitializeComponent()

        m_WebServiceURL = SignOn.WebServiceURL
        m_UserId = SignOn.UserId
        m_UserName = SignOn.UserName
        m_Password = SignOn.Password
        m_AppSeparator = SignOn.AppSeparator
        m_UseCompression = CBool(SignOn.UseCompression)
        m_IsSysAdmin = SignOn.IsUserASysAdmin
        m_WorldsUserCanAccess = SignOn.WorldsUserCanAccess
        If m_WorldsUserCanAccess Is Nothing Then m_WorldsUserCanAccess = New Hashtable
        ForecastGlobals.gWorldsUserCanAccess = m_WorldsUserCanAccess

        Dim ac As New ForecastAppConfig
        m_TimeoutSeconds = ac.ConfigSettings.ServerTimeout
        m_ShowStartup = ac.ConfigSettings.ShowStartup
        m_ServerName = ac.ConfigSettings.LastServer
        If ac.ConfigSettings.LastWindowState = FormWindowState.Maximized.ToString Then WindowState = FormWindowState.Maximized
        ac.Cleanup()

        Dim sc As New ForecastServerConfigFile
        m_ForecastConnObject = sc.ConfigSettings.GetForecastDatabaseConnectionObject()
        sc.Cleanup()

        Text = Text & " - " & m_UserName
        UpdateMainInterface(Me, False)
    End Sub

    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If m_ShowStartup Then mnuStartPage.PerformClick()
    End Sub

    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        Dim ac As New ForecastAppConfig
        ac.ConfigSettings.LastWindowState = WindowState.ToString
        ac.WriteConfigFile()
        ac.Cleanup()
    End Sub

    ''' <summary>
    ''' The forecast entries follow the front window when their menu opens: Mono raises no Activated for a child that
    ''' comes to the front because another closed or from the Window list, and the entries stayed as the last one left them.
    ''' </summary>
    Private Sub mnuForecasts_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuForecasts.DropDownOpening
        Dim doc As ForecastDocumentUI = ActiveForecast()
        UpdateMainInterface(doc, doc IsNot Nothing AndAlso doc.IsOwner)
    End Sub

    Private Sub ShowChild(ByVal f As System.Windows.Forms.Form)
        f.MdiParent = Me
        f.Show()
    End Sub

    Private Function NewWebService() As LanreVex.LanreVexWebServices
        Return New LanreVex.LanreVexWebServices With {.Url = m_WebServiceURL, .Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()}
    End Function

    ''' <summary>Asks for a server path in one area (to open, or to save as); "" when cancelled.</summary>
    Private Function SelectServerPath(ByVal Area As BlueSkyOpenSaveForm.ServerAreas, Optional ByVal DialogType As BlueSkyOpenSaveForm.DialogTypes = BlueSkyOpenSaveForm.DialogTypes.OpenDialog) As String
        Dim dlg As New BlueSkyOpenSaveForm(DialogType, m_WebServiceURL)
        dlg.CurrentUserId = m_UserId
        dlg.CurrentUserName = m_UserName
        dlg.SelectedArea = Area
        If Area = BlueSkyOpenSaveForm.ServerAreas.Application Then
            dlg.ApplicationArea = BlueSkyOpenSaveForm.ApplicationAreas.Forecast
            dlg.ApplicationName = SystemAppId
            dlg.ApplicationIsUserSpecific = True
            dlg.ApplicationAllowSharing = True
            AddHandler dlg.DeleteApplicationFile, AddressOf DeleteFileEvent
            AddHandler dlg.ShareEvent, AddressOf ShareEvent
        End If
        dlg.ShowDialog()
        If dlg.Status Then Return dlg.FullPath
        Return ""
    End Function

    ''' <summary>The server id of a document path in an area, -1 when the server does not know it.</summary>
    Private Function GetObjectIdFromPath(ByVal ServerPath As String, ByVal Area As BlueSkyOpenSaveForm.ServerAreas) As Integer
        Dim ws As LanreVex.LanreVexWebServices = NewWebService()
        Dim reply As String
        Select Case Area
            Case BlueSkyOpenSaveForm.ServerAreas.World
                reply = ws.GetWorldIdFromPath(ServerPath, GenCert("GetWorldIdFromPath"))
            Case BlueSkyOpenSaveForm.ServerAreas.PerformanceBooks
                reply = ws.GetPerformanceBookIdFromPath(ServerPath, GenCert("GetPerformanceBookIdFromPath"))
            Case BlueSkyOpenSaveForm.ServerAreas.OlapReports
                reply = ws.GetOlapReportIdFromPath(ServerPath, GenCert("GetOlapReportIdFromPath"))
            Case Else
                reply = ws.GetApplicationDocIdFromPath(ServerPath, GenCert("GetApplicationDocIdFromPath"))
        End Select
        Dim id As New GetObjectId(reply, m_AppSeparator)
        If id.ReturnType <> ReturnTypes.OK Then
            bsMessageBox(id.ErrorMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            Return -1
        End If
        Return id.ID
    End Function

#Region "Events of the windows"

    Private Sub UpdateMainProgress(ByVal msg As String, ByVal perc As Integer)
        lblStatus.Text = msg
        pbStatus.Visible = perc > 0 AndAlso perc < 100
        pbStatus.Value = Math.Max(0, Math.Min(100, perc))
        StatusStrip1.Refresh()
    End Sub

    ''' <summary>The forecast entries that change a forecast are the owner's; the front window tells who that is.</summary>
    Private Sub UpdateMainInterface(ByVal sender As Object, ByVal IsOwner As Boolean)
        Dim forecastOpen As Boolean = TypeOf sender Is ForecastDocumentUI
        mnuForecastGenerate.Enabled = forecastOpen AndAlso IsOwner
        mnuForecastAddItems.Enabled = forecastOpen AndAlso IsOwner
        mnuForecastUsers.Enabled = forecastOpen AndAlso IsOwner
        mnuForecastPriceLists.Enabled = forecastOpen
        mnuForecastErrorReport.Enabled = forecastOpen
    End Sub

    Private Sub OpenForecastEvent(ByVal ForecastID As String, ByVal ForecastPath As String)
        Dim doc As New GetApplicationDoc(NewWebService().GetApplicationDoc(ForecastPath, False, GenCert("GetApplicationDoc")), m_AppSeparator)
        If doc.ReturnType <> ReturnTypes.OK Then
            bsMessageBox(doc.ErrorMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            Return
        End If
        Dim fdf As New ForecastDefinitionFile
        Dim def As ForecastDefinition = fdf.DeserializeFromText(doc.ApplicationDocXML)
        fdf.Cleanup()
        SetForecastContext(def, ForecastPath)

        Dim f As New ForecastDocumentUI(def, m_ForecastConnObject, m_AppSeparator)
        AddHandler f.UpdateMainProgress, AddressOf UpdateMainProgress
        AddHandler f.UpdateMainInterfaceMenuOptions, AddressOf UpdateMainInterface
        AddHandler f.RunWizard, AddressOf RunWizard
        AddHandler f.DoExceleration, AddressOf DoExceleration
        AddHandler f.Closing, AddressOf ForecastClosing
        ShowChild(f)
    End Sub

    ''' <summary>The forecast document's wizard: the same dialog on its definition, then the document's generator
    ''' (ForecastBuilderUIrw) builds it again and the document reloads.</summary>
    Private Sub RunWizard(ByVal sender As Object)
        Dim doc As ForecastDocumentUI = CType(sender, ForecastDocumentUI)
        Dim wiz As New ForecastWizard(doc.ForecastDefinition, SourceColumns(doc.ForecastDefinition))
        wiz.ShowDialog()
        If Not wiz.Status Then Return
        GenerateForecastDocument(doc.ForecastDefinition)
        doc.ReloadData(True, True)
    End Sub

    ''' <summary>The document's own generator (ForecastGeneratorRw, its _FORECAST rows); ForecastBuilderUI's generator
    ''' builds that table in the column layout of the workbooks' forecasts.</summary>
    Private Sub GenerateForecastDocument(ByVal def As ForecastDefinition)
        Dim f As New ForecastBuilderUIrw(def, m_ForecastConnObject, ForecastGlobals.RunTypes.Generate)
        f.StartOnLoad = True
        f.ShowDialog()
    End Sub

    ''' <summary>
    ''' A forecast document with changes asks to be saved before it closes, as its own closing asks, so that its host
    ''' writes the definition when ForecastDocumentUI.Save says so; its own closing then asks no more. Cancel keeps it open.
    ''' </summary>
    Private Sub ForecastClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
        Dim doc As ForecastDocumentUI = CType(sender, ForecastDocumentUI)
        If doc.AlreadyAskedToSaveFlag OrElse Not doc.IsSaveNecessary() Then Return
        Select Case bsMessageBox("Save Changes?", bsMsgBox.Buttons.YesNoCancel, bsMsgBox.MsgBoxStyle.Question, "Save?")
            Case bsMsgBox.ReturnValues.Cancel
                e.Cancel = True
                Return
            Case bsMsgBox.ReturnValues.Yes
                SaveForecast(doc)
        End Select
        doc.AlreadyAskedToSaveFlag = True
    End Sub

    ''' <summary>ForecastDocumentUI.Save writes the forecast's data and view; when it returns True the definition is the
    ''' host's to write.</summary>
    Private Sub SaveForecast(ByVal doc As ForecastDocumentUI)
        If doc.Save(False) Then StoreForecast(doc.ForecastDefinition)
    End Sub

    ''' <summary>
    ''' The definition's XML (ForecastDefinitionFile) goes to the server's applications area under its path, as the
    ''' application document whose id is the forecast's number (the start page and the documents read F&lt;id&gt;_FORECAST).
    ''' </summary>
    Private Function StoreForecast(ByVal def As ForecastDefinition) As Boolean
        Dim fdf As New ForecastDefinitionFile(def)
        Dim xml As String = fdf.SerializeToText()
        fdf.Cleanup()
        Dim res As New SaveQuery(NewWebService().SaveApplicationDoc(CInt(def.Id.Substring(1)), SystemAppId, def.CurrentFileName, xml, False,
            IO.Path.GetFileNameWithoutExtension(def.CurrentFileName), "", m_UserId, def.CreatedDate, GenCert("SaveApplicationDoc")), m_AppSeparator)
        If res.ReturnType <> ReturnTypes.OK Then
            bsMessageBox(res.ErrorMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            Return False
        End If
        def.IsDirty = False
        Return True
    End Function

    ''' <summary>
    ''' A forecast the wizard made in a grid report is saved under a name in the user's forecasts; the forecast document's
    ''' generator then builds its forecast and models tables in place of the report's (same names, other columns) and it
    ''' opens as a forecast document.
    ''' </summary>
    Private Sub SaveNewForecast(ByVal def As ForecastDefinition)
        Dim forecastPath As String = SelectServerPath(BlueSkyOpenSaveForm.ServerAreas.Application, BlueSkyOpenSaveForm.DialogTypes.SaveAs)
        If forecastPath = "" Then Return
        def.CurrentFileName = forecastPath
        If Not StoreForecast(def) Then Return
        With New ForecastGenerator(def, m_ForecastConnObject)
            .DropForecastTables()
            .DropModelsTable()
            .CleanUp()
        End With
        GenerateForecastDocument(def)
        OpenForecastEvent("", forecastPath)
    End Sub

    ''' <summary>The document's export to a spreadsheet: its pivot grid as ExportFilesForExceleration writes it, kept where
    ''' the user says.</summary>
    Private Sub DoExceleration(ByVal sender As Object)
        Dim xls As String = "", img As String = ""
        If Not CType(sender, ForecastDocumentUI).ExportFilesForExceleration(True, False, xls, img) Then Return
        Dim dlg As New SaveFileDialog With {.Filter = "Excel files (*.xls)|*.xls", .FileName = IO.Path.GetFileName(xls)}
        If dlg.ShowDialog() = DialogResult.OK Then IO.File.Copy(xls, dlg.FileName, True)
    End Sub

    ''' <summary>A definition works with the forecast database, the web service and the signed-on user.</summary>
    Private Sub SetForecastContext(ByVal def As ForecastDefinition, ByVal ForecastPath As String)
        def.ForecastConnectionObject = m_ForecastConnObject
        def.CurrentFileName = ForecastPath
        def.WebServiceURL = m_WebServiceURL
        def.UserName = m_UserName
        def.UserId = m_UserId
        def.SetEncryptedPassword(m_Password)
    End Sub

    ''' <summary>
    ''' The grid report's Forecast Wizard. A report without a forecast gets a new definition over its dataset (its world
    ''' query runs through the web service, a local query on its own connection); the wizard picks its fields from the
    ''' columns of that source, ForecastBuilderUI generates it and the report shows it in its demand-planning layout.
    ''' </summary>
    Private Sub RunForecastWizard(ByVal sender As GridReportForm)
        Dim def As ForecastDefinition = sender.ForecastDefinition
        If def Is Nothing Then
            If sender.ReportDoc.DatasetObject Is Nothing OrElse sender.ReportDoc.DatasetObject.DatasetArray.Count = 0 Then Return
            def = New ForecastDefinition(m_ForecastConnObject)
            def.Dataset = sender.ReportDoc.DatasetObject
            Dim q As DatasetQuery = def.Dataset.DatasetArray(0)
            If q.DatasetQueryType = DatasetQuery.DatasetQueryTypes.World Then
                def.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.BlueSkyEnterprise
            Else
                def.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.LocalDataSource
                def.LDS = q.LocalDataObject
            End If
            SetForecastContext(def, sender.ReportDoc.ReportName)
        End If
        Dim wiz As New ForecastWizard(def, SourceColumns(def))
        wiz.ShowDialog()
        If Not wiz.Status Then Return
        sender.ForecastDefinition = def
        sender.ForecastDbConnectionObject = m_ForecastConnObject
        RunForecastBuilder(sender, ForecastGlobals.RunTypes.Generate)
    End Sub

    ''' <summary>The columns of a forecast's data source as its generators read them (ForecastGenerator.BuildStagingTable):
    ''' the world query's schema from the web service, or the local query's from its own connection.</summary>
    Private Function SourceColumns(ByVal def As ForecastDefinition) As IEnumerable(Of String)
        Dim fsc As DBInstance.DatabaseClasses.FileStructureCollection
        If def.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.BlueSkyEnterprise Then
            Dim qdm As New QueryDocumentManager
            qdm.BuildSQL(def.Dataset.DatasetArray(0).QueryDoc, def.WebServiceURL, def.UserId, def.UserName, Nothing, True)
            fsc = qdm.QuerySchema
        Else
            Dim dbi As New BrasaZa.DatabaseClasses.DBInstance(def.LDS.ConnObject.BuildConnectString(), def.LDS.ConnObject.ConnectionType)
            dbi.Connect()
            fsc = dbi.GetQuerySchema(def.LDS.SQLStatement, def.LDS.ConnObject.GetDBTypeMappingName())
            dbi.Close()
        End If
        Return From fs As DBInstance.DatabaseClasses.FileStructure In fsc Select fs.SimpleColumnName
    End Function

    ''' <summary>The report's forecast again, in the measure just picked (the definition holds it).</summary>
    Private Sub ReloadForecast(ByVal sender As GridReportForm, ByVal NewShowIn As String, ByVal CurrentShowIn As String)
        RunForecastBuilder(sender, ForecastGlobals.RunTypes.LoadExisting)
        sender.ForecastDefinition.PreviousMeasureSelected = NewShowIn
    End Sub

    ''' <summary>
    ''' ForecastBuilderUI generates or reads the report's forecast and hands it to the report, which loads it as its
    ''' results; the first time it loads it as a new workbook of the report's name (the views kept for the report's own
    ''' columns do not fit the forecast's), and the demand-planning layout and the grid's forecast handlers are set up.
    ''' </summary>
    Private Sub RunForecastBuilder(ByVal r As GridReportForm, ByVal RunType As ForecastGlobals.RunTypes)
        Dim b As New ForecastBuilderUI(r.ForecastDefinition, m_ForecastConnObject, RunType) With {.StartOnLoad = True, .AutoClose = True}
        AddHandler b.RefreshInterfaceEvent,
            Sub(def As ForecastDefinition, data As DataSet, logs As Hashtable, tree As DataTable, errs As DataTable)
                If data Is Nothing Then Return
                Dim first As Boolean = Not r.ConfigureForDemandPlanning
                r.ConfigureForDemandPlanning = True
                r.ModelLogHash = logs
                r.ForecastTreeGroupData = tree
                Dim workbook As BlueSkyOlapReport = r.ReportDoc
                If first Then workbook = New BlueSkyOlapReport(m_WebServiceURL, m_UserId, m_UserName, BlueSkyOlapReport.ConnectivityTypes.Online,
                    BlueSkyOlapReport.InitModes.NewReport, BlueSkyOlapReport.BlueSkyOlapReportTypes.User) With {.ReportName = r.ReportDoc.ReportName}
                r.LoadForecast(New ValtaTecOlapReportManager With {.ReportDocument = workbook}.SerializeToText(), def.Id, data)
                If first Then
                    r.ConfigureUIForDemandPlanning()
                    r.SetupDemandPlanningGridEventHandlers()
                End If
                r.FillPriceList(def.PriceList)
                r.SetForecastMeasureEditValue(def.LastMeasureSelected)
            End Sub
        b.ShowDialog()
    End Sub

    Private Sub ShareEvent(ByVal ServerPath As String, ByVal Area As BlueSkyOpenSaveForm.ServerAreas)
        Dim id As Integer = GetObjectIdFromPath(ServerPath, Area)
        If id < 0 Then Return
        If Area = BlueSkyOpenSaveForm.ServerAreas.OlapReports Then
            Call New BlueSkyOlapShares(m_WebServiceURL, id, m_UserName, m_UserId).ShowDialog()
        Else
            Call New ShareObjectForm(m_WebServiceURL, id, IO.Path.GetFileNameWithoutExtension(ServerPath), m_UserName, m_UserId, _
                                     ShareObjectForm.SharedObjectTypes.Application, SystemAppId, ServerPath).ShowDialog()
        End If
    End Sub

    ''' <summary>The open dialog has asked to delete a forecast document: it goes from the server.</summary>
    Private Sub DeleteFileEvent(ByVal sender As Object, ByVal FilePath As String, ByVal ParentPath As String)
        Dim id As Integer = GetObjectIdFromPath(FilePath, BlueSkyOpenSaveForm.ServerAreas.Application)
        If id < 0 Then Return
        Dim res As New GetBooleanResponse(NewWebService().DeleteApplicationDoc(id, SystemAppId, FilePath, GenCert("DeleteApplicationDoc")), m_AppSeparator)
        If res.ReturnType <> ReturnTypes.OK Then bsMessageBox(res.ErrorMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    End Sub

    Private Sub OpenFileEvent(ByVal SourcePath As String, ByVal Area As BlueSkyOpenSaveForm.ServerAreas)
        Select Case Area
            Case BlueSkyOpenSaveForm.ServerAreas.World
                Dim world As New GetWorld(NewWebService().GetWorld(SourcePath, False, GenCert("GetWorld")), m_AppSeparator)
                If world.ReturnType <> ReturnTypes.OK Then
                    bsMessageBox(world.ErrorMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                    Return
                End If
                Dim f As WorldDesigner = NewWorldDesigner()
                f.LoadDocument(world.WorldXML)
                f.Tag = SourcePath
            Case BlueSkyOpenSaveForm.ServerAreas.PerformanceBooks
                Dim id As Integer = GetObjectIdFromPath(SourcePath, Area)
                If id >= 0 Then ShowBookDesigner(id, False)
            Case BlueSkyOpenSaveForm.ServerAreas.Application
                OpenForecastEvent("", SourcePath)
            Case BlueSkyOpenSaveForm.ServerAreas.OlapReports
                OpenServerReport(SourcePath)
        End Select
    End Sub

    Private Sub RunEditor(ByVal EditorId As Integer, ByVal EditorPath As String)
        Call New GenericEditorRuntime(EditorPath, Me, m_WebServiceURL, m_AppSeparator, m_TimeoutSeconds).RunEditor()
    End Sub

    Private Sub ShowVMIConsoleDetails(ByVal Customer As String, ByVal ProcessDate As Date, ByVal DisplayType As VMIConsoleDetails.DisplayTypes)
        Dim f As New VMIConsoleDetails(m_WebServiceURL, m_TimeoutSeconds, m_AppSeparator, m_UserId, m_UserName, m_IsSysAdmin, DisplayType)
        f.CurrentCustomer = Customer
        ShowChild(f)
        f.RefreshData(Customer, ProcessDate, False)
    End Sub

#End Region

#Region "Menu"

    Private Sub mnuExplorer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExplorer.Click
        Dim f As New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.Browse, m_WebServiceURL)
        f.CurrentUserId = m_UserId
        f.CurrentUserName = m_UserName
        f.CurrentServerName = m_ServerName
        AddHandler f.OpenFile, AddressOf OpenFileEvent
        AddHandler f.ShareEvent, AddressOf ShareEvent
        AddHandler f.DeleteApplicationFile, AddressOf DeleteFileEvent
        f.ShowDialog()
    End Sub

    Private Sub mnuProxySettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProxySettings.Click
        Call New ProxySettings().ShowDialog()
    End Sub

    Private Sub mnuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExit.Click
        Close()
    End Sub

    ''' <summary>040's database tree, docked at the left while world designers are open: its tables are dragged onto a
    ''' world's diagram.</summary>
    Private m_DatabaseTree As BrasaZa.DBTreeView

    ''' <summary>A world designer; its Tag keeps the world's server path once it has one.</summary>
    Private Function NewWorldDesigner() As WorldDesigner
        If m_DatabaseTree Is Nothing Then
            m_DatabaseTree = New BrasaZa.DBTreeView With {.Dock = DockStyle.Left, .Width = 280}
            Dim split As New Splitter With {.Dock = DockStyle.Left}
            Controls.Add(m_DatabaseTree)
            Controls.Add(split)
            Controls.SetChildIndex(m_DatabaseTree, 0)
            Controls.SetChildIndex(split, 0)
        End If
        Dim f As New WorldDesigner
        f.WebServiceURL = m_WebServiceURL
        ShowChild(f)
        Return f
    End Function

    Private Sub mnuWorldDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWorldDesigner.Click
        NewWorldDesigner()
    End Sub

    Private Sub mnuOpenWorld_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenWorld.Click
        Dim worldPath As String = SelectServerPath(BlueSkyOpenSaveForm.ServerAreas.World)
        If worldPath <> "" Then OpenFileEvent(worldPath, BlueSkyOpenSaveForm.ServerAreas.World)
    End Sub

    Private Sub mnuSaveWorld_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveWorld.Click
        Dim f As WorldDesigner = TryCast(ActiveMdiChild, WorldDesigner)
        If f IsNot Nothing Then SaveWorld(f, TryCast(f.Tag, String))
    End Sub

    Private Sub mnuSaveWorldAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveWorldAs.Click
        Dim f As WorldDesigner = TryCast(ActiveMdiChild, WorldDesigner)
        If f IsNot Nothing Then SaveWorld(f, Nothing)
    End Sub

    ''' <summary>Saves the designer's world on the server at WorldPath; with none, asks where and gives the world a new id.</summary>
    Private Sub SaveWorld(ByVal f As WorldDesigner, ByVal WorldPath As String)
        Dim ws As LanreVex.LanreVexWebServices = NewWebService()
        Dim doc As ERDocument = f.Document
        If String.IsNullOrEmpty(WorldPath) Then
            Dim dlg As New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.SaveAs, m_WebServiceURL)
            dlg.CurrentUserId = m_UserId
            dlg.CurrentUserName = m_UserName
            dlg.SelectedArea = BlueSkyOpenSaveForm.ServerAreas.World
            dlg.ShowDialog()
            If Not dlg.Status Then Return
            WorldPath = dlg.FullPath
            Dim uid As New GetUniqueId(ws.GetUniqueId(GenCert("GetUniqueId")), m_AppSeparator)
            If uid.ReturnType <> ReturnTypes.OK Then
                bsMessageBox(uid.ErrorMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                Return
            End If
            doc.Id = uid.UID
            If doc.WorldName Is Nothing OrElse doc.WorldName.Trim = "" OrElse doc.WorldName = "Untitled" Then doc.WorldName = IO.Path.GetFileNameWithoutExtension(WorldPath)
        End If
        f.SyncronizeObjects()
        Dim reply As New SaveQuery(ws.SaveWorld(doc.Id, WorldPath, doc.SerializeToXMLText(), False, doc.WorldName, doc.Description, m_UserId, Now.ToShortDateString, GenCert("SaveWorld")), m_AppSeparator)
        If reply.ReturnType <> ReturnTypes.OK Then
            bsMessageBox(reply.ErrorMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            Return
        End If
        f.Tag = WorldPath
        f.WorldNameChanged(doc.WorldName)
    End Sub

    Private Sub mnuImportWorld_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuImportWorld.Click
        Dim dlg As New OpenFileDialog With {.Filter = "XML Files (*.xml)|*.xml|All files (*.*)|*.*", .CheckFileExists = True}
        If dlg.ShowDialog() = DialogResult.OK Then NewWorldDesigner().ImportWorld(dlg.FileName)
    End Sub

    Private Sub mnuExportWorld_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuExportWorld.Click
        Dim f As WorldDesigner = TryCast(ActiveMdiChild, WorldDesigner)
        If f IsNot Nothing Then f.ExportWorld()
    End Sub

    ''' <summary>The quick query as the Office host runs it (the wizard, the dataset builder when asked for, the offer to
    ''' save it in the datasets area, the run); the run's rows open in a grid report window over its dataset.</summary>
    Private Sub mnuQueryWizard_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuQueryWizard.Click
        Dim addin As New BlueSkyOffice.BlueSkyOfficeAddInFramework(m_WebServiceURL, NorteVo.Globals.GetWebServiceTimeoutMilliSeconds(), m_UserName, m_AppSeparator)
        addin.Initialize()
        Dim result As BlueSkyOffice.DatasetResult = addin.NewDataset()
        If result.ResultsTable IsNot Nothing Then
            Dim f As New GridReportForm(m_WebServiceURL, m_UserId, BlueSkyOlapReport.ConnectivityTypes.Online, BlueSkyOlapReport.InitModes.NewReport, BlueSkyOlapReport.BlueSkyOlapReportTypes.User)
            ShowReport(f)
            f.ReportDoc.DatasetObject = addin.Document
            f.ReportDoc.DatasetResults = result.ResultsTable
            f.Grid.DataSource = result.ResultsTable
        End If
        addin.Cleanup()
    End Sub

    Private Sub mnuQueryBuilder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuQueryBuilder.Click
        Dim wiz As New DatasetQueryWizard(m_WebServiceURL, Nothing, m_UserId, m_UserName)
        wiz.RuntimeParameters = Nothing
        wiz.WorldsUserCanAccess = m_WorldsUserCanAccess
        wiz.OpenQueryDocument(Nothing)
        wiz.ShowDialog()
    End Sub

    Private Sub mnuPublishedQueries_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPublishedQueries.Click
        ShowChild(New PublishedQueriesForm(m_WebServiceURL, m_AppSeparator, m_UseCompression, m_UserId, m_UserName, m_IsSysAdmin))
    End Sub

    Private Sub mnuDataCubes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDataCubes.Click
        ShowChild(New QueryGroupScheduling(m_WebServiceURL, m_UserId, m_UserName))
    End Sub

    Private Sub mnuDatasetBuilder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDatasetBuilder.Click
        Dim f As New DataSetBuilder(m_WebServiceURL, m_UserId, m_UserName)
        f.WorldsUserCanAccess = m_WorldsUserCanAccess
        f.ShowDialog()
    End Sub

    Private Sub mnuNewGridReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewGridReport.Click
        ShowReport(New GridReportForm(m_WebServiceURL, m_UserId, BlueSkyOlapReport.ConnectivityTypes.Online, BlueSkyOlapReport.InitModes.NewReport, BlueSkyOlapReport.BlueSkyOlapReportTypes.User))
    End Sub

    Private Sub mnuNewPivotReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewPivotReport.Click
        ShowReport(New PivotReportForm(m_WebServiceURL, m_UserId, BlueSkyOlapReport.ConnectivityTypes.Online, BlueSkyOlapReport.InitModes.NewReport, BlueSkyOlapReport.BlueSkyOlapReportTypes.User))
    End Sub

    ''' <summary>A report window opens with the signed-on user as its user.</summary>
    Private Sub ShowReport(ByVal f As System.Windows.Forms.Form)
        If TypeOf f Is GridReportForm Then
            AddHandler CType(f, GridReportForm).UpdateMainStatus, AddressOf UpdateMainProgress
            AddHandler CType(f, GridReportForm).SaveEvent, AddressOf SaveReport
            AddHandler CType(f, GridReportForm).RunForecastWizard, AddressOf RunForecastWizard
            AddHandler CType(f, GridReportForm).ReloadForecast, AddressOf ReloadForecast
            CType(f, GridReportForm).btnForecastWizard.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        Else
            AddHandler CType(f, PivotReportForm).SaveEvent, AddressOf SaveReport
        End If
        Dim r As Object = f
        r.CurrentUserName = m_UserName
        r.CurrentServerName = m_ServerName
        r.ReportDoc.CurrentUserName = m_UserName
        ShowChild(f)
    End Sub

    Private Sub mnuOpenWorkbookPackage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenWorkbookPackage.Click
        Dim f As New GridReportForm(m_WebServiceURL, m_UserId, BlueSkyOlapReport.ConnectivityTypes.Offline, BlueSkyOlapReport.InitModes.DSSReportFile, BlueSkyOlapReport.BlueSkyOlapReportTypes.User)
        ShowReport(f)
        If Not f.OpenWorkbookPackage() Then f.Close()
    End Sub

    ''' <summary>A workbook kept in the user's local cache (its .rpt report file) opens in the window of its layout.</summary>
    Private Sub mnuOpenLocalCacheReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenLocalCacheReport.Click
        Dim dlg As New OpenLocalCacheReport(m_UserName)
        dlg.ShowDialog()
        If Not dlg.Status Then Return
        Dim mgr As New ValtaTecOlapReportManager
        Dim xml As String = mgr.ReadFromTextFile(dlg.SelectedFile, Nothing)
        Dim askToRun As Boolean
        If mgr.DeserializeFromText(xml).LayoutType = BlueSkyOlapReport.LayoutTypes.GRID Then
            Dim f As New GridReportForm(m_WebServiceURL, m_UserId, BlueSkyOlapReport.ConnectivityTypes.Online, BlueSkyOlapReport.InitModes.ExistingReport, BlueSkyOlapReport.BlueSkyOlapReportTypes.User)
            ShowReport(f)
            f.LoadDocument(xml, m_WebServiceURL, m_UserName, m_UserId, "", False, BlueSkyOlapReport.ConnectivityTypes.Online, askToRun)
            OfferToRun(f, askToRun)
        Else
            Dim f As New PivotReportForm(m_WebServiceURL, m_UserId, BlueSkyOlapReport.ConnectivityTypes.Online, BlueSkyOlapReport.InitModes.ExistingReport, BlueSkyOlapReport.BlueSkyOlapReportTypes.User)
            ShowReport(f)
            f.LoadDocument(xml, m_WebServiceURL, m_UserName, m_UserId, "", False, BlueSkyOlapReport.ConnectivityTypes.Online, askToRun)
            OfferToRun(f, askToRun)
        End If
    End Sub

    ''' <summary>A workbook of the server's OLAP reports area opens in the window of its layout and keeps its path.</summary>
    Private Sub OpenServerReport(ByVal ReportPath As String)
        Dim rpt As New GetOlapReport(NewWebService().GetOlapReport(ReportPath, False, GenCert("GetOlapReport")), m_AppSeparator)
        If rpt.ReturnType <> ReturnTypes.OK Then
            bsMessageBox(rpt.ErrorMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            Return
        End If
        Dim f As Object
        If New ValtaTecOlapReportManager().DeserializeFromText(rpt.ReportXML).LayoutType = BlueSkyOlapReport.LayoutTypes.GRID Then
            f = New GridReportForm(m_WebServiceURL, m_UserId, BlueSkyOlapReport.ConnectivityTypes.Online, BlueSkyOlapReport.InitModes.ExistingReport, BlueSkyOlapReport.BlueSkyOlapReportTypes.User)
        Else
            f = New PivotReportForm(m_WebServiceURL, m_UserId, BlueSkyOlapReport.ConnectivityTypes.Online, BlueSkyOlapReport.InitModes.ExistingReport, BlueSkyOlapReport.BlueSkyOlapReportTypes.User)
        End If
        ShowReport(f)
        f.CurrentWorkbookPath = ReportPath
        Dim askToRun As Boolean
        f.LoadDocument(rpt.ReportXML, m_WebServiceURL, m_UserName, m_UserId, "", False, BlueSkyOlapReport.ConnectivityTypes.Online, askToRun)
        OfferToRun(f, askToRun)
    End Sub

    ''' <summary>A workbook opened without results (LoadDocument's AskToRun) asks to be run, and runs as Report > Run runs it.</summary>
    Private Sub OfferToRun(ByVal r As Object, ByVal askToRun As Boolean)
        If askToRun AndAlso bsMessageBox("Would you like to run the report?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Run Report?") = bsMsgBox.ReturnValues.Yes Then r.RunReport()
    End Sub

    Private Sub mnuSharedWorkbooks_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSharedWorkbooks.Click
        Dim dlg As New OpenSharedWorkbooks(m_WebServiceURL, m_UserName)
        dlg.ShowDialog()
        If dlg.Status Then OpenServerReport(dlg.SelectedValue)
    End Sub

    ''' <summary>041's favourites tree of the server signed on to, beside the reports; its Open opens the workbook.</summary>
    Private Sub mnuFavorites_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFavorites.Click
        Dim favs As New FavoritesTree With {.Dock = DockStyle.Fill}
        AddHandler favs.OpenEvent, Sub(path As String, type As String) OpenServerReport(path)
        Dim f As New Form With {.Text = "Favorites", .Width = 320, .Height = 420, .ShowInTaskbar = False}
        f.Controls.Add(favs)
        favs.LoadTheTree(m_ServerName, m_UserName, "", True)
        f.Show(Me)
    End Sub

    Private Sub mnuOlapShares_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOlapShares.Click
        Dim reportPath As String = SelectServerPath(BlueSkyOpenSaveForm.ServerAreas.OlapReports)
        If reportPath <> "" Then ShareEvent(reportPath, BlueSkyOpenSaveForm.ServerAreas.OlapReports)
    End Sub

    Private Sub mnuStartPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuStartPage.Click
        Dim f As New ForecastStartPage(m_ForecastConnObject, m_WebServiceURL, m_UserId, m_UserName, m_Password, SystemAppId, m_AppSeparator, ForecastDocumentUI.AdjustmentPrefix)
        AddHandler f.UpdateMainProgress, AddressOf UpdateMainProgress
        AddHandler f.UpdateMainInterface, AddressOf UpdateMainInterface
        AddHandler f.OpenForecastEvent, AddressOf OpenForecastEvent
        AddHandler f.ShareEvent, AddressOf ShareEvent
        AddHandler f.DeleteFileEvent, AddressOf DeleteFileEvent
        ShowChild(f)
    End Sub

    Private Sub mnuOpenForecast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpenForecast.Click
        Dim forecastPath As String = SelectServerPath(BlueSkyOpenSaveForm.ServerAreas.Application)
        If forecastPath <> "" Then OpenForecastEvent("", forecastPath)
    End Sub

    ''' <summary>The forecast entries work on the forecast in the front window.</summary>
    Private Function ActiveForecast() As ForecastDocumentUI
        Return TryCast(ActiveMdiChild, ForecastDocumentUI)
    End Function

    Private Sub mnuForecastGenerate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuForecastGenerate.Click
        Dim doc As ForecastDocumentUI = ActiveForecast()
        If doc Is Nothing Then Return
        GenerateForecastDocument(doc.ForecastDefinition)
        doc.ReloadData(True, True)
    End Sub

    ''' <summary>The front forecast document is saved; a forecast the wizard made in the front grid report is saved as a
    ''' new forecast document.</summary>
    Private Sub mnuSaveForecast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveForecast.Click
        Dim doc As ForecastDocumentUI = ActiveForecast()
        Dim r As GridReportForm = TryCast(ActiveMdiChild, GridReportForm)
        If doc IsNot Nothing Then
            SaveForecast(doc)
        ElseIf r IsNot Nothing AndAlso r.ForecastDefinition IsNot Nothing Then
            SaveNewForecast(r.ForecastDefinition)
        End If
    End Sub

    ''' <summary>
    ''' The front grid report's forecast (ForecastGenerator's tables) is published where PublishForecastLocation says: into
    ''' the forecast's own data source (its local connection, or the world's that its query ran on), or into the NorteNix
    ''' database that the web service names, as the VMI console reads it.
    ''' </summary>
    Private Sub mnuPublishForecast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPublishForecast.Click
        Dim r As GridReportForm = TryCast(ActiveMdiChild, GridReportForm)
        If r Is Nothing OrElse r.ForecastDefinition Is Nothing Then Return
        Dim def As ForecastDefinition = r.ForecastDefinition
        Dim location As New PublishForecastLocation
        location.ShowDialog()
        If Not location.Status Then Return
        Dim lds As New BrasaZa.DatabaseClasses.LocalDataSourceObject
        If location.Selection = PublishForecastLocation.SelectionResults.NorteNix Then
            Dim ws As LanreVex.LanreVexWebServices = NewWebService()
            lds.ConnectionString = ws.GetSystemSetting("NorteNixConnectString", GenCert("GetSystemSetting"))
            lds.ConnObject.ConnectionType = VMIConsoleMain.GetNorteNixDBType(ws.GetSystemSetting("NorteNixDatabaseType", GenCert("GetSystemSetting")))
        Else
            lds.ConnObject = If(def.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.LocalDataSource, def.LDS.ConnObject, def.Dataset.DatasetArray(0).QueryDoc.RuntimeConnectionObj)
            lds.ConnectionString = lds.ConnObject.BuildConnectString()
        End If
        Dim gen As New ForecastGenerator(def, m_ForecastConnObject)
        AddHandler gen.ProgressEvent, Sub(value As Integer, caption As String) UpdateMainProgress(caption, value)
        gen.PublishForecast(IO.Path.GetFileNameWithoutExtension(def.CurrentFileName), lds)
        gen.CleanUp()
    End Sub

    ''' <summary>The event types a forecast's months can be marked with, kept in the forecast database.</summary>
    Private Sub mnuEventsSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEventsSetup.Click
        Dim gen As New ForecastGeneratorRw(Nothing, m_ForecastConnObject, m_UserName)
        Dim types As DataTable = gen.GetEventTypesDataForEditor()
        gen.CleanUp()
        Call New EventsSetupForm(m_ForecastConnObject, m_ForecastConnObject.DefaultDateFormat, BrasaZa.GenericTableDataEditor.SourceTypes.DataTable, types,
                                 "FCST_EVENTS", "", False, "Events Setup", "The events that a forecast's months can be marked with",
                                 New ArrayList From {"EVENT_ID"}, New ArrayList From {"EVENT_ID"}, Nothing, Nothing,
                                 New BrasaZa.GridFieldDefaultValueCollection From {New BrasaZa.GridFieldDefaultValue("EVENT_ID", "NEGATIVESEQUENCE")}, "", "", False, True, False, False, m_UserName).ShowDialog()
    End Sub

    ''' <summary>New items (ForecastAddItems) go into the forecast in the front window, one row for each of its date buckets.</summary>
    Private Sub mnuForecastAddItems_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuForecastAddItems.Click
        Dim doc As ForecastDocumentUI = ActiveForecast()
        If doc Is Nothing Then Return
        Dim f As New ForecastAddItems(doc.ForecastDefinition, m_ForecastConnObject)
        f.ShowDialog()
        If f.Status Then doc.ReloadData(True, True)
    End Sub

    Private Sub mnuForecastPriceLists_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuForecastPriceLists.Click
        Dim doc As ForecastDocumentUI = ActiveForecast()
        If doc IsNot Nothing Then ShowChild(New ForecastPriceListManagement(doc.ForecastDefinition, m_ForecastConnObject))
    End Sub

    Private Sub mnuForecastUsers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuForecastUsers.Click
        Dim doc As ForecastDocumentUI = ActiveForecast()
        If doc IsNot Nothing Then ShowChild(New ForecastUserManagement(doc.ForecastDefinition, m_WebServiceURL, m_AppSeparator, m_ForecastConnObject, m_UserName, m_UserId))
    End Sub

    Private Sub mnuForecastErrorReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuForecastErrorReport.Click
        Dim doc As ForecastDocumentUI = ActiveForecast()
        If doc IsNot Nothing Then ShowChild(New ForecastErrorReport(doc.ForecastDefinition, m_ForecastConnObject, m_AppSeparator))
    End Sub

    ''' <summary>The book designer works as the signed-on user (its queries run as that user until another is picked).</summary>
    Private Sub ShowBookDesigner(ByVal BookId As Integer, ByVal IsNewBook As Boolean)
        Dim f As New PerformanceBookDesigner(BookId, m_WebServiceURL)
        f.CurrentUserId = m_UserId
        f.IsNewBookFlag = IsNewBook
        ShowChild(f)
    End Sub

    ''' <summary>A name that passes the dialog's checks becomes a book on the server, which opens in the designer.</summary>
    Private Sub mnuNewBook_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewBook.Click
        Dim dlg As New NewPerformanceBook(m_WebServiceURL)
        dlg.ShowDialog()
        If Not dlg.Status Then Return
        Dim book As New CreatePerformanceBook(NewWebService().CreatePerformanceBook(dlg.BookName, dlg.Description, m_UserId, Now.Date.ToShortDateString, GenCert("CreatePerformanceBook")), m_AppSeparator)
        If book.ReturnType <> ReturnTypes.OK Then
            bsMessageBox(book.ErrorMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            Return
        End If
        ShowBookDesigner(book.PerformanceBookId, True)
    End Sub

    ''' <summary>Writes the front book designer's tabs and current report to the server.</summary>
    Private Sub mnuSaveBook_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveBook.Click
        Dim f As PerformanceBookDesigner = TryCast(ActiveMdiChild, PerformanceBookDesigner)
        If f IsNot Nothing Then f.Save()
    End Sub

    ''' <summary>The signed-on user's flash reports: a tab a group, a grid of its lines.</summary>
    Private Sub mnuFlashReports_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFlashReports.Click
        Dim f As New System.Windows.Forms.Form With {.Text = "Flash Reports", .Width = 900, .Height = 500}
        Dim report As New FlashReport(m_WebServiceURL, m_UserName, True) With {.Dock = DockStyle.Fill}
        f.Controls.Add(report)
        ShowChild(f)
        report.RefreshData()
    End Sub

    Private Sub mnuBookDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBookDesigner.Click
        Dim bookPath As String = SelectServerPath(BlueSkyOpenSaveForm.ServerAreas.PerformanceBooks)
        If bookPath <> "" Then OpenFileEvent(bookPath, BlueSkyOpenSaveForm.ServerAreas.PerformanceBooks)
    End Sub

    Private Sub mnuEditorManagement_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditorManagement.Click
        Dim f As New GenericEditorManagement(m_WebServiceURL, m_TimeoutSeconds, m_AppSeparator, m_UserId, m_UserName, m_IsSysAdmin)
        AddHandler f.RunEditor, AddressOf RunEditor
        ShowChild(f)
    End Sub

    Private Sub mnuEditorList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEditorList.Click
        Dim dlg As New SelectEditorList(m_WebServiceURL, m_TimeoutSeconds, m_AppSeparator, m_UserId, m_UserName)
        dlg.ShowDialog()
        If dlg.Status Then RunEditor(CInt(Val(dlg.SelectedEditorId)), dlg.SelectedEditorPath)
    End Sub

    Private Sub mnuVMIConsole_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuVMIConsole.Click
        Dim f As New VMIConsoleMain(m_WebServiceURL, m_TimeoutSeconds, m_AppSeparator, m_UserId, m_UserName, m_IsSysAdmin)
        AddHandler f.ShowVMIConsoleDetails, AddressOf ShowVMIConsoleDetails
        ShowChild(f)
    End Sub

    Private Sub mnuAlertsConfiguration_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAlertsConfiguration.Click
        ShowChild(New AlertsConfiguration(m_WebServiceURL, m_AppSeparator, m_UserName))
    End Sub

#End Region

#Region "Report menu: the front report window's own work"

    ''' <summary>The front window when it is a grid or pivot report (both offer the same public work), else Nothing.</summary>
    Private Function ActiveReport() As Object
        If TypeOf ActiveMdiChild Is GridReportForm OrElse TypeOf ActiveMdiChild Is PivotReportForm Then Return ActiveMdiChild
        Return Nothing
    End Function

    Private Sub mnuReportDataset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportDataset.Click
        Dim r As Object = ActiveReport()
        If r IsNot Nothing Then r.ShowDatasetBuilder(m_WorldsUserCanAccess)
    End Sub

    Private Sub mnuReportRun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportRun.Click
        Dim r As Object = ActiveReport()
        If r IsNot Nothing Then r.RunReport()
    End Sub

    Private Sub mnuReportSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportSave.Click
        Dim r As Object = ActiveReport()
        If r IsNot Nothing Then SaveReport(r)
    End Sub

    ''' <summary>
    ''' A report window's workbook goes to the server's OLAP reports area. One not yet there gets its name and place
    ''' from the save dialog and a new id, with the signed-on user as owner; the window keeps its path for the next save.
    ''' </summary>
    Private Sub SaveReport(ByVal pr As Object)
        Dim r As Object = pr
        Dim doc As BlueSkyOlapReport = r.ReportDoc
        Dim ws As LanreVex.LanreVexWebServices = NewWebService()
        If String.IsNullOrEmpty(r.CurrentWorkbookPath) Then
            Dim dlg As New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.Save, m_WebServiceURL)
            dlg.CurrentUserId = m_UserId
            dlg.CurrentUserName = m_UserName
            dlg.SelectedArea = BlueSkyOpenSaveForm.ServerAreas.OlapReports
            dlg.ShowDialog()
            If Not dlg.Status Then Return
            r.CurrentWorkbookPath = dlg.FullPath
            doc.ReportName = dlg.FileNameNoExtension
            doc.ReportId = New GetUniqueId(ws.GetUniqueId(GenCert("GetUniqueId")), m_AppSeparator).UID
            doc.Owner = m_UserName
            doc.OwnerId = m_UserId
        End If
        r.SaveCurrentView()
        r.SyncronizeStickyNotes()
        doc.LayoutType = If(TypeOf pr Is GridReportForm, BlueSkyOlapReport.LayoutTypes.GRID, BlueSkyOlapReport.LayoutTypes.OLAP)
        Dim xml As String = New ValtaTecOlapReportManager With {.ReportDocument = doc}.SerializeToText()
        Dim res As New SaveQuery(ws.SaveOlapReport(doc.ReportId, r.CurrentWorkbookPath, xml, False, doc.ReportName, doc.ReportDescription, doc.Owner, GenCert("SaveOlapReport")), m_AppSeparator)
        If res.ReturnType <> ReturnTypes.OK Then bsMessageBox(res.ErrorMessage, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
    End Sub

    Private Sub mnuReportStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportStop.Click
        Dim r As Object = ActiveReport()
        If r IsNot Nothing Then r.StopReport()
    End Sub

    Private Sub mnuReportPrintPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportPrintPreview.Click
        Dim r As Object = ActiveReport()
        If r IsNot Nothing Then r.Print(r.GetCurrentViewName(), True)
    End Sub

    Private Sub mnuReportExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportExport.Click
        Dim r As Object = ActiveReport()
        If r IsNot Nothing Then r.Export()
    End Sub

    Private Sub mnuReportImport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportImport.Click
        Dim r As Object = ActiveReport()
        If r IsNot Nothing Then r.Import()
    End Sub

    Private Sub mnuReportPackage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportPackage.Click
        Dim r As Object = ActiveReport()
        If r IsNot Nothing Then r.CreateWorkbookPackage(m_UserName)
    End Sub

    Private Sub mnuReportLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReportLog.Click
        Dim r As Object = ActiveReport()
        If r IsNot Nothing Then r.ShowZENTAVIOLog()
    End Sub

#End Region

End Class
