' Partial form class that prepares the performance book designer for one book. The constructor
' stores the book id and web service URL and resets the tab and report selection state. The Load
' handler then picks a skin-dependent highlight colour and pings the web service to get the field
' separator. Because the later reply parsers take m_AppSeparator, the ping must come first; Load
' then reads the home paths, fills the run-as-user list, fetches the book name, calls
' LoadPerformanceBook and starts Timer1.
Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports Infragistics.Win.UltraWinGrid
Imports BrasaZa
Imports NorteVo
Imports NorteVo.Parsers
Imports RSIUIControls
Imports BeldeTia

Partial Public Class PerformanceBookDesigner
    Inherits DevExpress.XtraEditors.XtraForm


    Private m_IsLoading As Boolean = False

    ''' <summary>
    ''' Both home paths stay empty until Load parses the GetBlueSkyHomes reply.
    ''' </summary>
    Private m_BlueSkyHome As String = ""
    Private m_PerformanceBookHome As String = ""
    Private m_CurrentServer As String = ""
    ''' <summary>
    ''' Starts empty; it is exposed read-only through PageDropDownListFieldName.
    ''' </summary>
    Private m_DropDownListFieldName As String = ""
    Private m_DropDownListDataURL As String = ""
    Private m_DropDownListQueryId As String = ""
    Private m_DropDownListDataPhysical As String = ""
    Private m_DropDownListDataXSD As String = ""
    Private m_DropDownListDefaultValue As String = ""


    Public Sub New(ByVal PerfBookId As Integer, ByVal WebServiceURL As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        m_WebServiceURL = WebServiceURL
        ' The WebServerBase setter writes the same relative provider path again.
        m_WebProviderBase = "../Provider.aspx?url="
        ' Empty until Load copies the separator from the Ping reply.
        m_AppSeparator = ""


        ' Add any initialization after the InitializeComponent() call.
        m_PerfBookId = PerfBookId
        ' The value -1 and Nothing mean that no filter profile, tab report or report is selected
        ' yet.
        m_CurrentBookFilterProfile = -1
        m_IsNewBookFlag = False
        m_CurTabReport = Nothing
        m_CurTabReportIndex = -1
        m_CurReport = Nothing
        m_CurReportId = -1
        m_Tabs = New PBLib.ELDENIA.PerformanceBooks.PBTabNavigation()

    End Sub

    Private Sub PerformanceBookDesigner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim blueSkyWS As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Dim ds As DataSet
        Dim PBHomeResult As String
        Dim PingResult As String
        Dim oPing As Parsers.Ping
        Dim oPBHomes As Parsers.GetBlueSkyHomes
        Dim fullRow As DataRow
        Dim userId As Integer
        Dim userName As String = ""

        buffer.Text = ""

        Try

            Me.Cursor = Cursors.WaitCursor

            FormatScreenForSize(True)
            lblCurrentReport.Visible = False

            ' Skins not named below leave m_DarkColor at its previous value.
            m_CurrentBackColor = DevExpress.Skins.CommonSkins.GetSkin(Me.LookAndFeel).TranslateColor(Me.BackColor)
            Select Case DevExpress.Skins.CommonSkins.GetSkin(Me.LookAndFeel).Name
                Case "Caramel"
                    m_DarkColor = Color.FromArgb(225, 210, 181)
                Case "Money Twins"
                    m_DarkColor = Color.FromArgb(117, 179, 238)
                Case "Lilian"
                    m_DarkColor = Color.FromArgb(145, 154, 195)
                Case "The Asphalt World"
                    m_DarkColor = Color.FromArgb(92, 162, 227)
                Case "iMaginary"
                    m_DarkColor = Color.FromArgb(137, 205, 255)
                Case "Black"
                    m_DarkColor = Color.FromArgb(199, 199, 202)
                Case "Blue"
                    m_DarkColor = Color.FromArgb(176, 195, 217)
            End Select

            blueSkyWS = New NorteVo.LanreVex.LanreVexWebServices
            blueSkyWS.Url = m_WebServiceURL
            blueSkyWS.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

            'Test the connection
            PingResult = blueSkyWS.Ping(NorteVo.Globals.GenCert("Ping"))

            oPing = New Parsers.Ping(PingResult)
            ' On failure the form closes and Load exits early, but the Finally block still resets
            ' the cursor and disposes the service.
            If oPing.ReturnType = Parsers.ReturnTypes.Failure Then
                NorteVo.Globals.bsMessageBox("Server is currently not available", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Warning, "Ping")
                Me.Close()
                Exit Sub
            End If
            ' Every later parser receives this separator, so it must be set before they run.
            m_AppSeparator = oPing.AppSeparator

            PBHomeResult = blueSkyWS.GetBlueSkyHomes(NorteVo.Globals.GenCert("GetBlueSkyHomes"))
            oPBHomes = New Parsers.GetBlueSkyHomes(PBHomeResult, m_AppSeparator)
            m_PerformanceBookHome = oPBHomes.PerformanceBookHome
            m_BlueSkyHome = oPBHomes.BlueSkyHome

            'Retrieve and load the users
            m_Users = New Hashtable()
            ds = blueSkyWS.GetUsers(NorteVo.Globals.GenCert("GetUsers"))
            ' Rows are read only when the first table is named USERS; otherwise the dropdown and
            ' m_Users stay empty.
            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 AndAlso ds.Tables(0).TableName = "USERS" Then
                For Each fullRow In ds.Tables(0).Rows
                    ' A null column keeps the value from the previous row. For rows (1,"ann") then
                    ' (2,null), "ann" is added to the dropdown twice, and the second
                    ' m_Users.Add("ann",2) throws.
                    If Not IsDBNull(fullRow.Item("USER_ID")) Then userId = fullRow.Item("USER_ID")
                    If Not IsDBNull(fullRow.Item("USER_NAME")) Then userName = fullRow.Item("USER_NAME")

                    Me.RunAsUserDropDown.DropDownItems.Add(userName)
                    ' Hashtable.Add throws on a duplicate name, so the exception is swallowed and
                    ' the first id stored for that name is kept.
                    Try
                        m_Users.Add(userName, userId)
                    Catch ex As Exception

                    End Try

                    ' m_CurUserId must be set through CurrentUserId before the form loads for the
                    ' matching name to be preselected.
                    If m_CurUserId = userId Then
                        Me.RunAsUserDropDown.Text = userName
                    End If
                Next
            End If


            'Get the performance book name
            Dim result As String = blueSkyWS.GetPerformanceBookName(m_PerfBookId, NorteVo.Globals.GenCert("GetPerformanceBookName"))
            Dim pb As New Parsers.GetPerformanceBookName(result, m_AppSeparator)
            ' The book name stays empty when the call does not return Success.
            m_PerfBookName = ""
            If pb.ReturnType = ReturnTypes.Success Then
                m_PerfBookName = pb.BookName

            End If

            ' Reached only after the ping, homes, users and name steps have all completed without
            ' an exception.
            LoadPerformanceBook()

            Timer1.Enabled = True

        Catch ex As Exception
            ' After an unexpected error the form stays open, showing whatever parts loaded before
            ' the failure.
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message & vbCrLf & "Load", bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Me.Cursor = Cursors.Default
            If Not blueSkyWS Is Nothing Then
                blueSkyWS.Dispose()
                blueSkyWS = Nothing
            End If
        End Try

    End Sub

    Public ReadOnly Property Id() As Integer
        Get
            Return m_PerfBookId
        End Get
    End Property

    Public Property BookName() As String
        Get
            Return m_PerfBookName
        End Get
        Set(ByVal Value As String)
            m_PerfBookName = Value
        End Set
    End Property

    Public Property CurrentServer() As String
        Get
            Return m_CurrentServer
        End Get
        Set(ByVal Value As String)
            m_CurrentServer = Value
        End Set
    End Property

    Public ReadOnly Property PageDropDownListFieldName() As String
        Get
            Return m_DropDownListFieldName
        End Get
    End Property

    Public Property CurrentUserId() As Integer
        Get
            Return m_CurUserId
        End Get
        Set(ByVal Value As Integer)
            ' Setting the current user also resets the run-as user, so a later run-as choice must
            ' be made after this assignment.
            m_CurUserId = Value
            m_RunQueryAsUserId = Value
        End Set
    End Property


    Public Property WebServerBase() As String
        Get
            Return m_WebServerBase
        End Get
        Set(ByVal Value As String)
            m_WebServerBase = Value
            ' Changing the server base does not change the provider prefix, which stays relative.
            m_WebProviderBase = "../Provider.aspx?url="
        End Set
    End Property

    Public Property IsNewBookFlag() As Boolean
        Get
            Return m_IsNewBookFlag
        End Get
        Set(ByVal value As Boolean)
            m_IsNewBookFlag = value
        End Set
    End Property

End Class
