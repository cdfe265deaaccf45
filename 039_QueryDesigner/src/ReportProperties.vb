' A dialog that shows one report's stored details and saves edits to its name and description
' through the LanreVex web service. On load it pings the service and closes at once if the ping
' fails; otherwise it takes the separator from the reply and fetches m_BlueSkyHome. It then scans
' the service's report list for the matching id, looks up the creator's user name, and fills the
' controls. OK sends the edited name and description back and sets Status to True before closing,
' while Cancel leaves it False, so callers read Status after the dialog closes.
Imports PelreTo

Public Class ReportProperties
    Private m_WebServiceURL As String
    Private m_AppSeparator As String
    Private m_Status As Boolean
    ''' <summary>
    ''' The report whose details are loaded and updated; it is fixed when the form is built.
    ''' </summary>
    Private m_ReportId As Integer
    ''' <summary>
    ''' Filled on load, then used to hide matching text from the location label.
    ''' </summary>
    Private m_BlueSkyHome As String

    Public Sub New(ByVal ReportId As Integer, _
                   ByVal WebServiceURL As String, _
                   ByVal AppSeparator As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_WebServiceURL = WebServiceURL
        m_AppSeparator = AppSeparator
        m_Status = False
        m_ReportId = ReportId

    End Sub

    ''' <summary>
    ''' Calls the service in a fixed order: Ping, then GetBlueSkyHomes, then
    ''' GetPerformanceBookReports, and GetUserById only when a report row has a creator id.
    ''' </summary>
    Private Sub ReportProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As DataSet
        Dim userDs As DataSet
        Dim xmlReturnString As String
        Dim PingParser As NorteVo.Parsers.Ping
        Dim getBlueSkyHomesParser As NorteVo.Parsers.GetBlueSkyHomes
        Dim rowReport As DataRow
        Dim errMsg As String
        Dim RptName As String
        Dim RptDescription As String
        Dim createdByUserId As Integer
        Dim createdByUserName As String
        Dim createdDate As String
        Dim Location As String

        xmlReturnString = ""
        RptName = ""
        RptDescription = ""
        createdByUserId = 0
        createdByUserName = ""
        createdDate = ""
        errMsg = ""
        Location = ""

        Dim vWebService As New LanreVex.LanreVexWebServices
        vWebService.Url = m_WebServiceURL
        vWebService.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

        Try
            xmlReturnString = vWebService.Ping(NorteVo.Globals.GenCert("Ping"))
        Catch ex As System.Net.WebException
            ' The reply stays empty, which the parser below reports as a failure.
        End Try
        PingParser = New NorteVo.Parsers.Ping(xmlReturnString)
        If PingParser.ReturnType = NorteVo.Parsers.ReturnTypes.Failure Then
            NorteVo.Globals.bsMessageBox("Server is currently not available", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Ping")
            Me.Close()
            Exit Sub
        End If
        ' The separator in the ping reply replaces the one passed to the constructor, and the
        ' later parsers, including the one used on save, use this value.
        m_AppSeparator = PingParser.AppSeparator

        xmlReturnString = vWebService.GetBlueSkyHomes(NorteVo.Globals.GenCert("GetBlueSkyHomes"))
        getBlueSkyHomesParser = New NorteVo.Parsers.GetBlueSkyHomes(xmlReturnString, m_AppSeparator)
        m_BlueSkyHome = getBlueSkyHomesParser.BlueSkyHome

        RptName = ""
        RptDescription = ""
        createdByUserId = 0
        createdByUserName = ""
        createdDate = ""
        ' These defaults remain when no row matches m_ReportId, so the form then shows empty
        ' fields beside the requested id.
        Dim currentReportId As Integer = 0
        Location = ""

        ' The reply holds either a PERFORMANCEBOOKREPORTS table or an ERRORS table; any other
        ' shape leaves every field at its default without a message.
        ds = vWebService.GetPerformanceBookReports(NorteVo.Globals.GenCert("GetPerformanceBookReports"))
        If Not ds Is Nothing Then
            If Not ds.Tables Is Nothing Then
                If (ds.Tables.Count = 1) Then
                    If (ds.Tables(0).TableName = "PERFORMANCEBOOKREPORTS") Then
                        ' Every row is scanned with no early exit, so if two rows share the id,
                        ' the later row's non-null values overwrite the earlier ones.
                        For Each rowReport In ds.Tables(0).Rows
                            ' Rows with a null RPT_ID are skipped rather than matched as id 0.
                            If Not IsDBNull(rowReport("RPT_ID")) Then
                                currentReportId = CInt(rowReport("RPT_ID"))
                                If (currentReportId = m_ReportId) Then
                                    If Not IsDBNull(rowReport("RPT_NAME")) Then
                                        RptName = CStr(rowReport("RPT_NAME"))
                                    End If
                                    If Not IsDBNull(rowReport("RPT_DESCRIPTION")) Then
                                        RptDescription = CStr(rowReport("RPT_DESCRIPTION"))
                                    End If
                                    If Not IsDBNull(rowReport("LOCATION")) Then
                                        Location = CStr(rowReport("LOCATION"))
                                    End If
                                    If Not IsDBNull(rowReport("CREATEDBY_USER_ID")) Then
                                        createdByUserId = CInt(rowReport("CREATEDBY_USER_ID"))
                                    End If
                                    If Not IsDBNull(rowReport("CREATED_DATE")) Then
                                        createdDate = CStr(rowReport("CREATED_DATE"))
                                    End If
                                    ' Zero means no creator was recorded, for example when
                                    ' CREATEDBY_USER_ID is null, so no user lookup is made and
                                    ' Created By stays blank.
                                    If (createdByUserId > 0) Then
                                        userDs = vWebService.GetUserById(createdByUserId, NorteVo.Globals.GenCert("GetUserById"))
                                        If Not userDs Is Nothing Then
                                            If Not userDs.Tables Is Nothing Then
                                                If (userDs.Tables.Count = 1) Then
                                                    If (userDs.Tables(0).TableName = "USERS") Then
                                                        ' Only the first user row is read; an empty USERS
                                                        ' table leaves the name blank.
                                                        If (userDs.Tables(0).Rows.Count > 0) Then
                                                            If Not IsDBNull(userDs.Tables(0).Rows(0).Item("USER_NAME")) Then
                                                                createdByUserName = CStr(userDs.Tables(0).Rows(0).Item("USER_NAME"))
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    ElseIf (ds.Tables(0).TableName = "ERRORS") Then
                        ' The message is taken from the first cell of the first ERRORS row, and a
                        ' message that is blank after trimming shows no box.
                        If Not IsDBNull(ds.Tables(0).Rows(0).Item(0)) Then
                            errMsg = CStr(ds.Tables(0).Rows(0).Item(0))
                            If errMsg Is Nothing Then
                                errMsg = ""
                            End If
                            If (errMsg.Trim <> "") Then
                                NorteVo.Globals.bsMessageBox(errMsg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                            End If
                        End If
                    End If
                End If
            End If
        End If
        txtName.Text = RptName
        txtDescription.Text = RptDescription
        ' Shows the id given to the constructor, whether or not a matching row was found.
        lblInternalID.Text = m_ReportId.ToString
        ' Asks StringReplace to replace m_BlueSkyHome with an empty string, ignoring case, before
        ' the location is displayed.
        lblLocation.Text = StringReplace(Location, m_BlueSkyHome, "", StringComparison.InvariantCultureIgnoreCase)
        lblCreatedBy.Text = createdByUserName
        lblCreatedDate.Text = createdDate
    End Sub

    ''' <summary>
    ''' Sends the current text of the name and description boxes, not the values loaded on open, so
    ''' the properties below or user edits decide what is saved.
    ''' </summary>
    Private Sub UpdatePerformanceBookReportRecord()
        Dim xmlReturnString As String
        Dim UpdatePerformanceBookParser As NorteVo.Parsers.UpdatePerformanceBookAttributes

        Try
            Dim WebService As New LanreVex.LanreVexWebServices
            WebService.Url = m_WebServiceURL
            WebService.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds

            xmlReturnString = WebService.UpdatePerformanceBookReportAttributes(m_ReportId, _
                                                                               txtName.Text, _
                                                                               txtDescription.Text, _
                                                                               NorteVo.Globals.GenCert("UpdatePerformanceBookReportAttributes"))
            ' The reply is parsed with the separator taken from the ping in the load handler.
            UpdatePerformanceBookParser = New NorteVo.Parsers.UpdatePerformanceBookAttributes(xmlReturnString, m_AppSeparator)
            If (UpdatePerformanceBookParser.ReturnType = NorteVo.Parsers.ReturnTypes.Failure) Then
                NorteVo.Globals.bsMessageBox(UpdatePerformanceBookParser.ErrorMessage, _
                                               NorteVo.bsMsgBox.Buttons.OK, _
                                               NorteVo.bsMsgBox.MsgBoxStyle.Critical, _
                                               "Error")
            End If
        Catch ex As Exception
            ' Any exception, including a web timeout, is shown and swallowed, so the caller
            ' carries on as if the call had returned.
            NorteVo.Globals.bsMessageBox(ex.Message, _
                                           NorteVo.bsMsgBox.Buttons.OK, _
                                           NorteVo.bsMsgBox.MsgBoxStyle.Critical, _
                                           "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Reads and writes the text box directly, so the value always matches what is on screen.
    ''' </summary>
    Public Property ReportName() As String
        Get
            Return txtName.Text()
        End Get
        Set(ByVal Value As String)
            txtName.Text() = Value
        End Set
    End Property
    
    ''' <summary>
    ''' Backed by txtReportLabel, which is neither filled on load nor sent on save; it only carries
    ''' a value between the caller and the form.
    ''' </summary>
    Public Property ReportLabel() As String
        Get
            Return txtReportLabel.Text()
        End Get
        Set(ByVal Value As String)
            txtReportLabel.Text() = Value
        End Set
    End Property

    Public Property ReportDescription() As String
        Get
            Return txtDescription.Text()
        End Get
        Set(ByVal Value As String)
            txtDescription.Text() = Value
        End Set
    End Property

    ''' <summary>
    ''' True only once OK has been clicked; closing the form any other way leaves it False.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        UpdatePerformanceBookReportRecord()
        ' Set after the update attempt returns, whether the service reported success or an error
        ' was shown.
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub
End Class
