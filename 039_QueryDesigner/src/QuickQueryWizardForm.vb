' A wizard dialog hosts a WorldQueryBuilder control and steps the user through a fixed subset of
' its tab pages with arrow buttons. On load it pings the web service to learn the reply separator
' and compression flag. It then either opens an existing query document, first fetching its world
' path, or creates an empty builder. If a world is already selected, it advances one step. The
' caller reads ReturnType and QueryBuilder after the form closes. The Excel and export options
' must be set before the form loads, because they are copied into the builder only when the
' builder is created.
Imports NorteVo.LanreVex
Imports NorteVo

Public Class QuickQueryWizardForm

    ''' <summary>
    ''' In wizard mode the tab headers are hidden and the arrows follow the route in m_NextHash and
    ''' m_BackHash. In developer mode the headers are shown and the arrows step through every tab
    ''' from 0 to 11.
    ''' </summary>
    Public Enum Modes
        DeveloperMode = 0
        WizardMode = 1
    End Enum

    ''' <summary>
    ''' The caller reads this through ReturnType after closing. It stays Cancelled unless the
    ''' builder's save buttons or the Dataset Builder link close the form.
    ''' </summary>
    Public Enum ReturnTypes
        Cancelled = 0
        SaveAndRun = 1
        SaveAndClose = 2
        SwitchToDatasetBuilder = 3
    End Enum

    Private m_WebServiceURL As String
    ''' <summary>
    ''' Filled by InitServices from the ping reply. It is needed to parse every later web service
    ''' reply and is also handed to the builder.
    ''' </summary>
    Private m_AppSeparator As String
    Private m_UseCompression As Boolean
    Private m_BlueSkyHome As String
    Private m_CurUserId As Integer
    Private m_CurUserName As String

    ''' <summary>
    ''' Maps a wizard tab index to the previous tab in the route 0, 1, 4, 5, 11, where -1 means
    ''' there is no earlier step. Only these five indexes are keys.
    ''' </summary>
    Private m_BackHash As Hashtable
    ''' <summary>
    ''' Maps a wizard tab index to the next tab in the same route, where -1 marks tab 11 as the last
    ''' step.
    ''' </summary>
    Private m_NextHash As Hashtable

    Private m_Mode As Modes
    Private m_ReturnType As ReturnTypes
    Private m_WorldsUserCanAccess As Hashtable

    ''' <summary>
    ''' Created during Load by OpenQueryDocument or CreateQueryBuilderForNewQuery, and stays Nothing
    ''' if neither succeeds.
    ''' </summary>
    Private qb As WorldQueryBuilder

    ''' <summary>
    ''' QueryDoc may be Nothing, in which case Load builds an empty builder instead of opening a
    ''' document.
    ''' </summary>
    Public Sub New(ByVal QueryDoc As QueryDesigner.Documents.QueryDocument, ByVal WebServiceURL As String, ByVal CurUserId As Integer, ByVal CurUserName As String, ByVal WorldUserCanAccess As Hashtable)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        m_WebServiceURL = WebServiceURL
        m_CurUserId = CurUserId
        m_CurUserName = CurUserName
        m_ReturnType = ReturnTypes.Cancelled
        m_WorldsUserCanAccess = WorldUserCanAccess
        m_Mode = Modes.WizardMode

        m_BackHash = New Hashtable
        m_NextHash = New Hashtable
        ' Example: from tab 4, back leads to 1 and next leads to 5.
        m_BackHash.Add(0, -1)
        m_BackHash.Add(1, 0)
        m_BackHash.Add(4, 1)
        m_BackHash.Add(5, 4)
        m_BackHash.Add(11, 5)

        m_NextHash.Add(0, 1)
        m_NextHash.Add(1, 4)
        m_NextHash.Add(4, 5)
        m_NextHash.Add(5, 11)
        m_NextHash.Add(11, -1)

        ' The wizard starts on the first step, so there is nowhere to go back to.
        LeftArrow.Visible = False

        m_Query = QueryDoc
        ' These are defaults that the caller can override through the properties before Load
        ' copies them into the builder.
        m_ShowExportOptions = False
        m_BuildPivotTable = True
        m_RunViaZENTAVIO = True
        m_DownloadZENTAVIOLog = True
        m_Description = ""
    End Sub

    Private Sub QuickQueryWizardForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Must run before either builder path, because the builder and the GetWorldPath parser
        ' both use the separator and compression flag it sets.
        InitServices()
        If Not m_Query Is Nothing Then
            OpenQueryDocument(m_Query)
        Else
            CreateQueryBuilderForNewQuery()
        End If

        ' When the builder already has a world selected, as after opening a document, the first
        ' step is skipped by moving forward once. Any exception here is swallowed so that loading
        ' still completes.
        Try
            If qb Is Nothing OrElse qb.txtSelectedWorldPath.Text.Trim() = "" Then
                Exit Try
            Else
                MoveNext()
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Each call is signed with a certificate generated for that operation's name. If the ping
    ''' fails, the user is told the server is unavailable and the form is closed before the homes
    ''' are fetched.
    ''' </summary>
    Public Sub InitServices()
        Dim Returned As String = ""
        Dim ws As New LanreVex.LanreVexWebServices
        Dim ping As Parsers.Ping
        Dim gbsh As Parsers.GetBlueSkyHomes


        ws.Url = m_WebServiceURL
        ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
        Returned = ws.Ping(NorteVo.Globals.GenCert("Ping"))

        ping = New Parsers.Ping(Returned)

        If ping.ReturnType = Parsers.ReturnTypes.Failure Then
            NorteVo.Globals.bsMessageBox("Server is currently not available", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Ping")
            Me.Close()
            Exit Sub
        End If

        ' These values come only from a successful ping and are reused for every later call on
        ' this form.
        m_AppSeparator = ping.AppSeparator
        m_UseCompression = ping.UseCompression

        Returned = ws.GetBlueSkyHomes(NorteVo.Globals.GenCert("GetBlueSkyHomes"))
        gbsh = New Parsers.GetBlueSkyHomes(Returned, m_AppSeparator)
        m_BlueSkyHome = gbsh.BlueSkyHome
    End Sub

    ''' <summary>
    ''' The hosted builder, which the caller can inspect after the dialog closes. It is Nothing if
    ''' creation failed.
    ''' </summary>
    Public ReadOnly Property QueryBuilder() As WorldQueryBuilder
        Get
            Return qb
        End Get
    End Property

    Public ReadOnly Property ReturnType() As ReturnTypes
        Get
            Return m_ReturnType
        End Get
    End Property

    Private m_ShowExportOptions As Boolean
    Private m_BuildPivotTable As Boolean
    Private m_RunViaZENTAVIO As Boolean
    Private m_Description As String
    Private m_DownloadZENTAVIOLog As Boolean
    Private m_Query As QueryDesigner.Documents.QueryDocument

    ''' <summary>
    ''' Like the other option properties below, this only takes effect if it is set before Load
    ''' builds the builder.
    ''' </summary>
    Public Property ShowExportOptions() As Boolean
        Get
            Return m_ShowExportOptions
        End Get
        Set(ByVal value As Boolean)
            m_ShowExportOptions = value
        End Set
    End Property


    Public Property BuildPivotTable() As Boolean
        Get
            Return m_BuildPivotTable
        End Get

        Set(ByVal value As Boolean)
            m_BuildPivotTable = value
        End Set
    End Property
    Public Property RunViaZENTAVIO() As Boolean
        Get
            Return m_RunViaZENTAVIO
        End Get
        Set(ByVal value As Boolean)
            m_RunViaZENTAVIO = value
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
    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal value As String)
            m_Description = value
        End Set
    End Property

    ''' <summary>
    ''' Looks up the world path for the document's SourceId, builds and configures a builder the
    ''' same way as CreateQueryBuilderForNewQuery, then loads that world and the document held in
    ''' m_Query. Nothing happens when QueryDoc is Nothing.
    ''' </summary>
    Public Sub OpenQueryDocument(ByVal QueryDoc As QueryDesigner.Documents.QueryDocument)
        Dim Returned As String = ""
        Dim ws As LanreVexWebServices = Nothing
        Dim parser As Parsers.GetWorldPath
        Dim WorldPath As String

        Try
            If QueryDoc Is Nothing Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ws = New LanreVexWebServices
            ws.Url = m_WebServiceURL
            ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

            Dim Watch As New Stopwatch
            Watch.Start()
            Returned = ws.GetWorldPath(QueryDoc.SourceId, NorteVo.Globals.GenCert("GetWorldPath"))
            Watch.Stop()

            parser = New Parsers.GetWorldPath(Returned, m_AppSeparator)

            ' On a failed lookup the parser's message is shown and Exit Try skips building. The
            ' Finally block still restores the cursor, and qb is not assigned.
            If parser.ReturnType = Parsers.ReturnTypes.Success Then
                WorldPath = parser.WorldPath
            Else
                NorteVo.Globals.bsMessageBox(parser.ErrorMessage, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                Exit Try
            End If

            qb = New WorldQueryBuilder(Nothing)
            qb.WorldsUserCanAccess = m_WorldsUserCanAccess
            ' The builder's own save buttons close this form through these handlers, which record
            ' the return type.
            AddHandler qb.SaveAndRunClickEvent, AddressOf SaveAndRunClicked
            AddHandler qb.SaveAndCloseClickEvent, AddressOf SaveAndCloseClicked

            ' Hiding the tab headers leaves the arrow buttons as the only way to change pages in
            ' wizard mode.
            qb.WizardMode = WorldQueryBuilder.QueryBuildModes.Wizard
            qb.XtraTabControl1.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            qb.RunAsUserId = m_CurUserId
            qb.RunAsUserName = m_CurUserName
            qb.RuntimeParameters = Nothing
            ' Example: a form 1000 pixels wide gives a world tree 450 pixels wide.
            qb.WorldTreeWidth = Me.Size.Width * 0.45
            qb.WebServiceDescriptor = m_WebServiceURL
            qb.AppSeparator = m_AppSeparator
            qb.UseCompression = m_UseCompression
            qb.ExcelOptionsBuildPivotTable = m_BuildPivotTable
            qb.ExcelOptionsRunViaZENTAVIO = m_RunViaZENTAVIO
            qb.ExcelOptionsDownloadZENTAVIOLog = m_DownloadZENTAVIOLog
            qb.DatasetDescription = m_Description
            qb.Dock = DockStyle.Fill

            ' The world is loaded before the document, and the export option visibility is applied
            ' only after both have loaded.
            qb.LoadWorld(WorldPath, QueryDesigner.Documents.QueryDocument.SourceLocale.WebService)
            qb.LoadDocument(m_Query)
            qb.ExportOptionsVisible = m_ShowExportOptions
            QueryPanel.Controls.Add(qb)
            qb.BringToFront()
            Returned = True
            Exit Try
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' Runs on every path, including the early Exit Sub after the null check, so the wait
            ' cursor never stays on.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds the same configured builder as OpenQueryDocument but loads no world or document. It
    ''' shows the error and returns False if any step throws.
    ''' </summary>
    Public Function CreateQueryBuilderForNewQuery() As Boolean
        Dim Created As Boolean = False

        Try
            qb = New WorldQueryBuilder(Nothing)
            qb.WorldsUserCanAccess = m_WorldsUserCanAccess
            AddHandler qb.SaveAndRunClickEvent, AddressOf SaveAndRunClicked
            AddHandler qb.SaveAndCloseClickEvent, AddressOf SaveAndCloseClicked

            qb.WizardMode = WorldQueryBuilder.QueryBuildModes.Wizard
            qb.XtraTabControl1.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            qb.RunAsUserId = m_CurUserId
            qb.RunAsUserName = m_CurUserName
            qb.RuntimeParameters = Nothing
            qb.WorldTreeWidth = Me.Size.Width * 0.45
            qb.WebServiceDescriptor = m_WebServiceURL
            qb.AppSeparator = m_AppSeparator
            qb.UseCompression = m_UseCompression
            qb.ExcelOptionsBuildPivotTable = m_BuildPivotTable
            qb.ExcelOptionsRunViaZENTAVIO = m_RunViaZENTAVIO
            qb.ExcelOptionsDownloadZENTAVIOLog = m_DownloadZENTAVIOLog
            qb.DatasetDescription = m_Description
            qb.Dock = DockStyle.Fill
            qb.ExportOptionsVisible = m_ShowExportOptions

            QueryPanel.Controls.Add(qb)
            qb.BringToFront()
            Created = True
        Catch ex As Exception
            Created = False
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try

        Return Created
    End Function

    ''' <summary>
    ''' Called through the builder's event. The return type is recorded before Close so that the
    ''' caller sees it.
    ''' </summary>
    Private Sub SaveAndRunClicked()
        m_ReturnType = ReturnTypes.SaveAndRun
        Me.Close()
    End Sub

    Private Sub SaveAndCloseClicked()
        m_ReturnType = ReturnTypes.SaveAndClose
        Me.Close()
    End Sub

    ''' <summary>
    ''' Image 1 is the pressed look and image 0 the normal look of the left arrow. DoEvents repaints
    ''' the image at once.
    ''' </summary>
    Private Sub LeftArrow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LeftArrow.MouseDown
        LeftArrow.ImageIndex = 1
        Application.DoEvents()
    End Sub

    Private Sub LeftArrow_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeftArrow.MouseLeave
        LeftArrow.ImageIndex = 0
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Navigation happens on release, after the normal image is restored.
    ''' </summary>
    Private Sub LeftArrow_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LeftArrow.MouseUp
        LeftArrow.ImageIndex = 0
        Application.DoEvents()
        MoveBack()
    End Sub

    ''' <summary>
    ''' The right arrow uses images 3 for pressed and 2 for normal.
    ''' </summary>
    Private Sub RightArrow_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RightArrow.MouseDown
        RightArrow.ImageIndex = 3
        Application.DoEvents()
    End Sub

    Private Sub RightArrow_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RightArrow.MouseLeave
        RightArrow.ImageIndex = 2
        Application.DoEvents()
    End Sub

    Private Sub RightArrow_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RightArrow.MouseUp
        RightArrow.ImageIndex = 2
        Application.DoEvents()
        MoveNext()
    End Sub

    ''' <summary>
    ''' The two mode blocks are checked in sequence, but nothing inside them changes m_Mode, so at
    ''' most one runs per click.
    ''' </summary>
    Private Sub MoveBack()
        'wiz mode
        If m_Mode = Modes.WizardMode Then
            Dim NewTab As Integer
            ' Example: on tab 5 this yields 4. On tab 0 it yields -1, so nothing moves.
            NewTab = m_BackHash.Item(qb.XtraTabControl1.SelectedTabPageIndex)
            If NewTab >= 0 Then
                'Dont let them move back from the world tab if they have ALREADY selected fields
                If NewTab = 0 Then
                    If qb.GetNumberOfFieldsSelected() > 0 Then
                        NorteVo.Globals.bsMessageBox("Warning: You can't change the World selection when there are already fields selected.  If you want to change the World, please remove the selected fields first.", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Warning")
                        Exit Sub
                    End If
                End If
                qb.XtraTabControl1.SelectedTabPageIndex = NewTab
                If qb.XtraTabControl1.SelectedTabPageIndex = 0 Then
                    LeftArrow.Visible = False
                End If
                ' Every back target in the route is below 11, so going back always shows the
                ' forward arrow.
                If qb.XtraTabControl1.SelectedTabPageIndex < 11 Then
                    RightArrow.Visible = True
                End If
            End If
        End If


        'dev mode
        If m_Mode = Modes.DeveloperMode Then
            ' Developer mode steps down by one without the selected-fields check applied in wizard
            ' mode.
            If qb.XtraTabControl1.SelectedTabPageIndex > 0 Then
                qb.XtraTabControl1.SelectedTabPageIndex = qb.XtraTabControl1.SelectedTabPageIndex - 1
                If qb.XtraTabControl1.SelectedTabPageIndex = 0 Then
                    LeftArrow.Visible = False
                End If
                If qb.XtraTabControl1.SelectedTabPageIndex < 11 Then
                    RightArrow.Visible = True
                End If
            End If
        End If
    End Sub

    Private Sub MoveNext()
        'wiz mode
        If m_Mode = Modes.WizardMode Then
            Dim NewTab As Integer
            ' Example: on tab 1 this yields 4. On tab 11 it yields -1, so nothing moves.
            NewTab = m_NextHash.Item(qb.XtraTabControl1.SelectedTabPageIndex)
            If NewTab >= 0 Then
                qb.XtraTabControl1.SelectedTabPageIndex = NewTab
                If NewTab > 0 Then
                    LeftArrow.Visible = True
                End If
                ' Tab 11 is the last page in both modes, so the forward arrow is hidden there.
                If NewTab = 11 Then
                    RightArrow.Visible = False
                End If
            End If
        End If


        'dev mode
        If m_Mode = Modes.DeveloperMode Then
            ' Steps up by one and stops at 11.
            If qb.XtraTabControl1.SelectedTabPageIndex < 11 Then
                qb.XtraTabControl1.SelectedTabPageIndex = qb.XtraTabControl1.SelectedTabPageIndex + 1
                If qb.XtraTabControl1.SelectedTabPageIndex > 0 Then
                    LeftArrow.Visible = True
                End If
                If qb.XtraTabControl1.SelectedTabPageIndex = 11 Then
                    RightArrow.Visible = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Toggles between the two modes and shows the tab headers only in developer mode. The arrow
    ''' visibility is left as it was.
    ''' </summary>
    Private Sub lblChangeMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblChangeMode.Click
        If m_Mode = Modes.WizardMode Then
            m_Mode = Modes.DeveloperMode
            qb.XtraTabControl1.ShowTabHeader = DevExpress.Utils.DefaultBoolean.True
            Application.DoEvents()
        ElseIf m_Mode = Modes.DeveloperMode Then
            m_Mode = Modes.WizardMode
            qb.XtraTabControl1.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' The switch cannot be undone, so it needs the user's Yes. Answering No leaves the wizard
    ''' open, and ReturnType is unchanged.
    ''' </summary>
    Private Sub llAdvancedQueryBuilder_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llAdvancedQueryBuilder.LinkClicked
        Dim Ret As String = ""
        Dim nl As String = vbCrLf
        Ret = "Note!" & nl & nl
        Ret &= "Once you switch to the advanced Dataset Builder, you cannot return to this Quick Query Wizard.  It will be unable to interpret the advanced settings." & nl & nl
        Ret &= "Continue?"

        If NorteVo.Globals.bsMessageBox(Ret, NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Please Note") = NorteVo.bsMsgBox.ReturnValues.YES Then
            m_ReturnType = ReturnTypes.SwitchToDatasetBuilder
            Me.Close()
        End If
    End Sub
End Class
