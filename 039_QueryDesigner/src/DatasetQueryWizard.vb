' A wizard form that lets a user choose a World, or open an existing query, and then build a query
' against it inside a hosted WorldQueryBuilder control. The constructor pings the web service to
' learn the field separator, the compression flag and the home paths. If that ping fails, the form
' closes itself on Load. Choosing a World or opening a query calls InitCurrentWorld, which
' downloads and deserializes the World and reconciles its id with the server; a builder (qb) is
' then created and configured from the wizard's shared fields. The page handlers run in order:
' select World, build query, finish. The last step rebuilds SQL and sets Status to True.
Imports DevExpress.XtraGrid.Columns
Imports System.Web.Services
Imports System.Data.SqlClient
Imports System.Diagnostics
Imports NorteVo
Imports NorteVo.Globals

Public Class DatasetQueryWizard
    ''' <summary>
    ''' m_IsLoading stays True while InitServices runs, so a failed ping only sets m_PingFailed
    ''' instead of closing a form that is still being constructed. Any exception is shown in a
    ''' message box and construction still completes. Finally always clears the flag.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, _
                   ByRef QueryParent As Object, _
                   ByVal CurrentUserId As Integer, _
                   ByVal CurrentUserName As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Try
            m_IsLoading = True
            m_Status = False
            m_WebServiceURL = WebServiceURL
            m_CurUserId = CurrentUserId
            m_CurUserName = CurrentUserName
            m_CurrentWorldPath = ""
            m_CurrentWorldId = -1
            m_CurrentWorld = Nothing
            m_RuntimeParameters = New BSParametersCollection()
            m_ShowLOVSelectionType = False
            m_QueryParent = QueryParent

            ' Needs m_WebServiceURL to be set first, because InitServices builds its web service
            ' client from it.
            InitServices()
        Catch ex As Exception
            bsMessageBox(ex.Message, , bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            m_IsLoading = False
        End Try
    End Sub
    ''' <summary>
    ''' Closes the form here because InitServices skips Close while the constructor is running.
    ''' </summary>
    Private Sub DatasetQueryWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_PingFailed Then Me.Close()
    End Sub
    ''' <summary>
    ''' Pings the server; on failure it warns, sets m_PingFailed and stops, closing the form
    ''' directly only when called after construction. On success it stores the separator and
    ''' compression flag, then fetches the home paths.
    ''' </summary>
    Public Sub InitServices()
        Dim retstr As String = ""
        Dim bsws As New LanreVex.LanreVexWebServices()
        bsws.Url = m_WebServiceURL
        bsws.Timeout = GetWebServiceTimeoutMilliSeconds()

        retstr = bsws.Ping(GenCert("Ping"))
        Dim parser As New Parsers.Ping(retstr)
        If parser.ReturnType = Parsers.ReturnTypes.Failed Then
            bsMessageBox("Server is currently not available", , bsMsgBox.MsgBoxStyle.Exclamation, "Ping")
            m_PingFailed = True
            If Not m_IsLoading Then Me.Close()
            Exit Sub
        End If
        ' The separator must be stored before the next parser is built. Every later parser
        ' constructor in this class takes m_AppSeparator.
        m_AppSeparator = parser.AppSeparator
        m_UseCompression = parser.UseCompression

        retstr = bsws.GetBlueSkyHomes(GenCert("GetBlueSkyHomes"))
        Dim hp As New Parsers.GetBlueSkyHomes(retstr, m_AppSeparator)
        m_BlueSkyHome = hp.BlueSkyHome
        m_PerformanceBookHome = hp.PerformanceBookHome
    End Sub

    ''' <summary>
    ''' m_CurrentWorldPath is blank ("") when no World is chosen, and the first page's Next handler
    ''' rejects that state; m_CurrentWorldId is -1 until a World is loaded.
    ''' </summary>
    Private m_WebServiceURL As String
    Private m_AppSeparator As String
    Private m_UseCompression As Boolean
    Private m_PingFailed As Boolean

    Private m_CurrentWorldPath As String
    Private m_CurrentWorldId As Integer
    Private m_CurrentWorld As Documents.ERDocument
    Private m_BlueSkyHome As String
    Private m_PerformanceBookHome As String
    Private m_WorldsUserCanAccess As Hashtable


    Private m_ParentDataset As Documents.DatasetDocument
    Private m_QueryParent As Object
    Private m_ShowLOVSelectionType As Boolean
    ''' <summary>
    ''' Reads qb.Document with no Nothing check, so a builder with a document must exist before this
    ''' is read.
    ''' </summary>
    Public ReadOnly Property QueryId() As Integer
        Get
            Return qb.Document.Id
        End Get
    End Property
    ''' <summary>
    ''' The setter forwards to the current builder. Builders created later receive m_ParentDataset
    ''' when they are configured.
    ''' </summary>
    Public Property ParentDataset() As Documents.DatasetDocument
        Get
            Return m_ParentDataset
        End Get
        Set(ByVal Value As Documents.DatasetDocument)
            m_ParentDataset = Value
            If qb IsNot Nothing Then
                qb.ParentDataset = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' The getter yields Nothing when there is no builder or the builder has no document.
    ''' </summary>
    Public Property QueryDocument() As Documents.QueryDocument
        Get
            Dim retval As Documents.QueryDocument = Nothing
            If Not qb Is Nothing AndAlso Not qb.Document Is Nothing Then
                retval = qb.Document
            End If
            Return retval
        End Get
        Set(ByVal Value As Documents.QueryDocument)

        End Set
    End Property
    Private m_QueryName As String
    Public Property QueryName() As String
        Get
            Return m_QueryName
        End Get
        Set(ByVal Value As String)
            m_QueryName = Value
        End Set
    End Property
    Private m_Status As Boolean
    ''' <summary>
    ''' Only wpFinish_CloseFromNext sets this to True, so every other way of closing the wizard
    ''' leaves it False.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Private m_IsLoading As Boolean

    Private m_CurUserId As Integer
    Public Property CurrentUserId() As Integer
        Get
            Return m_CurUserId
        End Get
        Set(ByVal Value As Integer)
            m_CurUserId = Value
        End Set
    End Property
    Private m_CurUserName As String
    Public Property CurrentUserName() As String
        Get
            Return m_CurUserName
        End Get
        Set(ByVal Value As String)
            m_CurUserName = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns Nothing when there is no builder or the builder has no results yet.
    ''' </summary>
    Public ReadOnly Property LastQueryResults() As DataTable
        Get
            Dim retval As DataTable = Nothing
            If qb IsNot Nothing Then
                If qb.LastQueryResults IsNot Nothing Then
                    Return qb.LastQueryResults
                Else
                    Return retval
                End If
            Else
                Return retval
            End If
        End Get
    End Property
    Dim XRes As Integer, YRes As Integer
    ''' <summary>
    ''' Each new builder is given this collection, or a fresh one when it is Nothing, and then gets
    ''' BSAUSER set on it.
    ''' </summary>
    Private m_RuntimeParameters As BSParametersCollection
    Public Property RuntimeParameters() As BSParametersCollection
        Get
            Return m_RuntimeParameters
        End Get
        Set(ByVal Value As BSParametersCollection)
            m_RuntimeParameters = Value
        End Set
    End Property
    Public Property WorldsUserCanAccess() As Hashtable
        Get
            Return m_WorldsUserCanAccess
        End Get
        Set(ByVal Value As Hashtable)
            m_WorldsUserCanAccess = Value
        End Set
    End Property
    ''' <summary>
    ''' The setter forwards to an existing builder; later builders get the value at creation.
    ''' </summary>
    Public Property ShowLOVSelectionType() As Boolean
        Get
            Return m_ShowLOVSelectionType
        End Get
        Set(ByVal Value As Boolean)
            m_ShowLOVSelectionType = Value
            If qb IsNot Nothing Then
                qb.ShowLOVSelectionType = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Shows the open dialog restricted to the World area. When the user confirms, a path that
    ''' differs from the previous one loads the new World and discards the current builder. A path
    ''' differing only in case, for example "Sales\W1" versus "SALES\W1", counts as the same World
    ''' and keeps both.
    ''' </summary>
    Private Sub btnSelectWorld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectWorld.Click
        'First show the BlueSky open form make user select a World
        Dim worldpath As String = ""
        Dim prevworldpath As String = m_CurrentWorldPath
        Dim bsform As New BlueSkyOpenSaveForm(BlueSkyOpenSaveForm.DialogTypes.OpenForm, m_WebServiceURL)
        bsform.CurrentUserId = m_CurUserId
        bsform.CurrentUserName = m_CurUserName
        bsform.WorldsUserCanAccess = m_WorldsUserCanAccess
        bsform.SelectedArea = BlueSkyOpenSaveForm.ServerAreas.World
        bsform.ShowDialog()


        If bsform.Status = True Then
            worldpath = bsform.FullPath
            m_CurrentWorldPath = worldpath

            ' Now check if this world path was already selected
            Try
                ' Both sides are uppercased, so the comparison ignores case.
                If Not m_CurrentWorldPath.ToUpper = UCase(prevworldpath) Then
                    'Here means this is a new world or a new world was selected
                    InitCurrentWorld(worldpath)  'Initialize the new given world

                    ' Setting qb to Nothing makes the first page's Next handler create a fresh
                    ' builder for the new World.
                    If Not qb Is Nothing Then
                        wpBuildQuery.Controls.Remove(qb)
                        qb = Nothing
                    End If
                End If
            Catch ex As Exception
                ' If loading fails, the previous path is restored so the wizard keeps pointing at
                ' the last World that was chosen.
                m_CurrentWorldPath = prevworldpath
                bsMessageBox(ex.Message, , bsMsgBox.MsgBoxStyle.Critical, "Error")
            Finally

            End Try
        End If
        ' The dialog is disposed whether or not the user confirmed.
        bsform.Dispose()
    End Sub 'btnSelectWorld_Click

    ''' <summary>
    ''' Pings again to read the current compression flag, then requests the World and throws the
    ''' parser's error on any non-success result. The World XML is decompressed if needed and
    ''' deserialized. Next it asks the server for the id stored at that path; when it differs from
    ''' the id in the XML, the local id is overwritten, the objects are synchronized, and the World
    ''' is serialized and saved back. Errors in that id step are swallowed, while all earlier errors
    ''' reach the caller.
    ''' </summary>
    Private Sub InitCurrentWorld(ByVal WorldPath As String)
        Dim bsws As LanreVex.LanreVexWebServices = Nothing
        Dim docmanager As New Documents.ERDocumentManager
        Dim WorldId As Integer = -1
        Dim WorldIdStr As String = ""
        Try
            bsws = New LanreVex.LanreVexWebServices()
            bsws.Url = m_WebServiceURL
            bsws.Timeout = GetWebServiceTimeoutMilliSeconds()
            Dim ret As String
            ret = bsws.Ping(GenCert("Ping"))
            Dim ppm As New Parsers.Ping(ret)
            ' Uses the flag from this fresh ping, not m_UseCompression captured at construction.
            Dim usecompression As Boolean = ppm.UseCompression

            ret = bsws.GetWorld(WorldPath, usecompression, GenCert("GetWorld"))
            Dim parser As New Parsers.GetWorld(ret, m_AppSeparator)
            If parser.ReturnType <> Parsers.ReturnTypes.Success Then
                Throw New Exception(parser.ErrorMessage)
            End If

            Dim WorldXML As String
            If usecompression Then 'Then call decompress
                ' The payload is decompressed with a SolreVio instance created with the GZip
                ' compression type.
                Dim wks As New SolreVio(SolreVio.CompressionTypes.GZip)
                Dim decwks As String = wks.DecompressString(parser.WorldXML)
                WorldXML = decwks
            Else
                WorldXML = parser.WorldXML
            End If

            ' DirectCast throws if the deserialized document is not an ERDocument, and that
            ' exception reaches the caller.
            m_CurrentWorld = DirectCast(docmanager.DeserializeFromText(WorldXML), Documents.ERDocument)
            If Not m_CurrentWorld Is Nothing Then

                m_CurrentWorldId = m_CurrentWorld.Id
                m_CurrentWorld.InitializeFromOpen(Nothing)

                'Display World name
                Me.lblWorldInfo.Text = m_CurrentWorld.WorldName
                ' The Tag holds the id read from the XML, which can differ from m_CurrentWorldId
                ' once the reconciliation below changes it.
                Me.lblWorldInfo.Tag = m_CurrentWorld.Id


                ' This block only runs after a successful load. A failure inside it leaves the
                ' World loaded with its XML id.
                Try
                    WorldIdStr = bsws.GetWorldIdFromPath(WorldPath, GenCert("GetWorldIdFromPath"))
                    Dim parserWorldId As New Parsers.GetObjectIdFromPath(WorldIdStr, m_AppSeparator)
                    If parserWorldId.ReturnType = Parsers.ReturnTypes.Success Then
                        WorldId = parserWorldId.ID
                        ' A save happens only on a mismatch, for example when the XML says 12 but
                        ' the path resolves to 40; the World is then rewritten with id 40.
                        If WorldId <> m_CurrentWorldId Then
                            m_CurrentWorldId = WorldId
                            m_CurrentWorld.Id = WorldId
                            m_CurrentWorld.SyncronizeObjects()
                            WorldXML = m_CurrentWorld.SerializeToXMLText
                            ret = bsws.SaveWorld(m_CurrentWorld.Id, WorldPath, WorldXML, False, m_CurrentWorld.WorldName, m_CurrentWorld.Description, m_CurUserId, Now.ToShortDateString, GenCert("SaveWorld"))
                        End If
                    End If
                Catch ex As Exception

                End Try

            End If

        Catch ex As Exception
            ' Passes load failures to the caller, which shows the message and restores its own
            ' state.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' The single builder hosted on wpBuildQuery. Nothing means none has been created for the
    ''' current World.
    ''' </summary>
    Private qb As WorldQueryBuilder
    ''' <summary>
    ''' Looks up the World path from QueryDoc.SourceId and loads that World when the path is not
    ''' blank. It then creates a builder configured from the wizard's fields, loads QueryDoc into it
    ''' and docks it on the build page. A Nothing QueryDoc returns without doing anything.
    ''' </summary>
    Public Sub OpenQueryDocument(ByVal QueryDoc As Documents.QueryDocument)
        'This subroutine assumes a a valid open world, and works largely by making sure the given world name matches the quer's world name

        Dim ListResults As String
        Dim sw1 As Stopwatch
        Dim WorldPath As String
        Dim bsws As LanreVex.LanreVexWebServices = Nothing
        Try
            If QueryDoc Is Nothing Then Exit Sub
            Me.Cursor = Cursors.WaitCursor

            bsws = New LanreVex.LanreVexWebServices()
            bsws.Url = m_WebServiceURL
            bsws.Timeout = GetWebServiceTimeoutMilliSeconds()

            sw1 = New Stopwatch()
            sw1.Start()
            ListResults = bsws.GetWorldPath(QueryDoc.SourceId, GenCert("GetWorldPath"))
            sw1.Stop()

            Dim parser2 As New Parsers.GetWorldPath(ListResults, m_AppSeparator)
            If parser2.ReturnType = Parsers.ReturnTypes.Success Then
                WorldPath = parser2.WorldPath
            Else
                bsMessageBox(parser2.ErrorMessage, , bsMsgBox.MsgBoxStyle.Critical, "Error")
                ' Exit Sub inside Try still runs Finally, so the cursor is restored.
                Exit Sub
            End If

            ' The path is stored even when blank, in which case the first page's Next handler asks
            ' for a World.
            m_CurrentWorldPath = WorldPath
            If Not WorldPath Is Nothing AndAlso Not WorldPath.Trim = "" Then
                InitCurrentWorld(WorldPath)
            End If

            ' This configuration sequence is repeated in OpenQueryDocumentFromServer and
            ' CreateQueryBuilderForNewQuery, so a change to one should be mirrored in the others.
            qb = New WorldQueryBuilder(m_CurrentWorldPath, QueryDesigner.Documents.QueryDocument.SourceLocale.WebService, m_QueryParent)
            qb.ParentDataset = m_ParentDataset
            qb.RunAsUserId = m_CurUserId
            qb.RunAsUserName = m_CurUserName
            qb.WorldsUserCanAccess = m_WorldsUserCanAccess
            qb.RuntimeParameters = m_RuntimeParameters
            If qb.RuntimeParameters Is Nothing Then
                qb.RuntimeParameters = New BSParametersCollection
            End If
            ' AddOrUpdateParameter sets BSAUSER to the current user name without adding a second
            ' entry when the collection is reused.
            qb.RuntimeParameters.AddOrUpdateParameter("BSAUSER", m_CurUserName)
            ' The World tree takes 45% of the wizard's width, for example 360 pixels on an
            ' 800-pixel-wide form.
            qb.WorldTreeWidth = Me.Size.Width * 0.45
            qb.WebServiceDescriptor = m_WebServiceURL
            qb.AppSeparator = m_AppSeparator
            qb.UseCompression = m_UseCompression
            qb.Dock = DockStyle.Fill
            qb.ShowLOVSelectionType = m_ShowLOVSelectionType
            qb.LoadDocument(QueryDoc)
            wpBuildQuery.Controls.Add(qb)
            qb.BringToFront()
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            bsMessageBox(ex.Message, , bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Fetches the query XML by server path, decompressing it when m_UseCompression is set. The XML
    ''' is deserialized once, only to read its SourceId and resolve the World path, and then the
    ''' World is loaded. Finally a new builder loads the same XML text.
    ''' </summary>
    Public Sub OpenQueryDocumentFromServer(ByVal ServerPath As String)
        ''This subroutine assumes a a valid open world, and works largely by making sure the given world name matches the quer's world name
        Dim querystr As String
        Dim rs As SolreVio = Nothing
        Dim retstr As String = ""
        Dim docManager As Documents.QueryDocumentManager
        Dim bsws As LanreVex.LanreVexWebServices = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            bsws = New LanreVex.LanreVexWebServices()
            bsws.Url = m_WebServiceURL
            bsws.Timeout = GetWebServiceTimeoutMilliSeconds()

            Dim sw1 As New Stopwatch
            Dim listResults As String
            sw1.Start()
            listResults = bsws.GetQuery(ServerPath, m_UseCompression, GenCert("GetQuery"))
            sw1.Stop()

            Dim parser2 As New Parsers.GetQuery(listResults, m_AppSeparator)
            If parser2.ReturnType = Parsers.ReturnTypes.Success Then
                If m_UseCompression = True Then
                    rs = New SolreVio(SolreVio.CompressionTypes.GZip)
                    retstr = rs.DecompressString(parser2.QueryXML)
                    querystr = retstr
                Else
                    querystr = parser2.QueryXML
                End If

                'next get the world name this query belongs to
                docManager = New QueryDesigner.Documents.QueryDocumentManager
                ' This temporary manager is used only for Document.SourceId and is released once
                ' the path is known.
                docManager.DeserializeFromText(querystr)

                Dim WorldPath As String
                listResults = bsws.GetWorldPath(docManager.Document.SourceId, GenCert("GetWorldPath"))
                Dim parser11 As New Parsers.GetWorldPath(listResults, m_AppSeparator)
                If parser11.ReturnType = Parsers.ReturnTypes.Success Then
                    WorldPath = parser11.WorldPath
                Else
                    bsMessageBox(parser11.ErrorMessage, , bsMsgBox.MsgBoxStyle.Critical, "Error")
                    Exit Sub
                End If
                docManager = Nothing

                m_CurrentWorldPath = WorldPath
                ' A load failure throws into the Catch below, so no builder is created for a World
                ' that failed to load.
                InitCurrentWorld(WorldPath)

                qb = New WorldQueryBuilder(m_CurrentWorldPath, QueryDesigner.Documents.QueryDocument.SourceLocale.WebService, m_QueryParent)
                qb.ParentDataset = m_ParentDataset
                qb.RunAsUserId = m_CurUserId
                qb.RunAsUserName = m_CurUserName
                qb.WorldsUserCanAccess = m_WorldsUserCanAccess
                qb.RuntimeParameters = m_RuntimeParameters
                If qb.RuntimeParameters Is Nothing Then
                    qb.RuntimeParameters = New BSParametersCollection
                End If
                qb.RuntimeParameters.AddOrUpdateParameter("BSAUSER", m_CurUserName)
                qb.WorldTreeWidth = Me.Size.Width * 0.45
                qb.WebServiceDescriptor = m_WebServiceURL
                qb.AppSeparator = m_AppSeparator
                qb.UseCompression = m_UseCompression
                qb.Dock = DockStyle.Fill
                qb.ShowLOVSelectionType = m_ShowLOVSelectionType
                qb.LoadDocument(querystr)
                wpBuildQuery.Controls.Add(qb)
                qb.BringToFront()
            Else
                Me.Cursor = Cursors.WaitCursor
                bsMessageBox(parser2.ErrorMessage, , bsMsgBox.MsgBoxStyle.Critical, "Error")
            End If

        Catch ex As Exception
            ' Finally also resets the cursor, so it is restored on every exit path.
            Me.Cursor = Cursors.Default
            bsMessageBox(ex.Message, , bsMsgBox.MsgBoxStyle.Critical, "Error")

        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Sub
    ''' <summary>
    ''' Keeps the user on this page while no World is chosen. Without a builder it creates one,
    ''' staying on the page if that fails, and names it m_QueryName or "Untitled" when that is
    ''' blank. An existing builder, from an opened query or an unchanged World, keeps its name.
    ''' </summary>
    Private Sub wpSelectWorldorQuery_CloseFromNext(ByVal sender As System.Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles wpSelectWorldorQuery.CloseFromNext
        If m_CurrentWorldPath Is Nothing Then m_CurrentWorldPath = ""

        If m_CurrentWorldPath.Trim = "" Then
            bsMessageBox("Please select a World", , bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
            e.Page = wpSelectWorldorQuery
            Exit Sub
        Else
            If qb Is Nothing Then
                'Here means we are querying on a new world
                Dim ret As Boolean = CreateQueryBuilderForNewQuery() 'Now create the query builder for the new query

                If ret = False Then
                    'this means initialization failed
                    e.Page = wpSelectWorldorQuery
                    Exit Sub
                Else
                    If Not qb Is Nothing Then
                        If m_QueryName Is Nothing Then m_QueryName = ""
                        If Not m_QueryName.Trim = "" Then qb.QueryName = m_QueryName Else qb.SetQueryName("Untitled")
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Regenerates SQL and synchronizes the builder before leaving the page. If the same field is
    ''' selected twice in the current World, it switches the builder to its first tab, repaints with
    ''' DoEvents before the modal message, and keeps the user on this page. Any exception also keeps
    ''' the user here.
    ''' </summary>
    Private Sub wpBuildQuery_CloseFromNext(ByVal sender As System.Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles wpBuildQuery.CloseFromNext
        Dim errstr As String = ""
        Dim break As String = vbCrLf
        Dim sqlbreak As String = vbLf
        Try

            If qb IsNot Nothing Then
                qb.RebuildSQL()
                qb.SyncronizeObjects()
                If Not m_CurrentWorld Is Nothing AndAlso Not qb.Document Is Nothing AndAlso qb.Document.AreDuplicateFieldsSelected(m_CurrentWorld) Then
                    qb.XtraTabControl1.SelectedTabPageIndex = 0
                    Application.DoEvents()
                    bsMessageBox("You have selected the same field more than once, please remove one of the duplicate fields", , bsMsgBox.MsgBoxStyle.Critical, "Error")
                    e.Page = wpBuildQuery
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , bsMsgBox.MsgBoxStyle.Critical, "Error")
            e.Page = wpBuildQuery
        End Try
    End Sub


    ''' <summary>
    ''' Back from the finish page always returns to the build page.
    ''' </summary>
    Private Sub wpFinish_CloseFromBack(ByVal sender As System.Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles wpFinish.CloseFromBack
        e.Page = wpBuildQuery
    End Sub
    ''' <summary>
    ''' Rebuilds SQL once more so the result reflects any last edits. On an exception it cancels the
    ''' close and keeps the wizard open; otherwise it sets Status to True and closes.
    ''' </summary>
    Private Sub wpFinish_CloseFromNext(ByVal sender As System.Object, ByVal e As VIS.Gui.Wizard.PageEventArgs) Handles wpFinish.CloseFromNext
        Dim errstr As String = ""
        Dim break As String = vbCrLf
        Dim sqlbreak As String = vbLf

        Try

            If qb IsNot Nothing Then
                qb.RebuildSQL()
                qb.SyncronizeObjects()
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , bsMsgBox.MsgBoxStyle.Critical, "Error")
            e.Cancel = True
            Exit Sub
        Finally

        End Try

        m_Status = True

        Me.Close()

    End Sub
    ''' <summary>
    ''' Configures a builder exactly like the open paths but loads no document, so it starts empty
    ''' on m_CurrentWorldPath. It returns True once the builder is docked on the build page. On any
    ''' exception it shows the message and returns False.
    ''' </summary>
    Public Function CreateQueryBuilderForNewQuery() As Boolean
        Dim retstatus As Boolean = False
        Try
            qb = New WorldQueryBuilder(m_CurrentWorldPath, QueryDesigner.Documents.QueryDocument.SourceLocale.WebService, m_QueryParent)
            qb.ParentDataset = m_ParentDataset
            qb.RunAsUserId = m_CurUserId
            qb.RunAsUserName = m_CurUserName
            qb.WorldsUserCanAccess = m_WorldsUserCanAccess
            qb.RuntimeParameters = m_RuntimeParameters
            If qb.RuntimeParameters Is Nothing Then
                qb.RuntimeParameters = New BSParametersCollection
            End If
            qb.RuntimeParameters.AddOrUpdateParameter("BSAUSER", m_CurUserName)
            qb.WorldTreeWidth = Me.Size.Width * 0.45
            qb.WebServiceDescriptor = m_WebServiceURL
            qb.AppSeparator = m_AppSeparator
            qb.UseCompression = m_UseCompression
            qb.ShowLOVSelectionType = m_ShowLOVSelectionType
            qb.Dock = DockStyle.Fill
            wpBuildQuery.Controls.Add(qb)
            qb.BringToFront()
            retstatus = True

        Catch ex As Exception
            retstatus = False
            bsMessageBox(ex.Message, , bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try

        Return retstatus
    End Function


End Class 'DatasetQueryWizard
