Imports System.IO
Imports PelreTo.PririRia
Imports CRAdmin.CRAdmin
Imports DevExpress.XtraBars

''' <summary>
''' The client's main window, an MDI parent. At its start it checks the licence (014's VISCtrl; the program ends where
''' that check says so), shows the splash, signs on to the CR server and keeps the connection and what the server's
''' CRConnObject carries in Globals. It then hosts the start page, job control, the designers, administration and the
''' step palette, and runs the menu and toolbar commands, whose ids are Globals' MNU_/FILE_/VIEW_/BUILD_/SERVER_/TB_
''' constants.
''' </summary>
Public Class MainForm
    Inherits Form

    Private Const SERVER_SEARCHJOBS As Integer = 35
    Private Const HELP_ABOUT As Integer = 28

    Friend WithEvents bm As BarManager
    Friend mnuZoom As BarButtonItem
    Friend mnuLine As BarButtonItem
    Private WithEvents Helper As HelperWindow
    Private WithEvents JobControl As JobControlForm
    Private WithEvents AdminForm As Admin
    Private Palette As frmToolbar
    ''' <summary>Where each open design stands on the server.</summary>
    Private ReadOnly DesignFiles As New Dictionary(Of XFormDoc, RemoteDesignObject)
    Private m_ConnInfo As CRConnObject
    ''' <summary>The option "object double-click opens column layout" (CRConfig.xml; Admin changes it).</summary>
    Private DblClickOpensLayout As Boolean = True
    Private ReadOnly m_ConnInfoArrived As New Threading.ManualResetEvent(False)

    Public Sub New()
        IsMdiContainer = True
        Text = "Designer"
        Size = New Size(1024, 720)
        bm = New BarManager With {.Form = Me}
        Dim menu As New Bar(bm) With {.Text = "Menu"}
        bm.MainMenu = menu
        AddMenu(menu, "&File", MNU_FILE, {FILE_NEW, "&New", FILE_OPEN, "&Open...", FILE_SAVE, "&Save", FILE_SAVEAS, "Save &As...", FILE_CLOSE, "&Close", FILE_EXIT, "E&xit"})
        AddMenu(menu, "&View", MNU_VIEW, {VIEW_DESIGNER, "&Designer", VIEW_JOBCONTROL, "&Job Control", VIEW_ADMINISTER, "&Administer", VIEW_PROPERTIES, "&Properties", VIEW_TOOLBAR, "&Toolbar"})
        AddMenu(menu, "&Build", MNU_BUILD, {BUILD_EXECUTABLE, "Build &Executable"})
        AddMenu(menu, "&Server", MNU_SERVER, {SERVER_CONNECT, "&Connect...", SERVER_SERVERSTATISTICS, "Server &Statistics", SERVER_SEARCHJOBS, "Search &Jobs", SERVER_BACKUPREPORT, "&Backup Report"})
        AddMenu(menu, "&Help", MNU_HELP, {HELP_ABOUT, "&About"})
        Dim tools As New Bar(bm) With {.Text = "Tools", .DockRow = 1}
        For Each t As Object() In {New Object() {TB_NEW, "New"}, New Object() {TB_OPEN, "Open"}, New Object() {TB_SAVE, "Save"},
                                   New Object() {TB_JOBCONTROL, "Job Control"}, New Object() {TB_DESIGNER, "Designer"}, New Object() {TB_ADMINISTRATOR, "Administer"},
                                   New Object() {TB_LINE, "Connect Steps"}, New Object() {TB_ZOOM, "Small Icons"}, New Object() {TB_PROPERTIES, "Properties"},
                                   New Object() {TB_BUILDEXECUTABLE, "Build"}, New Object() {TB_VIEWDATA, "View Data"}}
            Dim b As New BarButtonItem(bm, CStr(t(1))) With {.Id = CInt(t(0))}
            tools.ItemLinks.Add(b)
            If b.Id = TB_LINE Then mnuLine = b
            If b.Id = TB_ZOOM Then mnuZoom = b
        Next
        mnuLine.ButtonStyle = BarButtonStyle.Check
        mnuZoom.ButtonStyle = BarButtonStyle.Check
        bm.EndInit()
    End Sub

    Private Sub AddMenu(ByVal menu As Bar, ByVal caption As String, ByVal id As Integer, ByVal items As Object())
        Dim sub1 As New BarSubItem(bm, caption) With {.Id = id}
        For i As Integer = 0 To items.Length - 1 Step 2
            sub1.ItemLinks.Add(New BarButtonItem(bm, CStr(items(i + 1))) With {.Id = CInt(items(i))})
        Next
        menu.ItemLinks.Add(sub1)
    End Sub

#Region " Start "
    Private Sub MainForm_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown
        If Not CheckLicense() Then
            Close()
            Return
        End If
        Call New Splash(True).ShowDialog(Me)
        Dim cfg As New CRAppConfig.CR.CRConfigFile
        ServerWaitTime = cfg.ConfigSettings.ServerTimeout
        ClientShowStartup = cfg.ConfigSettings.ShowStartup
        DblClickOpensLayout = cfg.ConfigSettings.ObjectDblClickOpensColumnLayout
        cfg.Cleanup()
        ClientTempDirectory = Path.Combine(Path.GetTempPath(), "CRClient") & "\"
        Directory.CreateDirectory(ClientTempDirectory)
        If Not SignOn() Then
            Close()
            Return
        End If
        If ClientShowStartup Then ShowStartPage()
    End Sub

    ''' <summary>The licence check of 014 (which opens the licence wizard where the licence asks for it); False when
    ''' the program must end.</summary>
    Private Function CheckLicense() As Boolean
        Dim lic As New GarvaBex.VISSys.VISCtrl
        lic.ValidateSystem(False)
        If lic.KillApp Then Return False
        ClientCapability = lic.ClientCapability
        ClientTrialDaysLeft = lic.DaysLeft
        ClientSchemes = lic.Schemes
        ClientSerialNumber = lic.KeyString
        ClientActivated = If(lic.Activated, "Activated", "")
        Text = "Designer - " & GetClientCapabilityString(ClientCapability)
        Return True
    End Function

    ''' <summary>Asks for the server and the user until a sign-on succeeds; False when the user gives up.</summary>
    Private Function SignOn() As Boolean
        Dim cfg As New CRAppConfig.CR.CRConfigFile
        Dim server As String = If(cfg.ConfigSettings.LastServer = "", "localhost", cfg.ConfigSettings.LastServer)
        Dim port As String = cfg.ConfigSettings.DefaultPort, user As String = cfg.ConfigSettings.LastUser, pwd As String = ""
        Do
            If Not AskSignOn(server, port, user, pwd) Then Return False
            Dim err As String = Connect(server, port, user, pwd)
            If err = "" Then
                cfg.ConfigSettings.LastServer = server
                cfg.ConfigSettings.LastUser = user
                cfg.ConfigSettings.DefaultPort = port
                cfg.WriteConfigFile()
                cfg.Cleanup()
                Return True
            End If
            MsgBox(err, MsgBoxStyle.Exclamation, "Sign on")
        Loop
    End Function

    Private Function AskSignOn(ByRef server As String, ByRef port As String, ByRef user As String, ByRef pwd As String) As Boolean
        Dim f As New Form With {.Text = "Sign on", .FormBorderStyle = FormBorderStyle.FixedDialog, .StartPosition = FormStartPosition.CenterParent,
                                .ClientSize = New Size(300, 150), .MinimizeBox = False, .MaximizeBox = False, .Name = "SignOn"}
        Dim boxes As New List(Of TextBox)
        Dim values As String() = {server, port, user, pwd}
        Dim names As String() = {"Server", "Port", "User", "Password"}
        For i As Integer = 0 To 3
            f.Controls.Add(New Label With {.Text = names(i), .Location = New Point(10, 13 + i * 27), .AutoSize = True})
            Dim t As New TextBox With {.Name = "txt" & names(i), .Text = values(i), .Location = New Point(90, 10 + i * 27), .Width = 200, .UseSystemPasswordChar = (i = 3)}
            f.Controls.Add(t)
            boxes.Add(t)
        Next
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Location = New Point(130, 118)}
        Dim cancel As New Button With {.Text = "Cancel", .DialogResult = DialogResult.Cancel, .Location = New Point(215, 118)}
        f.Controls.AddRange({ok, cancel})
        f.AcceptButton = ok
        f.CancelButton = cancel
        If f.ShowDialog() <> DialogResult.OK Then Return False
        server = boxes(0).Text.Trim : port = boxes(1).Text.Trim : user = boxes(2).Text.Trim : pwd = boxes(3).Text
        Return True
    End Function

    ''' <summary>Connects to the server, takes its SENDCLIENTINFO reply, checks the user against the server's users,
    ''' answers with this client's name and address and keeps the connection in Globals. "" when signed on, else why
    ''' not.</summary>
    Friend Function Connect(ByVal server As String, ByVal port As String, ByVal user As String, ByVal pwd As String) As String
        Dim gf As New CRGlobalFunctions
        If gf.ValidateConnection(MyConnection, False) Then MyConnection.Disconnect()
        ValidConnection = False
        m_ConnInfo = Nothing
        m_ConnInfoArrived.Reset()
        Dim conn As New SmartConnection With {.RunInBackground = True}
        conn.Synchronize(Nothing)
        AddHandler conn.DataReceived, AddressOf Connection_DataReceived
        conn.ConnectTo(server, CInt(Val(port)))
        If Not conn.ConnectionValid Then Return "Unable to connect to the server " & server & ":" & port
        If Not m_ConnInfoArrived.WaitOne(ServerWaitTime * 1000) OrElse m_ConnInfo Is Nothing Then
            conn.Disconnect()
            Return "The server did not send its connection information."
        End If
        Dim ci As CRConnObject = m_ConnInfo
        If Not ci.UserRoles.Users.ValidateUser(user, pwd, CRUsersRoles.CRAdmin.CRUserRoleFunctions.eValidateMe) Then
            conn.Disconnect()
            Return "User name or password is invalid, connection denied"
        End If
        ClientDNSName = UCase(Net.Dns.GetHostName)
        ClientIPAddress = "127.0.0.1"
        For Each a As Net.IPAddress In Net.Dns.GetHostAddresses(Net.Dns.GetHostName)
            If a.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then ClientIPAddress = a.ToString : Exit For
        Next
        Dim cmd As New CRProcessCommand("PROCESSCLIENTINFO", CRProcessCommand.CRCommandState.Ask)
        cmd.ObjectToProcess = New CRClientInfo With {.DNSName = ClientDNSName, .IPAddress = ClientIPAddress}
        conn.Send(cmd)
        RemoveHandler conn.DataReceived, AddressOf Connection_DataReceived
        ' From now on the server's replies reach the forms that share this connection on the window's thread.
        conn.Synchronize(Me)
        MyConnection = conn
        ServerIPAddress = server
        ServerPort = port
        CurrentUsername = user
        CurrentPassword = pwd
        CurrentServerPath = ci.ServerPath
        CurrentServerTempPath = ci.ServerTempPath
        CurrentServerCachePath = ci.ServerCachePath
        CurrentServerType = ci.ServerType
        CurrentSAPLicense = ci.SAPLicense
        CurrentDBBuilderLocation = ci.DBBuilderLocation
        CurrentDBWatermarkLocation = ci.DBWatermarkLocation
        AppDomains = ci.AppDomains
        MyUserRoles = ci.UserRoles
        MyCurrentRoles = ci.UserRoles.UserRoles.GetRoles(user)
        IsUserAdmin = ci.UserRoles.Users(user).IsAdmin
        MyCurrentAssemblies = ci.VISAssemblies
        ValidConnection = True
        Return ""
    End Function

    Private Sub Connection_DataReceived(ByVal data As Object)
        Dim p As CRProcessCommand = TryCast(data, CRProcessCommand)
        If p IsNot Nothing AndAlso p.Command = "SENDCLIENTINFO" Then
            m_ConnInfo = TryCast(p.ObjectToProcess, CRConnObject)
            m_ConnInfoArrived.Set()
        End If
    End Sub
#End Region

#Region " Windows "
    Private Sub ShowStartPage()
        If Helper Is Nothing OrElse Helper.IsDisposed Then
            Helper = New HelperWindow(ClientShowStartup) With {.MdiParent = Me}
        End If
        Helper.Show()
        Helper.Activate()
    End Sub

    Private Sub ShowJobControl()
        If JobControl Is Nothing OrElse JobControl.IsDisposed Then
            JobControl = New JobControlForm(ServerIPAddress, ServerPort, CurrentUsername, CurrentPassword) With {.MdiParent = Me}
        End If
        JobControl.Show()
        JobControl.Activate()
    End Sub

    Private Sub ShowAdmin()
        If AdminForm Is Nothing OrElse AdminForm.IsDisposed Then AdminForm = New Admin With {.MdiParent = Me}
        AdminForm.Show()
        AdminForm.Activate()
    End Sub

    Private Sub ShowPalette()
        If Palette Is Nothing OrElse Palette.IsDisposed Then Palette = New frmToolbar With {.Owner = Me}
        Palette.Show()
    End Sub

    Private ReadOnly Property ActiveDesign() As XFormDoc
        Get
            Return TryCast(ActiveMdiChild, XFormDoc)
        End Get
    End Property

    ''' <summary>A designer of a new design, or of a design read from its file.</summary>
    Private Function NewDesign(Optional ByVal loaded As XDoc.CRDocument.XDocument = Nothing) As XFormDoc
        Dim doc As New XFormDoc With {.MdiParent = Me}
        If loaded IsNot Nothing Then
            loaded.CurrentUserName = CurrentUsername
            loaded.ShowOn(doc.WorkArea, doc.tbLargeIcons, doc.tbSmallIcons, mnuZoom.Down, MyConnection, ServerWaitTime, MyCurrentRoles)
            doc.XDoc = loaded
            doc.Text = loaded.DesignName
        End If
        doc.XDoc.ObjectDblClickOpensColumnLayout = DblClickOpensLayout
        AddHandler doc.XDoc.OpenColumnLayout, Sub(t) Call New ColumnLayoutWindow(Me, doc, t).ShowDialog(doc)
        AddHandler doc.SetZoom, Sub(s, c) mnuZoom.Down = c
        AddHandler doc.SetConnector, Sub(s, c) mnuLine.Down = c
        AddHandler doc.OpenDesign, Sub(p) OpenDesign(p)
        AddHandler doc.OnClosingSave, Sub(s)
                                          If SaveDesign(doc, False) Then doc.Close()
                                      End Sub
        AddHandler doc.OnClosingDoc, Sub(s) DesignFiles.Remove(doc)
        doc.Show()
        ShowPalette()
        Return doc
    End Function
#End Region

#Region " Designs on the server "
    ''' <summary>Asks the server for a design file, shows it in a designer and lists it on the start page.</summary>
    Friend Sub OpenDesign(ByVal serverPath As String)
        Dim rdo As New RemoteDesignObject With {.FilePath = serverPath, .JobName = Path.GetFileNameWithoutExtension(serverPath.Replace("\", "/"))}
        Dim reply As CRProcessCommand = Ask("FILEIO_PROCESSOPENDESIGN", rdo, "PROCESSOPENDESIGN")
        If reply Is Nothing Then Return
        rdo = CType(reply.ObjectToProcess, RemoteDesignObject)
        Dim tmp As String = ClientTempDirectory & rdo.JobName & ".xml"
        File.WriteAllBytes(tmp, rdo.MemStream.ToArray())
        Dim loaded As XDoc.CRDocument.XDocument = New XDoc.CRDocument.xDocumentIO().DeserializeDocFromFile(tmp)
        If loaded Is Nothing Then
            MsgBox(serverPath & " is not a job design.", MsgBoxStyle.Exclamation, "Open")
            Return
        End If
        Dim doc As XFormDoc = NewDesign(loaded)
        doc.LastCompileDate = rdo.EXEFileDate
        DesignFiles(doc) = rdo
        doc.RepaintObjects()
        PushRecent(loaded.DesignName, serverPath)
    End Sub

    ''' <summary>Opens the design picked in 028's server file dialog.</summary>
    Private Sub OpenDesignDialog()
        Dim dlg As New CRJoin.CRJoiner.CRSelectJob(MyConnection, ServerWaitTime)
        dlg.ShowDialog(Me)
        If dlg.Status Then OpenDesign(dlg.SelectedPath)
    End Sub

    ''' <summary>Saves a design to its file on the server, asking where (028's server file dialog) when it has none
    ''' or for Save As.</summary>
    Friend Function SaveDesign(ByVal doc As XFormDoc, ByVal saveAs As Boolean) As Boolean
        Dim rdo As RemoteDesignObject = Nothing
        DesignFiles.TryGetValue(doc, rdo)
        If rdo Is Nothing OrElse saveAs Then
            Dim dlg As New CRJoin.CRJoiner.CRSelectJob(MyConnection, ServerWaitTime)
            dlg.DialogType = If(saveAs, CRJoin.CRJoiner.CRSelectJob.ServerFileDialogTypes.SaveAs, CRJoin.CRJoiner.CRSelectJob.ServerFileDialogTypes.Save)
            dlg.ShowDialog(Me)
            If Not dlg.Status Then Return False
            Dim old As RemoteDesignObject = rdo
            rdo = New RemoteDesignObject With {.FilePath = dlg.SelectedPath, .AppDomainName = dlg.SelectedAppDomain, .JobName = dlg.SelectedDesignName}
            If old IsNot Nothing Then
                rdo.SaveAsFlag = True
                rdo.SaveAsFromJobPath = old.FilePath
                rdo.SaveAsFromAppDomain = old.AppDomainName
                rdo.SaveAsFromDesignName = old.JobName
            End If
            doc.XDoc.DesignName = rdo.JobName
            doc.XDoc.AppDomain = rdo.AppDomainName
        End If
        rdo.JobType = If(doc.XDoc.JobType = XDoc.CRDocument.XDocument.JobTypes.ETL, "Job", "Batch")
        Dim tmp As String = ClientTempDirectory & rdo.JobName & ".xml"
        Call New XDoc.CRDocument.xDocumentIO().SerializeDocToFile(doc.XDoc, tmp)
        rdo.MemStream = New MemoryStream(File.ReadAllBytes(tmp))
        If Ask("FILEIO_PROCESSSAVEDESIGN", rdo, "PROCESSSAVEDESIGN") Is Nothing Then
            doc.XDoc.DocumentChanged = True
            Return False
        End If
        rdo.MemStream = Nothing
        rdo.SaveAsFlag = False
        DesignFiles(doc) = rdo
        doc.Text = rdo.JobName
        PushRecent(rdo.JobName, rdo.FilePath)
        Return True
    End Function

    ''' <summary>Has the server compile the active design (saved first) and shows its compile errors.</summary>
    Private Sub BuildDesign(ByVal doc As XFormDoc)
        If doc.XDoc.DocumentChanged OrElse Not DesignFiles.ContainsKey(doc) Then
            If Not SaveDesign(doc, False) Then Return
        End If
        Dim rdo As RemoteDesignObject = DesignFiles(doc)
        Dim ad As CRApplicationDomain = Array.Find(AppDomains, Function(a) a.m_ApplicationDomainName = rdo.AppDomainName)
        Dim jobs As New UploadCompiledJobs
        jobs.Add(New UploadCompiledJob With {.FilePath = rdo.FilePath, .AppDomain = rdo.AppDomainName, .AppDomainPath = ad.m_FilePath,
                                             .CompileAsEXE = True, .JobName = rdo.JobName, .JobType = rdo.JobType})
        ShowJobControl()
        If Compiled(JobControl.CompileJob(MyConnection, ServerWaitTime, jobs), True) Then
            doc.LastCompileDate = Format(Now, "MMM dd, yyyy - hh:mm:ss tt")
            doc.RepaintObjects()
        End If
    End Sub

    ''' <summary>False, the compile errors shown, when the server compiled with errors (or with warnings, when they
    ''' count) or returned no result.</summary>
    Private Function Compiled(ByVal result As CompilationReturnObject, ByVal warningsCount As Boolean) As Boolean
        If result Is Nothing Then
            MsgBox("The server returned no compile result.", MsgBoxStyle.Exclamation, "Build")
            Return False
        End If
        If result.CompileErrors Is Nothing OrElse Not (result.CompileErrors.HasErrors OrElse (warningsCount AndAlso result.CompileErrors.HasWarnings)) Then Return True
        Dim all As New CompilationReturnObjects
        all.Add(result)
        Call New XDoc.CRDocument.SelectCompilerErrorsByJob(all).ShowDialog(Me)
        Return False
    End Function

    ''' <summary>
    ''' View Data: the rows of the table selected in the design, read on the server by a cache job that is named after
    ''' the design and compiled there in its folder of the server's cache (FILEIO_UPLOADCOMPILEDCACHEJOB), then paged
    ''' by CRDataViewer, whose first request starts the job, in the table's column layout.
    ''' </summary>
    Private Sub ViewData(ByVal doc As XFormDoc, ByVal table As XDoc.CRDocument.DatabaseCRObjectIcon)
        Dim name As String = doc.XDoc.DesignName
        Dim dir As String = CurrentServerCachePath & name & "\"
        Dim gen As New XDoc.CRDocument.CRCompiler With {.Document = doc.XDoc, .InstanceLocation = XDoc.CRDocument.CRCompiler.InstanceLocations.Client,
                                                       .CacheObject = table, .CacheFile = dir & name & ".cache"}
        Dim tmp As String = ClientTempDirectory & name & ".vb"
        If Not gen.GenerateCode(tmp, "", XDoc.CRDocument.CRCompiler.CodeTypes.Cache, dir & name & "JobStatus.xml", "") Then
            MsgBox(gen.ErrorString, MsgBoxStyle.Exclamation, "View Data")
            Return
        End If
        Dim job As New UploadCompiledJob With {.JobName = name, .JobType = "Job", .CompileAsEXE = True, .FilePath = dir & name & ".vb",
                                               .CompiledFilePath = dir & name & ".exe", .MemStream = New MemoryStream(File.ReadAllBytes(tmp))}
        Dim reply As CRProcessCommand = Ask("FILEIO_UPLOADCOMPILEDCACHEJOB", job, "PROCESSUPLOADCOMPILEDJOB")
        If reply Is Nothing OrElse Not Compiled(TryCast(reply.ObjectToProcess, CompilationReturnObject), False) Then Return
        Dim viewer As New CRDataViewer With {.MdiParent = Me, .Description = name & ": " & table.Name, .DesignName = name, .CachePath = dir,
                                             .CacheFile = gen.CacheFile, .ExeFile = job.CompiledFilePath, .JobStatusFile = dir & name & "JobStatus.xml",
                                             .JobControlFile = dir & name & "Ctrl.crf", .JobLogFile = dir & name & "Log.crf",
                                             .JobStatisticsFile = dir & name & "Stats.crf", .BlockSize = 500, .ColumnLayout = table.ColumnLayout}
        viewer.Show()
    End Sub

    ''' <summary>Sends one request and waits for its reply; Nothing on a timeout or a server error (shown).</summary>
    Friend Function Ask(ByVal command As String, ByVal payload As Object, ByVal expected As String) As CRProcessCommand
        Dim w As New CRSendAndWaitForm(MyConnection, ServerWaitTime)
        Dim cmd As New CRProcessCommand(command, CRProcessCommand.CRCommandState.Request)
        cmd.ObjectToProcess = payload
        w.SendObject = cmd
        w.SendOnShowDialog = True
        w.ExpectedReturnCommand = expected
        w.ShowDialog(Me)
        Dim reply As CRProcessCommand = If(w.TimedOutFlag, Nothing, TryCast(w.ReturnObject, CRProcessCommand))
        w.UnHookEvents()
        w.Dispose()
        Return reply
    End Function

    Private Sub PushRecent(ByVal name As String, ByVal serverPath As String)
        Dim mru As New VISMRUList(ServerIPAddress)
        mru.Push(ServerIPAddress, name, serverPath)
        mru.Cleanup()
        If Helper IsNot Nothing AndAlso Not Helper.IsDisposed Then Helper.RebuildMRUList()
    End Sub
#End Region

#Region " Commands "
    Private Sub bm_ItemClick(ByVal sender As Object, ByVal e As ItemClickEventArgs) Handles bm.ItemClick
        Dim doc As XFormDoc = ActiveDesign
        Select Case e.Item.Id
            Case FILE_NEW, TB_NEW, VIEW_DESIGNER, TB_DESIGNER
                NewDesign()
            Case FILE_OPEN, TB_OPEN
                OpenDesignDialog()
            Case FILE_SAVE, TB_SAVE
                If doc IsNot Nothing Then SaveDesign(doc, False)
            Case FILE_SAVEAS
                If doc IsNot Nothing Then SaveDesign(doc, True)
            Case FILE_CLOSE
                If ActiveMdiChild IsNot Nothing Then ActiveMdiChild.Close()
            Case FILE_EXIT
                Close()
            Case VIEW_JOBCONTROL, TB_JOBCONTROL
                ShowJobControl()
            Case VIEW_ADMINISTER, TB_ADMINISTRATOR
                ShowAdmin()
            Case VIEW_PROPERTIES, TB_PROPERTIES
                If doc IsNot Nothing Then doc.ShowProperties()
            Case VIEW_TOOLBAR
                ShowPalette()
            Case TB_LINE
                If doc IsNot Nothing Then doc.XDoc.LineButtonStatus = mnuLine.Down
            Case BUILD_EXECUTABLE, TB_BUILDEXECUTABLE
                If doc IsNot Nothing Then BuildDesign(doc)
            Case TB_VIEWDATA
                Dim table As XDoc.CRDocument.DatabaseCRObjectIcon = If(doc Is Nothing, Nothing, TryCast(doc.GetSelectedObject(), XDoc.CRDocument.DatabaseCRObjectIcon))
                If table IsNot Nothing Then ViewData(doc, table)
            Case SERVER_CONNECT
                SignOn()
            Case SERVER_SERVERSTATISTICS
                Call New ServerStatistics(MyConnection, ServerWaitTime) With {.MdiParent = Me}.Show()
            Case SERVER_SEARCHJOBS
                Call New SearchJobs(MyConnection, MyCurrentRoles) With {.MdiParent = Me}.Show()
            Case SERVER_BACKUPREPORT
                Call New WhatToBackupForm(AppDomains, CurrentServerPath, ServerIPAddress).ShowDialog(Me)
            Case HELP_ABOUT
                Call New Splash(False).ShowDialog(Me)
        End Select
    End Sub

    Private Sub Helper_HelperWindowSelection(ByVal sender As Object, ByVal Opt As Integer) Handles Helper.HelperWindowSelection
        Select Case Opt
            Case HelperWindow.NEWJOB : NewDesign()
            Case HelperWindow.OPENJOB : OpenDesignDialog()
            Case HelperWindow.JOBCONTROL : ShowJobControl()
            Case HelperWindow.ADMINISTRATOR : ShowAdmin()
            Case HelperWindow.SETSHOWFLAG
                Dim cfg As New CRAppConfig.CR.CRConfigFile
                cfg.ConfigSettings.ShowStartup = Helper.ShowThisWindow
                cfg.WriteConfigFile()
                cfg.Cleanup()
            Case HelperWindow.JOBSTATSRPT : Call New StatisticsReport(MyConnection, MyCurrentRoles) With {.MdiParent = Me}.Show()
        End Select
    End Sub

    Private Sub Helper_HelperWindowOpenJob(ByVal JobDesignName As String, ByVal JobDesignPath As String) Handles Helper.HelperWindowOpenJob
        If JobDesignPath IsNot Nothing AndAlso JobDesignPath <> "" Then OpenDesign(JobDesignPath)
    End Sub

    Private Sub AdminForm_ObjectDoubleClickOptionChanged(ByVal val As Boolean) Handles AdminForm.ObjectDoubleClickOptionChanged
        DblClickOpensLayout = val
        For Each doc As XFormDoc In MdiChildren.OfType(Of XFormDoc)()
            doc.XDoc.ObjectDblClickOpensColumnLayout = val
        Next
    End Sub

    Private Sub JobControl_OpenDesign(ByVal JobXMLPath As String, ByVal AppDomainName As String) Handles JobControl.OpenDesign
        OpenDesign(JobXMLPath)
    End Sub

    Private Sub JobControl_RefreshLastCompiledDate(ByVal jobList As ArrayList) Handles JobControl.RefreshLastCompiledDate
        For Each kv As KeyValuePair(Of XFormDoc, RemoteDesignObject) In DesignFiles
            If jobList.Contains(kv.Value.FilePath) Then
                kv.Key.LastCompileDate = Format(Now, "MMM dd, yyyy - hh:mm:ss tt")
                kv.Key.RepaintObjects()
            End If
        Next
    End Sub

    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If MyConnection IsNot Nothing Then MyConnection.Disconnect()
    End Sub
#End Region

End Class
