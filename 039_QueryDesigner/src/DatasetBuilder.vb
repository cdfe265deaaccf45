' A designer form for building a dataset from query icons placed on a panel and joined by
' connector lines, with a tabbed grid area that shows query results. On load it sizes itself, uses
' or creates the DatasetDocument held in xDoc, pings the web service to learn the parameter
' separator, adds the first results grid and builds a DatasetDocumentManager wired to three result
' events. F5 runs one query through ExecuteSingleQuery, either by the web service's RunQuery or
' directly through a DBInstance for local sources. A full run (F9 or the toolbar) validates and
' initializes through the manager, and its outcome returns through DatasetResultCompleted,
' CompilerError or DatasetException. Drawing goes to an off-screen bitmap that RepaintObjects
' copies onto the panel.
Imports System.Data.Common
Imports System.IO

Imports NorteVo
Imports CyroVia
Imports QueryDesigner.QueryDesignObjects
Imports QueryDesigner.Documents
Imports NorteVo.LanreVex
Imports BrasaZa
Imports BrasaZa.DatabaseClasses
Imports PelreTo.PririRia
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils

Imports VIS.VISUtils
Imports DorbeTo
Imports CyroVia.CustomControls

Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.Data
Imports DevExpress.XtraTab


Public Class DataSetBuilder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' The document being designed. WithEvents lets the Handles clauses below receive
    ''' ConnectorAttached, Invalidate and DataSetQueryDblClicked, while its RepaintObjects event is
    ''' attached by AddHandler each time a new document is assigned to this field.
    ''' </summary>
    Dim WithEvents xDoc As DatasetDocument

    ''' <summary>
    ''' Manager that validates, executes, imports and exports the document. Its Document is set to
    ''' xDoc when it is built, and ExecuteDataset and btnSave_ItemClick set it again before use, so
    ''' it follows xDoc after the document is replaced.
    ''' </summary>
    Dim dsDocMgr As DatasetDocumentManager

    ''' <summary>
    ''' False until OK is clicked. Read through Status, so a caller can tell OK apart from Cancel or
    ''' from closing the window.
    ''' </summary>
    Private m_Status As Boolean
    ''' <summary>
    ''' Passed to every web service instance, to the manager, to the query wizard and to the
    ''' parameter forms.
    ''' </summary>
    Private m_WebServiceURL As String

    ''' <summary>
    ''' Separator returned by Ping. It is used to parse the GetBlueSkyHomes reply and is passed on
    ''' when queries are prepared for execution, so it stays Nothing when the ping reports an error.
    ''' </summary>
    Private m_AppSeparator As String
    Private m_UseCompression As Boolean
    Private m_ValtaTecHome As String

    Private m_ZENTAVIOServer As String
    Private m_ZENTAVIOUserName As String
    Private m_ZENTAVIOPassword As String
    Private m_ZENTAVIOPort As String

    ''' <summary>
    ''' Folder for the dataset run's cache. When it is empty, ExecuteDataset sets it to a Temp
    ''' folder under the application base directory.
    ''' </summary>
    Private m_CachePath As String
    Private m_CurrentUserId As Integer
    Private m_CurrentUserName As String

    ''' <summary>
    ''' Kept only to be handed to the query wizard and the parameter forms.
    ''' </summary>
    Private m_WorldsUserCanAccess As Hashtable

    ''' <summary>
    ''' Double buffer for the designer panel. RepaintObjects replaces both when the panel size no
    ''' longer matches the bitmap.
    ''' </summary>
    Private offScreenBmp As Bitmap
    Private offScreenDC As Graphics

    ''' <summary>
    ''' Last mouse position in panel client coordinates, set by MouseMove. Click and DoubleClick
    ''' carry no position, so they test join hot spots against these values.
    ''' </summary>
    Private m_x As Integer
    Private m_y As Integer

    ''' <summary>
    ''' Last table shown as the combined result. Set by single-query runs when the dataset holds one
    ''' query, by the query wizard and by DatasetResultCompleted, and exposed as
    ''' LastResultsDataTable.
    ''' </summary>
    Private m_LastResultsDt As DataTable
    ''' <summary>
    ''' Job name passed to the manager's ExecuteDataset. ExecuteDataset resets it to "RptCache" when
    ''' it is Nothing or blank.
    ''' </summary>
    Private m_JobName As String
    ''' <summary>
    ''' Read only in the Load handler, so it must be set before the form is shown to hide the file
    ''' and export buttons and show the add-in properties button.
    ''' </summary>
    Private m_AddinConfiguration As Boolean

    ''' <summary>
    ''' Only stores the caller's URL and identity. No server call is made here; InitServices runs
    ''' later from Load.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal CurrentUserId As Integer, ByVal CurrentUserName As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        m_WebServiceURL = WebServiceURL
        m_CurrentUserId = CurrentUserId
        m_CurrentUserName = CurrentUserName
        m_Status = False

        m_CachePath = Nothing
        m_JobName = "RptCache"

        m_AddinConfiguration = False
    End Sub

    ''' <summary>
    ''' Detaches the repaint handler from the current document. Any exception is ignored so that
    ''' closing is not blocked.
    ''' </summary>
    Private Sub DataSetBuilder_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            RemoveHandler xDoc.RepaintObjects, AddressOf RepaintObjects
        Catch ex As Exception

        End Try
    End Sub

    'There are two modes we could start in - either we are creating a new dataset or we
    'are loading an existing one.
    Private Sub DataSetBuilder_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The form gets 60% of the primary screen's width and 70% of its height, centred
        ' horizontally and placed one third down the free space. For 1920x1080 this gives 1152x756
        ' at Left 384 (768/2) and Top 108 (324/3), and a results area 302 pixels high (756*0.4
        ' rounded).
        Dim X As Int16
        Dim Y As Int16

        X = Screen.PrimaryScreen.Bounds.Width
        Y = Screen.PrimaryScreen.Bounds.Height
        Me.Width = X * 0.6
        Me.Height = Y * 0.7

        Me.Left = (X - Me.Width) / 2
        Me.Top = (Y - Me.Height) / 3

        QueryResultsTabs.Height = Me.Height * 0.4

        ' A document assigned through DatasetDoc before Load is kept. Otherwise a blank one is
        ' created and goes through the same setup, which also builds the manager.
        If xDoc Is Nothing Then
            InitDatasetDocument(New DatasetDocument("", DesignerPanel))
        End If

        'Make the bitmap and get the graphics object for the offscreen render stuff
        offScreenBmp = New Bitmap(DesignerPanel.Width, DesignerPanel.Height)
        offScreenDC = Graphics.FromImage(offScreenBmp)

        InitServices()

        ProgressBar.Visible = False
        Application.DoEvents()

        'Add the tp1 in here to initialize the layout
        Dim g As New GridControl()
        Dim gv As New GridView()
        gv.GridControl = g
        gv.OptionsBehavior.Editable = False
        gv.OptionsLayout.Columns.StoreLayout = False
        gv.OptionsLayout.StoreDataSettings = False
        gv.OptionsLayout.StoreVisualOptions = False
        gv.OptionsNavigation.EnterMoveNextColumn = True

        gv.OptionsView.ColumnAutoWidth = False
        g.Dock = DockStyle.Fill

        g.EmbeddedNavigator.Name = ""
        g.MainView = gv

        g.Name = "Dataset Results"

        g.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {gv})
        QueryResultsTabs.TabPages(0).Controls.Add(g)

        ' The manager is built again against the current xDoc, so the three result handlers point
        ' at this instance.
        InitDatasetDocumentManager()
        ' In add-in mode the toolbar drops new, open, save and export, and shows the add-in
        ' properties button instead.
        If m_AddinConfiguration Then
            Me.btnExportResultsetTab.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            Me.btnSave.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            Me.btnOpen.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            Me.btnNewDataset.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            Me.btnOfficeAddinProperties.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
        End If

    End Sub

    'This function initializes the Web Services links and code, these are required for communication
    'with the host service.  Additionally, the pinging of the server tells us whether or not the server
    'is available.  The Ping code also gets us back the seperator character(s) used by this system
    'for transferring parameter arrays
    Public Sub InitServices()
        ' Ping must come before GetBlueSkyHomes because the second reply is parsed with the
        ' separator that Ping returns.
        Dim Ping As NorteVo.Parsers.Ping
        Dim ValtaTecHomes As NorteVo.Parsers.GetBlueSkyHomes

        Dim retVal As String
        Dim Websvc As LanreVex.LanreVexWebServices

        retVal = ""

        Websvc = New LanreVex.LanreVexWebServices
        Websvc.Url = m_WebServiceURL
        ' Each web call below passes GenCert built with that web method's name.
        Websvc.Timeout = GetWebServiceTimeoutMilliSeconds()

        retVal = Websvc.Ping(GenCert("Ping"))
        Ping = New NorteVo.Parsers.Ping(retVal)

        ' When the ping reports an error, the user is told and the form is closed, and the
        ' separator and home values are left unset.
        If Ping.ReturnType = NorteVo.Parsers.ReturnTypes.eError Then
            bsMessageBox("Server is currently not available", _
                        bsMsgBox.Buttons.bsOKOnly, _
                        bsMsgBox.MsgBoxStyle.Information, _
                        "Ping")

            Me.Close()
            Exit Sub
        End If

        m_AppSeparator = Ping.AppSeparator
        m_UseCompression = Ping.UseCompression

        retVal = Websvc.GetBlueSkyHomes(GenCert("GetBlueSkyHomes"))
        ' The second reply is parsed with the separator taken from the first.
        ValtaTecHomes = New NorteVo.Parsers.GetBlueSkyHomes(retVal, m_AppSeparator)

        m_ValtaTecHome = ValtaTecHomes.BlueSkyHome

    End Sub

    ''' <summary>
    ''' Each call creates a new manager bound to xDoc and subscribes this form's three handlers. A
    ''' full dataset run reports its outcome only through these events.
    ''' </summary>
    Private Sub InitDatasetDocumentManager()
        dsDocMgr = New DatasetDocumentManager(m_WebServiceURL, m_CurrentUserId, m_CurrentUserName, True)
        dsDocMgr.Document = xDoc
        AddHandler dsDocMgr.CompilerErrorEvent, AddressOf CompilerError
        AddHandler dsDocMgr.DatasetExceptionEvent, AddressOf DatasetException
        AddHandler dsDocMgr.DatasetResultsCompletedEvent, AddressOf DatasetResultCompleted
    End Sub
    Public Property AddInConfiguration() As Boolean
        Get
            Return m_AddinConfiguration
        End Get
        Set(ByVal value As Boolean)
            m_AddinConfiguration = value
        End Set
    End Property
    Public Property LastResultsDataTable() As DataTable
        Get
            Return m_LastResultsDt
        End Get
        Set(ByVal value As DataTable)
            m_LastResultsDt = value
        End Set
    End Property

    Public Property JobName() As String
        Get
            Return m_JobName
        End Get
        Set(ByVal value As String)
            m_JobName = value
        End Set
    End Property

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>
    ''' The setter stores nothing directly. It calls InitDatasetDocument, which clears the panel and
    ''' result tabs, wires repainting and rebuilds the manager. Assigning a document before Load
    ''' stops Load from creating a blank one.
    ''' </summary>
    Public Property DatasetDoc() As DatasetDocument
        Get
            Return xDoc
        End Get
        Set(ByVal value As DatasetDocument)
            InitDatasetDocument(value)
        End Set
    End Property

    Public Property CachePath() As String
        Get
            Return m_CachePath
        End Get
        Set(ByVal value As String)
            m_CachePath = value
        End Set
    End Property

    Public Property WorldsUserCanAccess() As Hashtable
        Get
            Return m_WorldsUserCanAccess
        End Get
        Set(ByVal value As Hashtable)
            m_WorldsUserCanAccess = value
        End Set
    End Property

    ''' <summary>
    ''' Loads a document into the designer in a fixed order: an empty placeholder document while the
    ''' panel is cleared and repainted, result tabs cleared, then the real document is adopted,
    ''' wired for repaint, bound to a new manager and given the panel and image lists.
    ''' </summary>
    Private Sub InitDatasetDocument(ByVal dsDoc As DatasetDocument)
        'Take an existing dataset document and load it into the designer
        xDoc = New DatasetDocument

        ' Removes the previous document's icon controls from the panel. The repaint that follows
        ' runs against the empty placeholder, so no old connectors are drawn.
        DesignerPanel.Controls.Clear()
        RepaintObjects()
        Application.DoEvents()
        ClearTabs()
        xDoc = dsDoc
        AddHandler xDoc.RepaintObjects, AddressOf RepaintObjects

        InitDatasetDocumentManager()
        ' The document is reached through the manager here because the manager holds the same
        ' document assigned just above. It receives the panel and both image lists, which it needs
        ' before it can show icons.
        dsDocMgr.Document.SetExternalMembers(DesignerPanel, tbLargeIcons, tbSmallIcons)

        SetIconsToSmallSize()
        ' Clears query selection and join grab handles and repaints, using the same code as a
        ' click on an empty spot of the panel.
        DesignerPanel_Click(Me, Nothing)

    End Sub

    'This procedure will clear tabs other than the dataset tabs for us
    Private Sub ClearTabs()
        Dim tp As DevExpress.XtraTab.XtraTabPage = Nothing

        Dim cItems As New ArrayList

        Dim tpDatasetMultiQuery As DevExpress.XtraTab.XtraTabPage = Nothing
        ' The match on the tab text is case-insensitive. Pages are collected first and removed in
        ' a second loop, because removing items from a collection while enumerating it raises an
        ' error.
        For Each tp In QueryResultsTabs.TabPages
            If tp.Text.ToUpper <> "Dataset Results".ToUpper Then
                cItems.Add(tp)
            Else
                tpDatasetMultiQuery = tp
            End If
        Next

        For Each tp In cItems
            QueryResultsTabs.TabPages.Remove(tp)
        Next

        Dim c As Control

        If tpDatasetMultiQuery IsNot Nothing Then
            ' Only the first grid on the kept page is emptied. Unbinding it and calling
            ' PopulateColumns removes the old columns as well as the rows.
            For Each c In tpDatasetMultiQuery.Controls
                If TypeOf c Is GridControl Then

                    CType(c, GridControl).DataSource = Nothing
                    CType(c, GridControl).DefaultView.PopulateColumns()
                    c.Refresh()
                    Application.DoEvents()

                    Exit Sub
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Adds a world query icon. The point (60,60) is given in panel client coordinates and
    ''' converted to screen coordinates before it is handed to AddObjectIcon.
    ''' </summary>
    Private Sub btnNewQuery_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnNewQuery.ItemClick
        Dim xObj As DatasetQuery
        Dim X As Integer
        Dim Y As Integer
        Dim pt As Point

        X = 60
        Y = 60

        pt = New Point(X, Y)
        pt = DesignerPanel.PointToScreen(pt)

        xObj = xDoc.AddObjectIcon(tbLargeIcons, tbSmallIcons, True, "Query", pt.X, pt.Y, DatasetQuery.DatasetQueryTypes.World)

    End Sub

    ''' <summary>
    ''' This and the next six handlers differ only in the DatasetQueryTypes value. That type later
    ''' decides whether ExecuteSingleQuery uses the web service or a local DBInstance, and which
    ''' editor a double-click opens.
    ''' </summary>
    Private Sub btnExcelLocal_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExcelLocal.ItemClick
        Dim xObj As DatasetQuery
        Dim X As Integer
        Dim Y As Integer
        Dim pt As Point

        X = 10
        Y = 10

        pt = New Point(X, Y)
        pt = DesignerPanel.PointToScreen(pt)

        xObj = xDoc.AddObjectIcon(tbLargeIcons, tbSmallIcons, True, "Query", pt.X, pt.Y, DatasetQuery.DatasetQueryTypes.Excel)
    End Sub

    Private Sub btnAccessLocal_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnAccessLocal.ItemClick
        Dim xObj As DatasetQuery
        Dim X As Integer
        Dim Y As Integer
        Dim pt As Point

        X = 10
        Y = 10

        pt = New Point(X, Y)
        pt = DesignerPanel.PointToScreen(pt)

        xObj = xDoc.AddObjectIcon(tbLargeIcons, tbSmallIcons, True, "Query", pt.X, pt.Y, DatasetQuery.DatasetQueryTypes.Access)
    End Sub

    Private Sub btnODBCLocal_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnODBCLocal.ItemClick
        Dim xObj As DatasetQuery
        Dim X As Integer
        Dim Y As Integer
        Dim pt As Point

        X = 10
        Y = 10

        pt = New Point(X, Y)
        pt = DesignerPanel.PointToScreen(pt)

        xObj = xDoc.AddObjectIcon(tbLargeIcons, tbSmallIcons, True, "Query", pt.X, pt.Y, DatasetQuery.DatasetQueryTypes.ODBC)
    End Sub

    Private Sub btnOLEDBLocal_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnOLEDBLocal.ItemClick
        Dim xObj As DatasetQuery
        Dim X As Integer
        Dim Y As Integer
        Dim pt As Point

        X = 10
        Y = 10

        pt = New Point(X, Y)
        pt = DesignerPanel.PointToScreen(pt)

        xObj = xDoc.AddObjectIcon(tbLargeIcons, tbSmallIcons, True, "Query", pt.X, pt.Y, DatasetQuery.DatasetQueryTypes.OLEDB)
    End Sub

    Private Sub btnSQLServerLocal_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSQLServerLocal.ItemClick
        Dim xObj As DatasetQuery
        Dim X As Integer
        Dim Y As Integer
        Dim pt As Point

        X = 10
        Y = 10

        pt = New Point(X, Y)
        pt = DesignerPanel.PointToScreen(pt)

        xObj = xDoc.AddObjectIcon(tbLargeIcons, tbSmallIcons, True, "Query", pt.X, pt.Y, DatasetQuery.DatasetQueryTypes.MSSQL)
    End Sub

    Private Sub btnOracleLocal_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnOracleLocal.ItemClick
        Dim xObj As DatasetQuery
        Dim X As Integer
        Dim Y As Integer
        Dim pt As Point

        X = 10
        Y = 10

        pt = New Point(X, Y)
        pt = DesignerPanel.PointToScreen(pt)

        xObj = xDoc.AddObjectIcon(tbLargeIcons, tbSmallIcons, True, "Query", pt.X, pt.Y, DatasetQuery.DatasetQueryTypes.ORACLE)
    End Sub

    Private Sub btnMySQLLocal_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnMySQLLocal.ItemClick
        Dim xObj As DatasetQuery
        Dim X As Integer
        Dim Y As Integer
        Dim pt As Point

        X = 10
        Y = 10

        pt = New Point(X, Y)
        pt = DesignerPanel.PointToScreen(pt)

        xObj = xDoc.AddObjectIcon(tbLargeIcons, tbSmallIcons, True, "Query", pt.X, pt.Y, DatasetQuery.DatasetQueryTypes.MYSQL)
    End Sub

    ''' <summary>
    ''' A click on the panel leaves join mode, clears the selector on every query and shows grab
    ''' handles only on joins whose hot spot contains the last mouse position. Grab handles mark the
    ''' join that the Delete key removes. Failures are kept in lastError and otherwise ignored.
    ''' </summary>
    Private Sub DesignerPanel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DesignerPanel.Click
        Dim bRoutine As JoinObject
        Dim lastError As String

        Try
            btnConnector.Down = False
            Application.DoEvents()

            Dim xObj As DatasetQuery

            For Each xObj In xDoc.DatasetArray
                xObj.SetupDatasetQuerySelector(False)
            Next

            For Each bRoutine In xDoc.ConnectionArray
                If bRoutine.InHotSpot(m_x, m_y) Then
                    bRoutine.ShowGrabHandles = True
                    bRoutine.DrawArrow(bRoutine.LastQuadrant, cLine.Strategies.ForJob)
                Else
                    bRoutine.ShowGrabHandles = False
                    bRoutine.DrawArrow(bRoutine.LastQuadrant, cLine.Strategies.ForJob)
                End If
            Next
            RepaintObjects()
        Catch ex As Exception
            lastError = ex.Message
        End Try

    End Sub

    ''' <summary>
    ''' All grab handles are hidden first, so only joins under the pointer are highlighted. For each
    ''' such join, the two queries are looked up by the join's aliases and the joins designer opens
    ''' on them; on OK the join type and join object are replaced. If several joins contain the
    ''' point, each gets its own dialog in turn.
    ''' </summary>
    Private Sub DesignerPanel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DesignerPanel.DoubleClick
        'In the designer panel, if we "double click on any spot, then we are looking to see if we should
        'call up the Join dialog box.

        Dim bRoutine As JoinObject
        Dim bPerformJoin As Boolean = False
        Dim frm As DatasetJoinsDesigner

        Dim lastError As String = ""
        Dim sJoinName As String = ""
        Dim sTableOnRelationship As String = "Many"
        Dim sTableToRelationship As String = "One"

        Try
            For Each bRoutine In xDoc.ConnectionArray
                bRoutine.ShowGrabHandles = False
                bRoutine.DrawArrow(bRoutine.LastQuadrant, cLine.Strategies.ForJob)
            Next
            Application.DoEvents()
            For Each bRoutine In xDoc.ConnectionArray
                If bRoutine.InHotSpot(m_x, m_y) Then
                    bRoutine.ShowGrabHandles = True
                    bRoutine.DrawArrow(bRoutine.LastQuadrant, cLine.Strategies.ForJob)
                    Application.DoEvents()
                    'If we get here, then we want to know what we should do with it.  Firts off
                    'we want to know if we just want to run the default join function or if we
                    'want to modify the join.  This is a simple little dialog that lets us
                    'pick which.

                    Dim QueryFrom As DatasetQuery
                    Dim QueryTo As DatasetQuery

                    QueryFrom = xDoc.DatasetArray.ItemByAlias(bRoutine.FromTableAlias)
                    QueryTo = xDoc.DatasetArray.ItemByAlias(bRoutine.ToTableAlias)

                    frm = New DatasetJoinsDesigner(xDoc, QueryFrom, QueryTo, bRoutine.DatasetQueryJoinObject, bRoutine.JoinType)
                    frm.ShowDialog()
                    If frm.Status Then

                        bRoutine.JoinType = frm.DatasetQueryJoinObj.JoinType
                        bRoutine.DatasetQueryJoinObject = frm.DatasetQueryJoinObj
                    End If
                    frm.Dispose()
                End If
            Next
        Catch ex As Exception
            bsMessageBox(ex.Message, _
                         bsMsgBox.Buttons.bsOKOnly, _
                         bsMsgBox.MsgBoxStyle.Exclamation, _
                         "Error")
        Finally
            frm = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' The position stored here is what Click and DoubleClick test against.
    ''' </summary>
    Private Sub DesignerPanel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DesignerPanel.MouseMove
        m_x = e.X
        m_y = e.Y
    End Sub

    ''' <summary>
    ''' The panel is drawn by hand from the off-screen bitmap, so each scroll needs a full repaint.
    ''' </summary>
    Private Sub DesignerPanel_OnHScroll() Handles DesignerPanel.OnHScroll
        RepaintObjects()
    End Sub

    Private Sub DesignerPanel_OnVScroll() Handles DesignerPanel.OnVScroll
        RepaintObjects()
    End Sub

    ''' <summary>
    ''' Runs one query and shows its rows. World queries are turned into SQL and run by the web
    ''' service; every other type runs locally through a DBInstance using the query's own connection
    ''' string and SQL. Both paths place the result the same way: a tab per query when the dataset
    ''' has several queries, otherwise the single "Dataset Results" tab.
    ''' </summary>
    Private Sub ExecuteSingleQuery(ByVal obj As DatasetQuery, ByVal originator As Object)
        Dim dbInstance As BrasaZa.DatabaseClasses.DBInstance
        Dim dbInstanceLocalQuery As BrasaZa.DatabaseClasses.DBInstance

        Dim dbCmd As DbCommand
        Dim dbConn As DbConnection
        Dim dbReader As DbDataReader

        Dim lastError As String

        Dim qDoc As QueryDocumentManager = New QueryDocumentManager
        Dim sSQL As String = ""
        Dim bEvaluateRunTimeParameters As Boolean = True
        Dim sDateFormat As String = "ANSI"

        Dim cws As LanreVex.LanreVexWebServices
        Dim ret As DataSet

        Dim co As LanreVex.ConnectionObject

        Dim s As String

        Dim col As DataColumn

        Dim dtLocalQuery As DataTable

        lastError = ""

        dbInstance = New BrasaZa.DatabaseClasses.DBInstance
        cws = Nothing
        dbInstanceLocalQuery = Nothing
        dbConn = Nothing
        dbCmd = Nothing
        dbReader = Nothing

        dtLocalQuery = Nothing

        s = vbCrLf

        ' Unless the don't-ask file exists, the user picks the timeout first, and cancelling that
        ' dialog ends the run before anything is executed. Otherwise the default of 120 is used
        ' for both paths.
        Dim diagTimeout As NoteAndAskMaxTimeout = Nothing
        Dim intTimeout As Integer = 120
        If DontAskTimeoutFileExists() = False Then
            diagTimeout = New NoteAndAskMaxTimeout
            diagTimeout.ShowDialog()
            If diagTimeout.Status = False Then
                Exit Sub
            End If
            intTimeout = diagTimeout.Timeout
            diagTimeout = Nothing
        Else
            intTimeout = 120
        End If

        Try
            If obj Is Nothing Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ' For a world query, a QueryDocumentManager prepares the query document with the URL
            ' and separator, and the SQL is built against that manager's world document. The SQL
            ' and connection used are kept on the query document as its runtime values.
            If obj.DatasetQueryType = DatasetQuery.DatasetQueryTypes.World Then
                cws = New LanreVex.LanreVexWebServices
                cws.Url = m_WebServiceURL
                cws.Timeout = GetWebServiceRunQueryTimeoutMilliSeconds()

                qDoc.InitQueryForExecution(obj.QueryDoc, m_WebServiceURL, m_AppSeparator)

                sSQL = obj.QueryDoc.BuildSQL(qDoc.WorldDocument, True, bEvaluateRunTimeParameters, sDateFormat)

                obj.QueryDoc.RuntimeSQL = sSQL

                obj.QueryDoc.RuntimeConnectionObj = qDoc.WorldDocument.GetConnectionObject

                co = New LanreVex.ConnectionObject

                ' The connection type is converted between the two enums by member name, so a name
                ' missing from the web service enum makes Parse throw, and the catch below reports
                ' it.
                co.ConnectionType = CType([Enum].Parse(GetType(NorteVo.LanreVex.ConnectionTypes), obj.QueryDoc.RuntimeConnectionObj.ConnectionType.ToString), NorteVo.LanreVex.ConnectionTypes)
                co.Catalog = obj.QueryDoc.RuntimeConnectionObj.Catalog
                co.Driver = obj.QueryDoc.RuntimeConnectionObj.Driver
                co.OtherParams = obj.QueryDoc.RuntimeConnectionObj.OtherParams
                co.UserName = obj.QueryDoc.RuntimeConnectionObj.UserName
                co.Password = obj.QueryDoc.RuntimeConnectionObj.Password
                co.Server = obj.QueryDoc.RuntimeConnectionObj.Server

                ' The reply is read as follows. Nothing or no tables shows nothing. A first table
                ' named "ERRORS" shows its first row's ERRORMESSAGE, or an empty result tab when
                ' that value is null or there are no rows. Any other table is shown as data.
                ret = cws.RunQuery(co, sSQL, intTimeout, GenCert("RunQuery"))
                If ret Is Nothing = False Then
                    If ret.Tables.Count > 0 Then
                        If ret.Tables(0).TableName = "ERRORS" Then
                            If ret.Tables(0).Rows.Count > 0 Then
                                If IsDBNull(ret.Tables(0).Rows(0)("ERRORMESSAGE")) = False Then
                                    bsMessageBox(ret.Tables(0).Rows(0)("ERRORMESSAGE"), _
                                           bsMsgBox.Buttons.bsOKOnly, _
                                           bsMsgBox.MsgBoxStyle.Exclamation, _
                                           "Error")
                                Else
                                    SetupQueryResultsTab(obj.Name & " [" & obj.Alias & "]", obj.Alias, New DataTable)
                                End If
                            Else
                                SetupQueryResultsTab(obj.Name & " [" & obj.Alias & "]", obj.Alias, New DataTable)
                            End If
                        Else
                            If xDoc.DatasetArray.Count > 1 Then
                                SetupQueryResultsTab(obj.Name & " [" & obj.Alias & "]", obj.Alias, ret.Tables(0))
                            Else
                                ' With a single query, each column gets the query alias and an
                                ' underscore as a prefix, so alias "Q1" turns column "ID" into
                                ' "Q1_ID". The result is then stored as the last results.
                                For Each col In ret.Tables(0).Columns
                                    col.ColumnName = xDoc.DatasetArray(0).Alias & "_" & col.ColumnName
                                Next
                                SetupQueryResultsTab("Dataset Results", obj.Alias, ret.Tables(0))
                                m_LastResultsDt = ret.Tables(0)
                            End If
                        End If
                    End If
                End If

            Else
                ' RunQuery returns a reader and reports failure through lastError. A Nothing value
                ' is turned into "" so that Trim cannot fail.
                dbInstanceLocalQuery = New DatabaseClasses.DBInstance(obj.LocalDataObject.ConnectionString, obj.LocalDataObject.ConnObject.ConnectionType)

                dbConn = dbInstanceLocalQuery.Connect()
                dbReader = dbInstanceLocalQuery.RunQuery(dbConn, dbCmd, obj.LocalDataObject.SQLStatement, intTimeout, lastError)
                If lastError Is Nothing Then
                    lastError = ""
                End If

                If lastError.Trim <> "" Then
                    bsMessageBox(lastError, _
                               bsMsgBox.Buttons.bsOKOnly, _
                               bsMsgBox.MsgBoxStyle.Exclamation, _
                               "Error")
                Else
                    dtLocalQuery = New DataTable
                    ' Load reads the whole reader into the table, so the reader is used up before
                    ' the connection is closed below.
                    dtLocalQuery.Load(dbReader)

                    If xDoc.DatasetArray.Count > 1 Then
                        SetupQueryResultsTab(obj.Name & " [" & obj.Alias & "]", obj.Alias, dtLocalQuery)
                    Else
                        For Each col In dtLocalQuery.Columns
                            col.ColumnName = xDoc.DatasetArray(0).Alias & "_" & col.ColumnName
                        Next
                        SetupQueryResultsTab("Dataset Results", obj.Alias, dtLocalQuery)
                        m_LastResultsDt = dtLocalQuery
                    End If

                End If

            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            bsMessageBox(ex.Message, _
                  bsMsgBox.Buttons.bsOKOnly, _
                  bsMsgBox.MsgBoxStyle.Exclamation, _
                  "Error")
        Finally
            ' Resources are released in reverse order of use: reader, command, connection, then
            ' the DBInstance. Each one is checked first, because any of them may be Nothing when a
            ' world query ran or an error happened early.
            Me.Cursor = Cursors.Default
            If dbReader Is Nothing = False Then dbReader.Close()
            dbReader = Nothing

            If dbCmd Is Nothing = False Then dbCmd.Dispose()
            dbCmd = Nothing

            If dbConn Is Nothing = False Then dbConn.Close()
            dbConn = Nothing

            If dbInstanceLocalQuery Is Nothing = False Then dbInstanceLocalQuery.Close()
            dbInstanceLocalQuery = Nothing

        End Try
    End Sub

    Private Sub DesignerPanel_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles DesignerPanel.Paint
        RepaintObjects()
    End Sub

    ''' <summary>
    ''' Redraws the whole designer surface: the bitmap is resized if needed, filled white, the title
    ''' is drawn, a hint is added when any icon controls exist, the document draws its connectors,
    ''' and the bitmap is copied onto the panel. Paint, scroll and document events all end up here.
    ''' </summary>
    Public Sub RepaintObjects()
        Dim b As System.Drawing.Brush = Nothing, f As System.Drawing.Font, g As System.Drawing.Graphics = Nothing
        Dim xFont As System.Drawing.Font = Nothing
        Dim titleFont As System.Drawing.Font = Nothing
        Dim titleBrush As System.Drawing.Brush = Nothing

        Dim sSize As System.Drawing.Size
        sSize = New System.Drawing.Size

        Dim r As System.Drawing.Rectangle

        Dim textFont As System.Drawing.Font = Nothing

        sSize.Height = xDoc.GridSize
        sSize.Width = xDoc.GridSize

        r.Size = DesignerPanel.Size

        Try

            'See if the bitmap is the correct side, if not, change it.
            If (Not (offScreenBmp.Width = DesignerPanel.Width)) Or (Not (offScreenBmp.Height = DesignerPanel.Height)) Then
                ' The Graphics is disposed before the bitmap it draws on, and both are rebuilt
                ' together at the panel's new size.
                If offScreenDC IsNot Nothing Then offScreenDC.Dispose()
                offScreenBmp.Dispose()
                offScreenBmp = New Bitmap(DesignerPanel.Width, DesignerPanel.Height)
                offScreenDC = Graphics.FromImage(offScreenBmp)
            End If

            'Create the background color to display
            b = New SolidBrush(Color.White)

            offScreenDC.FillRectangle(b, 0, 0, DesignerPanel.Width, DesignerPanel.Height)

            titleFont = New System.Drawing.Font(Font.FontFamily, 16, System.Drawing.FontStyle.Bold)
            textFont = New System.Drawing.Font(Font.FontFamily, 8, System.Drawing.FontStyle.Bold)

            titleBrush = New SolidBrush(Color.LightGray)
            ' The 16-point title sits at the top left, and the 8-point hint is drawn 30 pixels
            ' lower so it lands below the title.
            offScreenDC.DrawString("Dataset Designer", titleFont, titleBrush, 0, 0)
            If DesignerPanel.Controls.Count > 0 Then
                offScreenDC.DrawString("(double-click on the query object to edit it)", textFont, titleBrush, 0, 30)
            End If

            xDoc.ReDrawConnectors(offScreenDC)

            ' A Graphics is taken from the panel because this method is called from many places
            ' that have no PaintEventArgs. The copy offset is measured on the panel's own surface.
            g = DesignerPanel.CreateGraphics
            g.DrawImage(offScreenBmp, DesignerPanel.Left, DesignerPanel.Top - 40)
        Catch ex As Exception

        Finally
            ' Fonts, brushes and the panel Graphics are created on every call and released here.
            ' The off-screen bitmap and its Graphics are kept for reuse.
            If titleFont Is Nothing = False Then
                titleFont.Dispose()
            End If
            titleFont = Nothing

            If textFont Is Nothing = False Then
                textFont.Dispose()
            End If
            textFont = Nothing

            If xFont Is Nothing = False Then
                xFont.Dispose()
            End If
            xFont = Nothing

            If titleBrush Is Nothing = False Then
                titleBrush.Dispose()
            End If
            titleBrush = Nothing

            If b IsNot Nothing Then b.Dispose()
            If g IsNot Nothing Then g.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first DatasetQuery in the document whose IsSelected is set, declared as Object.
    ''' An exception while scanning returns Nothing.
    ''' </summary>
    Public Function GetSelectedObject() As Object
        Dim obj As DatasetQuery
        Try
            obj = Nothing

            For Each obj In xDoc.DatasetArray
                If obj.IsSelected Then Exit For
            Next

        Catch ex As Exception
            obj = Nothing
        End Try

        Return obj
    End Function

    'The following three function provide interfaces to the private functions for moving the scroll position of the
    'designer window.
    Public Sub ScrollToTop()
        ' The DoEvents call lets the scroll take effect before the caller goes on. Errors are
        ' ignored.
        Try
            DesignerPanel.ScrollToTop()
            Application.DoEvents()
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ScrollToLeft()
        Try
            DesignerPanel.ScrollToLeft()
            Application.DoEvents()
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ScrollToZeroZero()
        Try
            ' Left is applied before top. Both calls swallow their own errors.
            ScrollToLeft()
            ScrollToTop()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub xDoc_ConnectorAttached() Handles xDoc.ConnectorAttached
        'Going to assume that this button is down due to coming into this function...
        btnConnector.Down = False
        ' The document's line flag is synced with the button, so the next connector click starts a
        ' new join.
        xDoc.LineButtonStatus = btnConnector.Down
        RepaintObjects()
    End Sub

    Private Sub xDoc_Invalidate() Handles xDoc.Invalidate
        RepaintObjects()
    End Sub

    Private Sub DataSetBuilder_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        'Make sure that we are not in a rename mode before we go ahead and process the delete
        Dim bRoutine As JoinObject
        Dim obj As DatasetQuery

        Try
            ' Delete removes every selected query through DeleteDatasetQuery. They are gathered in
            ' a separate list first, because deleting while enumerating DatasetArray would change
            ' the collection being walked.
            If e.KeyValue = Keys.Delete Then
                If xDoc IsNot Nothing Then

                    If xDoc.InRename = False Then
                        Dim arrDeleteableItems As New ArrayList

                        For Each obj In xDoc.DatasetArray
                            If obj.IsSelected Then
                                arrDeleteableItems.Add(obj)
                            End If
                        Next

                        If arrDeleteableItems.Count > 0 Then
                            For Each obj In arrDeleteableItems
                                obj.DeleteDatasetQuery()
                            Next
                        End If

                        arrDeleteableItems.Clear()
                        arrDeleteableItems = Nothing

                        Dim sLine As String

                        sLine = ""

                        ' The join to remove is the one showing grab handles. If several show
                        ' them, the last one found in ConnectionArray wins. A failed removal by
                        ' connection key is ignored.
                        For Each bRoutine In xDoc.ConnectionArray
                            If bRoutine.ShowGrabHandles = True Then
                                sLine = bRoutine.ConnectionKey

                                Dim sFrom As String
                                Dim sTo As String

                                sFrom = bRoutine.FromTableAlias
                                sTo = bRoutine.ToTableAlias
                            End If
                        Next

                        If sLine <> "" Then
                            Try
                                xDoc.ConnectionArray.Remove(sLine)
                            Catch ex As Exception

                            End Try
                        End If

                        RepaintObjects()
                    End If
                End If
            End If
            ' Enter is marked handled so it goes no further.
            If e.KeyValue = Keys.Enter Then
                e.Handled = True
            End If
            'F4 opens the selected query for editing
            If e.KeyValue = Keys.F4 Then
                If xDoc IsNot Nothing Then
                    If xDoc.InRename = False Then
                        For Each obj In xDoc.DatasetArray
                            If obj.IsSelected Then
                                Call QueryObject_DblClick(obj, Nothing)
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

            ' F5 runs only the first selected query, passing the key's sender as the originator.
            If e.KeyValue = Keys.F5 Then
                If xDoc IsNot Nothing Then
                    If xDoc.InRename = False Then
                        For Each obj In xDoc.DatasetArray
                            If obj.IsSelected Then
                                Call ExecuteSingleQuery(obj, sender)
                                Exit For
                            End If
                        Next
                    End If
                End If
            End If

            ' F9 runs the whole dataset as the current user, or shows a message when it has no
            ' queries.
            If e.KeyValue = Keys.F9 Then
                If xDoc IsNot Nothing Then
                    If xDoc.InRename = False Then
                        If xDoc.DatasetArray.Count = 0 Then
                            bsMessageBox("There is nothing to execute...", _
                                         bsMsgBox.Buttons.bsOKOnly, _
                                         bsMsgBox.MsgBoxStyle.Information, _
                                         "Validation")
                        Else
                            ExecuteDataset(m_CurrentUserId)
                        End If
                    End If
                End If
            End If


        Catch ex As Exception
            bsMessageBox(ex.Message, _
                         bsMsgBox.Buttons.bsOKOnly, _
                         bsMsgBox.MsgBoxStyle.Exclamation, _
                         "Error")
        Finally
            obj = Nothing
            bRoutine = Nothing
        End Try
    End Sub

    Private Sub btnConnector_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnConnector.ItemClick
        'Want to mimic a toggle button
        If xDoc.LineButtonStatus Then
            ' A second click leaves join mode. ConnectorAttached also switches LineButtonStatus
            ' back off once a join has been drawn.
            xDoc.LineButtonStatus = False
            btnConnector.Down = False
        Else
            ' Entering join mode; the document reads LineButtonStatus to treat the next drag
            ' between icons as a new connector.
            xDoc.LineButtonStatus = True
            btnConnector.Down = True
        End If

        Application.DoEvents()
    End Sub

    Private Sub QueryObject_DblClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles xDoc.DataSetQueryDblClicked
        Dim wizb As DatasetQueryWizard = Nothing
        Dim dbisw As BrasaZa.GenericDataSourceWizard
        'Pretty simple here, we have found the query displayed in the designer, if we have a double click,
        'now what - well, we open up the query designer, put this objects definition into it
        'let the user make the changes or whatever they want.

        Try
            If sender Is Nothing Then Exit Sub

            ' World queries open the dataset query wizard. The wizard gets the parent document,
            ' its runtime parameters (an empty collection is created when the document has none)
            ' with "BSAUSER" set to the current user name, and the accessible worlds.
            If CType(sender, DatasetQuery).DatasetQueryType = DatasetQuery.DatasetQueryTypes.World Then

                wizb = New DatasetQueryWizard(m_WebServiceURL, sender, m_CurrentUserId, m_CurrentUserName)
                wizb.ParentDataset = xDoc
                wizb.CurrentUserId = m_CurrentUserId
                wizb.CurrentUserName = m_CurrentUserName
                wizb.RuntimeParameters = xDoc.Parameters
                If wizb.RuntimeParameters Is Nothing Then
                    wizb.RuntimeParameters = New BSParametersCollection
                End If
                wizb.RuntimeParameters.AddOrUpdateParameter("BSAUSER", m_CurrentUserName)
                wizb.WorldsUserCanAccess = m_WorldsUserCanAccess

                ' The query document's name is synced with the icon's name before opening, and on
                ' OK the icon takes the name of the returned document, so a rename in either place
                ' carries over.
                If CType(sender, DatasetQuery).QueryDoc Is Nothing = False Then
                    CType(sender, DatasetQuery).QueryDoc.QueryName = CType(sender, DatasetQuery).Name
                End If

                wizb.QueryName = CType(sender, DatasetQuery).Name
                wizb.OpenQueryDocument(CType(sender, DatasetQuery).QueryDoc)
                wizb.ShowDialog()
                If wizb.Status Then
                    CType(sender, DatasetQuery).QueryDoc = wizb.QueryDocument
                    CType(sender, DatasetQuery).Name = CType(sender, DatasetQuery).QueryDoc.QueryName

                    'Take the LastLoadedResult of the wizb and put it in the TAB
                    'we need to find the TAB in the QueryResults for this query object
                    'store the data in the grid (but the tabs themselves shouldn't be wider than the grid's
                    Dim col As DataColumn

                    ' Any results the wizard ran are shown with the same rule as
                    ' ExecuteSingleQuery: a tab per query for several queries, or alias-prefixed
                    ' columns on "Dataset Results" for one.
                    If wizb.LastQueryResults Is Nothing = False Then
                        If xDoc.DatasetArray.Count > 1 Then
                            SetupQueryResultsTab(CType(sender, DatasetQuery).Name & " [" & CType(sender, DatasetQuery).Alias & "]", _
                                                CType(sender, DatasetQuery).Alias, _
                                                wizb.LastQueryResults)
                        Else
                            For Each col In wizb.LastQueryResults.Columns
                                col.ColumnName = xDoc.DatasetArray(0).Alias & "_" & col.ColumnName
                            Next
                            SetupQueryResultsTab("Dataset Results", _
                                                CType(sender, DatasetQuery).Alias, _
                                                wizb.LastQueryResults)
                            m_LastResultsDt = wizb.LastQueryResults
                        End If
                    End If
                End If
            Else
                'Need to pop up a seperate form to define the local data source stuff...
                dbisw = New GenericDataSourceWizard()
                AddHandler dbisw.ManageParametersClick, AddressOf ManageParametersClicked
                If CType(sender, DatasetQuery).LocalDataObject Is Nothing Then
                    CType(sender, DatasetQuery).LocalDataObject = New LocalDataSourceObject
                End If
                dbisw.LocalDataObject = CType(sender, DatasetQuery).LocalDataObject
                dbisw.ShowDialog()

                If dbisw.Status Then
                    CType(sender, DatasetQuery).LocalDataObject = dbisw.LocalDataObject
                    ' On OK, the query type follows the connection type chosen in the wizard; a
                    ' connection type not listed here leaves the type unchanged.
                    ' SetDatasetQueryImage then updates the icon to match.
                    Select Case dbisw.LocalDataObject.ConnObject.ConnectionType
                        Case DBInstance.DatabaseClasses.ConnectionTypes.Excel
                            CType(sender, DatasetQuery).DatasetQueryType = DatasetQuery.DatasetQueryTypes.Excel
                        Case DBInstance.DatabaseClasses.ConnectionTypes.Access
                            CType(sender, DatasetQuery).DatasetQueryType = DatasetQuery.DatasetQueryTypes.Access
                        Case DBInstance.DatabaseClasses.ConnectionTypes.Odbc
                            CType(sender, DatasetQuery).DatasetQueryType = DatasetQuery.DatasetQueryTypes.ODBC
                        Case DBInstance.DatabaseClasses.ConnectionTypes.Oledb
                            CType(sender, DatasetQuery).DatasetQueryType = DatasetQuery.DatasetQueryTypes.OLEDB
                        Case DBInstance.DatabaseClasses.ConnectionTypes.MsSql
                            CType(sender, DatasetQuery).DatasetQueryType = DatasetQuery.DatasetQueryTypes.MSSQL
                        Case DBInstance.DatabaseClasses.ConnectionTypes.Oracle
                            CType(sender, DatasetQuery).DatasetQueryType = DatasetQuery.DatasetQueryTypes.ORACLE
                        Case DBInstance.DatabaseClasses.ConnectionTypes.MySQL
                            CType(sender, DatasetQuery).DatasetQueryType = DatasetQuery.DatasetQueryTypes.MYSQL
                    End Select

                    CType(sender, DatasetQuery).SetDatasetQueryImage()

                End If
            End If

        Catch ex As Exception
            If wizb Is Nothing = False Then
                wizb = Nothing
            End If
        Finally
            If wizb IsNot Nothing Then wizb.Dispose()
            If dbisw IsNot Nothing Then dbisw.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the parameter maintenance form and then replaces the wizard's parameter list with the
    ''' document's parameters. The wizard is only cleared and refilled when the document has at
    ''' least one parameter.
    ''' </summary>
    Private Sub ManageParametersClicked(ByVal sender As Object)
        If TypeOf sender Is BrasaZa.GenericDataSourceWizard Then
            ManageParameters()

            If xDoc IsNot Nothing Then
                If xDoc.Parameters IsNot Nothing Then
                    If xDoc.Parameters.ParameterCount > 0 Then
                        'Copy the parameter set into the wizard

                        CType(sender, BrasaZa.GenericDataSourceWizard).ClearParameters()

                        Dim param As BSParameter

                        For Each param In xDoc.Parameters
                            CType(sender, BrasaZa.GenericDataSourceWizard).AddParameter(param.pName, param.pValue)
                        Next
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a table in the tab whose text matches QueryName, ignoring case, so "Orders [Q1]" and
    ''' "ORDERS [q1]" use the same tab. A missing tab is created with a grid named after the alias,
    ''' and an existing tab has its first grid rebound.
    ''' </summary>
    Private Sub SetupQueryResultsTab(ByVal QueryName As String, ByVal sAlias As String, ByVal Results As DataTable)
        Dim sC As Control
        Dim FoundIt As Boolean

        Dim tp As DevExpress.XtraTab.XtraTabPage = Nothing
        FoundIt = False
        For Each tp In QueryResultsTabs.TabPages
            If tp.Text.ToUpper = QueryName.ToUpper Then
                FoundIt = True
                Exit For
            End If
        Next

        If FoundIt = False Then  'No Tab for this object, so let's create it...

            ' When no tab matched, tp still points at the last page from the loop, so a new page
            ' is created in its place.
            tp = New DevExpress.XtraTab.XtraTabPage

            tp.Text = QueryName

            Dim g As New GridControl()
            Dim gv As New GridView()
            gv.GridControl = g
            gv.OptionsBehavior.Editable = False
            gv.OptionsLayout.Columns.StoreLayout = False
            gv.OptionsLayout.StoreDataSettings = False
            gv.OptionsLayout.StoreVisualOptions = False
            gv.OptionsNavigation.EnterMoveNextColumn = True

            gv.OptionsView.ColumnAutoWidth = False

            g.Dock = DockStyle.Fill

            g.EmbeddedNavigator.Name = ""
            g.MainView = gv

            g.Name = sAlias
            g.TabIndex = 13

            g.ViewCollection.AddRange(New DevExpress.XtraGrid.Views.Base.BaseView() {gv})
            ' The page is added and selected before binding, and PopulateColumns rebuilds the
            ' columns for this table's schema.
            QueryResultsTabs.TabPages.Add(tp)

            tp.Controls.Add(g)

            Application.DoEvents()
            QueryResultsTabs.SelectedTabPage = tp
            Application.DoEvents()

            CType(g, GridControl).DataSource = Results
            CType(g, GridControl).DefaultView.PopulateColumns()
            CType(g, GridControl).Refresh()

        Else
            ' A matched tab with no grid on it is left unchanged.
            If tp Is Nothing = False Then

                For Each sC In tp.Controls
                    If TypeOf sC Is GridControl Then

                        CType(sC, GridControl).DataSource = Results
                        CType(sC, GridControl).DefaultView.PopulateColumns()
                        CType(sC, GridControl).Refresh()
                        QueryResultsTabs.SelectedTabPage = tp

                        Application.DoEvents()

                        Exit Sub
                    End If
                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' DoEvents lets the label repaint while long work holds the UI thread.
    ''' </summary>
    Private Sub UpdateStatus(ByVal msg As String)
        lblStatus.Text = msg
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Runs the whole dataset. It picks the cache folder, validates, initializes the queries as the
    ''' given user, clears the results tab and starts the manager's run. The outcome comes back
    ''' through DatasetResultCompleted, CompilerError or DatasetException, which also hide the
    ''' progress bar.
    ''' </summary>
    Private Sub ExecuteDataset(ByVal RunAsUserId As Integer)
        Dim retArray As ArrayList = Nothing
        Dim s As String = ""
        Dim bErrorsThere As Boolean = False
        Dim dtResults As DataTable = Nothing
        Dim retStr As String = ""
        Dim sRetPath As String

        Try
            If m_CachePath Is Nothing Then m_CachePath = ""
            If m_CachePath.Trim = "" Then
                ' A base directory without a trailing backslash gets one, then "Temp\" is added.
                ' For example, a base of "App" becomes "App\Temp\". The folder is created if it
                ' does not exist.
                sRetPath = AppDomain.CurrentDomain.BaseDirectory

                If sRetPath.Chars(sRetPath.Length - 1) <> "\" Then sRetPath = sRetPath & "\"
                sRetPath = sRetPath & "Temp\"
                If Directory.Exists(sRetPath) = False Then
                    System.IO.Directory.CreateDirectory(sRetPath)
                End If
                m_CachePath = sRetPath
            End If
            If xDoc Is Nothing Then
                bsMessageBox("Nothing to execute...", _
                     bsMsgBox.Buttons.bsOKOnly, _
                     bsMsgBox.MsgBoxStyle.Information, _
                     "Validation")
            End If

            ' The manager may have been built against an older document, so its Document is set to
            ' xDoc again before validation.
            If dsDocMgr Is Nothing Then
                InitDatasetDocumentManager()
            End If
            dsDocMgr.Document = xDoc

            UpdateStatus("Validating...")
            retArray = dsDocMgr.ValidateForRuntime()
            UpdateStatus("")

            If retArray Is Nothing Then
                retArray = New ArrayList
            End If

            ' Any entry in the list stops the run. Blank or Nothing entries are left out of the
            ' message, and the rest are joined one per line.
            If retArray.Count > 0 Then
                retStr = ""
                For Each s In retArray
                    If s Is Nothing Then
                        s = ""
                    End If
                    If s.Trim <> "" Then
                        retStr = retStr & s & vbCrLf
                    End If
                Next
                bsMessageBox(retStr, _
                         bsMsgBox.Buttons.bsOKOnly, _
                         bsMsgBox.MsgBoxStyle.Exclamation, _
                         "Errors")
                Exit Sub
            End If

            ' Each initialization error gets its own message box, and any error skips the run.
            retArray = dsDocMgr.RuntimeInitializeQueries(m_WebServiceURL, m_AppSeparator, RunAsUserId)
            If retArray Is Nothing = False Then
                If retArray.Count > 0 Then
                    bErrorsThere = True
                    For Each s In retArray
                        bsMessageBox(s, _
                         bsMsgBox.Buttons.bsOKOnly, _
                         bsMsgBox.MsgBoxStyle.Exclamation, _
                         "Error")
                    Next
                End If
            End If
            If bErrorsThere = False Then
                ' Binding Nothing empties the "Dataset Results" grid before the run starts.
                SetupQueryResultsTab("Dataset Results", "", dtResults)
                ProgressBar.Enabled = True
                Application.DoEvents()
                ProgressBar.Visible = True
                Application.DoEvents()

                dsDocMgr.LocalCacheFilePath = m_CachePath

                UpdateStatus("Running...")

                ' Nothing and blank job names both fall back to "RptCache".
                If m_JobName Is Nothing Then
                    m_JobName = "RptCache"
                End If
                If m_JobName.Trim = "" Then
                    m_JobName = "RptCache"
                End If

                dsDocMgr.ExecuteDataset(m_JobName, 0, 0)
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, _
                     bsMsgBox.Buttons.bsOKOnly, _
                     bsMsgBox.MsgBoxStyle.Information, _
                     "Information")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Clears the status and progress bar, then joins the non-warning errors with their line
    ''' numbers, one per line. For example, "Name not declared.[Line: 12]". If only warnings are
    ''' present, no message is shown.
    ''' </summary>
    Private Sub CompilerError(ByVal cro As PelreTo.PririRia.CompilationReturnObject)
        ' Lots of information appears in the compiler error list.  We will
        ' only show the error portion.  This assumes that in the QDCreator
        ' when we compiled that we had already examined the errors collection
        ' and understood why the report design was not working...

        Dim cError As PelreTo.PririRia.CRCompilerError = Nothing
        Dim msg As String = ""
        Dim cr As String = vbCrLf

        UpdateStatus("")
        ProgressBar.Visible = False
        ProgressBar.Enabled = False
        Application.DoEvents()

        For Each cError In cro.CompileErrors
            If cError.IsWarning = False Then
                'Only fill in the error text, else leave it empty.
                msg = msg & cError.ErrorText & "[Line: " & cError.Line.ToString & "]" & cr
            End If
        Next

        If msg.Trim <> "" Then
            bsMessageBox(msg, _
                     bsMsgBox.Buttons.bsOKOnly, _
                     bsMsgBox.MsgBoxStyle.Exclamation, _
                     "Error")

        End If
    End Sub

    ''' <summary>
    ''' A path starting with "ERROR", ignoring case, is treated as error text: the last results are
    ''' cleared and the text is shown. Otherwise the manager reads its cache database, the row count
    ''' goes to the status bar, and the table is shown on "Dataset Results".
    ''' </summary>
    Private Sub DatasetResultCompleted(ByVal CacheDbPath As String)
        UpdateStatus("Loading...")

        ProgressBar.Visible = False
        ProgressBar.Enabled = False
        Application.DoEvents()

        If CacheDbPath.ToUpper.StartsWith("ERROR") Then
            UpdateStatus("")
            m_LastResultsDt = Nothing
            bsMessageBox(CacheDbPath, _
                         bsMsgBox.Buttons.bsOKOnly, _
                         bsMsgBox.MsgBoxStyle.Exclamation, _
                         "Error")
        Else
            m_LastResultsDt = dsDocMgr.ReadCacheDatabase()
            If m_LastResultsDt Is Nothing = False Then
                If m_LastResultsDt.Rows Is Nothing = False Then
                    UpdateStatus("Record Count: " & m_LastResultsDt.Rows.Count.ToString)
                End If
                SetupQueryResultsTab("Dataset Results", "", m_LastResultsDt)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Clears the progress bar and status, and shows the exception text unless it is blank.
    ''' </summary>
    Private Sub DatasetException(ByVal ex As Exception)
        Dim msg As String = ""
        ProgressBar.Visible = False
        ProgressBar.Enabled = False
        Application.DoEvents()
        UpdateStatus("")

        msg = ex.Message
        If msg.Trim <> "" Then
            bsMessageBox(msg, _
                     bsMsgBox.Buttons.bsOKOnly, _
                     bsMsgBox.MsgBoxStyle.Exclamation, "Error")

        End If
    End Sub

    Private Sub btnOpen_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnOpen.ItemClick
        Dim od As OpenFileDialog = New OpenFileDialog
        Dim r As DialogResult
        Dim fileToOpen As String
        Dim args As EventArgs = Nothing

        Try

            'First, we should see if there is "OMs" on the screen,
            'if there are then we ask the user if they want to save what is
            'on the screen before going off into the sunset with a new design.
            If xDoc IsNot Nothing Then
                ' When any icon controls are on the panel, the user is asked whether to save
                ' first, which runs the same path as the Save button.
                If DesignerPanel.Controls.Count > 0 Then
                    If bsMessageBox("Save current dataset?", _
                                  bsMsgBox.Buttons.bsYesNo, _
                                  bsMsgBox.MsgBoxStyle.Question, _
                                  "Save?") = bsMsgBox.ReturnValues.bsYes Then
                        btnSave_ItemClick(sender, e)
                    End If
                End If

            End If

            od.Filter = "XML Files (*.xml)|*.xml|All files (*.*)|*.*"
            od.FilterIndex = 1
            od.RestoreDirectory = True
            od.CheckFileExists = True

            r = od.ShowDialog

            If r = Windows.Forms.DialogResult.OK Then
                fileToOpen = od.FileName

                ' A placeholder empty document is used while the panel is cleared, so the repaint
                ' does not draw the old connectors.
                xDoc = New DatasetDocument

                DesignerPanel.Controls.Clear()
                RepaintObjects()
                Application.DoEvents()

                If dsDocMgr Is Nothing Then
                    InitDatasetDocumentManager()
                End If

                ' The import replaces the manager's document. That document then gets the panel
                ' and image lists, becomes xDoc and is wired for repaint.
                dsDocMgr.FileImport(fileToOpen)

                dsDocMgr.Document.SetExternalMembers(DesignerPanel, tbLargeIcons, tbSmallIcons)

                xDoc = dsDocMgr.Document

                AddHandler xDoc.RepaintObjects, AddressOf RepaintObjects

                SetIconsToSmallSize()

                DesignerPanel_Click(Me, args)

            End If
        Catch ex As Exception
            ' ProcessException builds the message from the exception with "Import Dataset" as its
            ' context.
            bsMessageBox(BrasaZa.Globals.ProcessException(ex, "Import Dataset"), _
                         bsMsgBox.Buttons.bsOKOnly, _
                         bsMsgBox.MsgBoxStyle.Exclamation, _
                         "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Saving runs the same query initialization as execution, so a dataset whose queries cannot be
    ''' prepared is not exported. Each error is shown on its own. Open and New also call this method
    ''' after the user agrees to save.
    ''' </summary>
    Private Sub btnSave_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSave.ItemClick
        Dim retArray As ArrayList = Nothing
        Dim retStr As String = ""
        Dim bErrorsThere As Boolean = False

        If dsDocMgr Is Nothing Then
            InitDatasetDocumentManager()
        End If
        dsDocMgr.Document = xDoc

        retArray = dsDocMgr.RuntimeInitializeQueries(m_WebServiceURL, m_AppSeparator, m_CurrentUserId)
        If retArray Is Nothing = False Then
            If retArray.Count > 0 Then
                bErrorsThere = True
                For Each s As String In retArray
                    bsMessageBox(s, _
                     bsMsgBox.Buttons.bsOKOnly, _
                     bsMsgBox.MsgBoxStyle.Exclamation, _
                     "Error")
                Next
            End If
        End If
        If bErrorsThere = False Then
            dsDocMgr.FileExport()
        End If

    End Sub

    ''Set all icons to smallIcons size
    Private Sub SetIconsToSmallSize()
        If xDoc Is Nothing = False Then
            Dim obj As DatasetQuery
            For Each obj In xDoc.DatasetArray
                obj.ViewIconSize = DatasetQuery.DatasetQuerySize.SmallIcons
            Next
            ' Invalidate triggers a repaint so the icons show at their new size.
            Me.Invalidate()
        End If
    End Sub

    Private Sub SetIconsToLargeSize()
        If xDoc Is Nothing = False Then
            Dim obj As DatasetQuery
            For Each obj In xDoc.DatasetArray
                obj.ViewIconSize = DatasetQuery.DatasetQuerySize.LargeIcons
            Next
            Me.Invalidate()
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Only this button sets Status to true.
        m_Status = True

        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False

        Me.Close()
    End Sub

    ''' <summary>
    ''' When the document has parameters and ShowParametersDialog says they should be asked for, the
    ''' parameter form opens in entry-only mode. Cancelling it ends the method without running, and
    ''' accepted values replace the document's parameters before ExecuteDataset.
    ''' </summary>
    Private Sub btnExecuteDataset_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExecuteDataset.ItemClick
        If xDoc IsNot Nothing Then
            If xDoc.Parameters IsNot Nothing Then
                If xDoc.Parameters.Count > 0 Then
                    If Globals.ShowParametersDialog(xDoc.Parameters) Then
                        Dim bpM As BSParametersMgmtForm
                        Try
                            bpM = New BSParametersMgmtForm(xDoc.Parameters, _
                                                           BSParametersMgmtForm.Modes.ParameterEntryOnly, _
                                                           xDoc, _
                                                           m_WebServiceURL, _
                                                           m_WorldsUserCanAccess, _
                                                           m_CurrentUserId, _
                                                           m_CurrentUserName)
                            bpM.ShowDialog()
                            If bpM.Status Then
                                xDoc.Parameters = bpM.Parameters
                            Else
                                Exit Sub
                            End If
                        Catch ex2 As Exception
                            bsMessageBox(ex2.Message, _
                                        bsMsgBox.Buttons.bsOKOnly, _
                                        bsMsgBox.MsgBoxStyle.Exclamation, _
                                        "Error")
                        Finally
                            If bpM IsNot Nothing Then bpM.Dispose()
                            bpM = Nothing
                        End Try
                    End If
                End If
            End If
        End If

        ExecuteDataset(m_CurrentUserId)
    End Sub

    ''' <summary>
    ''' Exports the first grid on the selected results tab through the export wizard, or shows a
    ''' message when that grid has no rows.
    ''' </summary>
    Private Sub btnExportResultsetTab_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnExportResultsetTab.ItemClick
        Dim selp As DevExpress.XtraTab.XtraTabPage = Nothing

        Dim c As Control
        Dim gr As GridControl = Nothing

        selp = QueryResultsTabs.SelectedTabPage
        For Each c In selp.Controls
            If TypeOf c Is GridControl Then
                gr = CType(c, GridControl)
                Exit For
            End If
        Next
        If gr Is Nothing = False Then
            If gr.DefaultView.RowCount = 0 Then
                bsMessageBox("Nothing to export...", _
                            bsMsgBox.Buttons.bsOKOnly, _
                             bsMsgBox.MsgBoxStyle.Information, _
                             "Warning")
                Exit Sub

            End If

            ' New method - to allow us to make it pretty.
            Dim exportaddin As ExportGridDataWizard = New ExportGridDataWizard
            exportaddin.Grid = gr
            exportaddin.ShowDialog()
            exportaddin = Nothing
        End If

    End Sub

    Private Sub btnNewDataset_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnNewDataset.ItemClick
        'First, we should see if there is "OMs" on the screen,
        'if there are then we ask the user if they want to save what is
        'on the screen before going off into the sunset with a new design.
        If xDoc IsNot Nothing Then
            If DesignerPanel.Controls.Count > 0 Then
                If bsMessageBox("Save current dataset?", _
                              bsMsgBox.Buttons.bsYesNo, _
                              bsMsgBox.MsgBoxStyle.Question, _
                              "Save?") = bsMsgBox.ReturnValues.bsYes Then
                    btnSave_ItemClick(sender, e)
                End If
            End If

        End If

        ' Starts a blank document with a fresh manager. As in InitDatasetDocument and
        ' btnOpen_ItemClick, a RepaintObjects handler is added here.
        DesignerPanel.Controls.Clear()
        ClearTabs()
        m_LastResultsDt = Nothing

        xDoc = New DatasetDocument
        AddHandler xDoc.RepaintObjects, AddressOf RepaintObjects
        InitDatasetDocumentManager()
        dsDocMgr.Document.SetExternalMembers(DesignerPanel, tbLargeIcons, tbSmallIcons)
        RepaintObjects()
        Application.DoEvents()

    End Sub

    Private Sub btnShowLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowLog.Click
        Try
            Dim bLog As ViewText
            ' Shows the manager's LastLog text. Any error, including when there is no manager, is
            ' shown as a message.
            bLog = New ViewText(dsDocMgr.LastLog)
            bLog.ShowDialog()
            bLog = Nothing
        Catch ex As Exception

            bsMessageBox(ex.Message, _
                     bsMsgBox.Buttons.bsOKOnly, _
                     bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub btnViewLastLog_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnViewLastLog.ItemClick
        'If there are ZENTAVIO Log events then we should examine them in the ZENTAVIO Log Viewer...
        Dim bSeen As Boolean = False
        Dim logViewer As ZENTAVIOLogViewer

        Try
            If dsDocMgr Is Nothing = False Then
                If dsDocMgr.LastRunZENTAVIOLogEvents Is Nothing = False Then
                    ' bSeen is set only when the last run left log events, so in every other case
                    ' the user is told to run the dataset first.
                    bSeen = True
                    logViewer = New ZENTAVIOLogViewer(dsDocMgr.LastRunZENTAVIOLogEvents.GetDataTable(9999999))
                    logViewer.ShowDialog()
                End If
            End If
        Catch ex As Exception

        Finally
            logViewer = Nothing
        End Try

        If bSeen = False Then
            bsMessageBox("There is no log available at this time. Please execute this Dataset first, then you can view the resulting log", _
                         bsMsgBox.Buttons.bsOKOnly, _
                         bsMsgBox.MsgBoxStyle.Information, "Validation")
        End If
    End Sub

    Private Sub btnParameters_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnParameters.ItemClick
        ManageParameters()

    End Sub

    ''' <summary>
    ''' Opens the parameter form in maintenance mode. On OK its parameters replace the document's
    ''' set. Both the toolbar button and the data source wizard's parameter button come here.
    ''' </summary>
    Private Sub ManageParameters()
        Dim bpM As BSParametersMgmtForm
        Try
            bpM = New BSParametersMgmtForm(xDoc.Parameters, _
                                           BSParametersMgmtForm.Modes.ParameterMaintenance, _
                                           xDoc, _
                                           m_WebServiceURL, _
                                           m_WorldsUserCanAccess, _
                                           m_CurrentUserId, _
                                           m_CurrentUserName)
            bpM.ShowDialog()
            If bpM.Status Then
                xDoc.Parameters = bpM.Parameters
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, _
                         bsMsgBox.Buttons.bsOKOnly, _
                         bsMsgBox.MsgBoxStyle.Exclamation, _
                         "Error")
        Finally
            If bpM IsNot Nothing Then bpM.Dispose()
            bpM = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' The document's pivot, run and log-download flags and its description are copied into the
    ''' options dialog, and copied back only when the dialog returns a true Status.
    ''' </summary>
    Private Sub btnOfficeAddinProperties_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnOfficeAddinProperties.ItemClick
        Try
            Dim prop As AddInExcelOptions
            prop = New AddInExcelOptions
            'Put the additional properties into the AddInExcelOptions object
            prop.IncludePivotTable = xDoc.BuildPivotTable
            prop.RunViaZENTAVIO = xDoc.RunViaZENTAVIO
            prop.DownloadZENTAVIOLog = xDoc.DownloadZENTAVIOLog
            prop.Description = xDoc.Description
            prop.ShowDialog()
            If prop.Status Then
                'Put the additional properties into the xDoc
                xDoc.BuildPivotTable = prop.IncludePivotTable
                xDoc.RunViaZENTAVIO = prop.RunViaZENTAVIO
                xDoc.DownloadZENTAVIOLog = prop.DownloadZENTAVIOLog
                xDoc.Description = prop.Description
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, _
                        bsMsgBox.Buttons.bsOKOnly, _
                        bsMsgBox.MsgBoxStyle.Exclamation, _
                        "Error")
        End Try
    End Sub
End Class
