' Windows form that shows and edits one performance book's properties through a web service. On
' load it pings the service to get the separator used to parse later replies and a home path used
' to shorten the displayed location. It then downloads every performance book, keeps the row whose
' id matches the constructor's id, and looks up the creator's user name. OK sends the edited name
' and description back and sets Status to True before closing, while Cancel closes with Status
' False, so a caller reads Status after the form closes.
Imports NorteVo

Public Class PerformanceBookProperties
    Private m_WebServiceURL As String
    Private m_AppSeparator As String
    ''' <summary>
    ''' Starts False and becomes True only in the OK handler; a ping failure on load closes the form
    ''' with it still False.
    ''' </summary>
    Private m_Status As Boolean
    Private m_PerfBookId As Integer
    ''' <summary>
    ''' Filled on load and removed from the stored location before it is shown.
    ''' </summary>
    Private m_BlueSkyHome As String

    Public Sub New(ByVal PerfBookId As Integer, _
                   ByVal WebServiceURL As String, _
                   ByVal AppSeparator As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_WebServiceURL = WebServiceURL
        ' Replaced on load by the separator from the ping reply, so the value passed here is not
        ' used by the update parser once loading has succeeded.
        m_AppSeparator = AppSeparator
        m_Status = False
        m_PerfBookId = PerfBookId
    End Sub

    Private Sub PerformanceBookProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim WebService As LanreVex.LanreVexWebServices
        Dim ds_retrieved As DataSet
        Dim dr As DataRow
        Dim strErrMsg As String
        Dim strReturn As String = ""
        Dim ping As NorteVo.Parsers.Ping
        Dim ds_user As DataSet
        Dim PerfBookId As Integer = 0
        Dim Name As String = ""
        Dim Description As String = ""
        Dim PerfBookLoc As String = ""
        Dim CreatedBy_User_ID As Integer = 0
        Dim CreatedBy As String = ""
        Dim CreatedDate As String = ""

        Dim GetBlueSkyHomes As Parsers.GetBlueSkyHomes

        '***********************************************************************
        '* Initialize a few variables that are used by this sub.
        '***********************************************************************
        strErrMsg = ""

        '***********************************************************************
        '* Ping the webService.  Get AppSeparator which is needed in 
        '* later webService calls.
        '***********************************************************************

        WebService = New LanreVex.LanreVexWebServices
        WebService.Url = m_WebServiceURL
        WebService.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
        ' Each service call gets a certificate built from its own method name, so the name passed
        ' to GenCert matches the method being called.
        strReturn = WebService.Ping(NorteVo.Globals.GenCert("Ping"))
        ping = New Parsers.Ping(strReturn)
        ' On a ping error the form closes before any control is filled and before the other
        ' service calls are made.
        If ping.ReturnType = Parsers.ReturnTypes.ReturnTypeError Then
            NorteVo.Globals.bsMessageBox("Server is currently not available", , bsMsgBox.MsgBoxStyle.Critical, "Ping")
            Me.Close()
            Exit Sub
        End If
        ' Later replies, including the update reply parsed in UpdatePerformanceBookRecord, are
        ' split with this separator.
        m_AppSeparator = ping.AppSeparator


        strReturn = WebService.GetBlueSkyHomes(NorteVo.Globals.GenCert("GetBlueSkyHomes"))
        GetBlueSkyHomes = New Parsers.GetBlueSkyHomes(strReturn, m_AppSeparator)
        m_BlueSkyHome = GetBlueSkyHomes.BlueSkyHome

        ' These defaults stay in place when no row matches, so the form then shows blank fields
        ' for an unknown id.
        Name = ""
        Description = ""
        PerfBookLoc = ""
        CreatedBy_User_ID = 0
        CreatedBy = ""
        CreatedDate = ""

        ' The service returns all books and the loop below picks the match, so the whole list is
        ' downloaded for one record.
        ds_retrieved = WebService.GetPerformanceBooks(NorteVo.Globals.GenCert("GetPerformanceBooks"))
        If Not ds_retrieved Is Nothing Then
            If Not ds_retrieved.Tables Is Nothing Then
                ' Any reply other than exactly one table is ignored and shows no message, leaving
                ' the fields blank.
                If ds_retrieved.Tables.Count = 1 Then
                    If ds_retrieved.Tables(0).TableName = "PERFORMANCEBOOKS" Then
                        For Each dr In ds_retrieved.Tables(0).Rows
                            ' Rows with a null id are skipped. The loop does not stop at a match,
                            ' so with duplicate ids a later row overwrites earlier values except
                            ' in columns where it holds null.
                            If Not IsDBNull(dr("PB_ID")) Then
                                PerfBookId = CType(dr("PB_ID"), Integer)
                                If PerfBookId = m_PerfBookId Then

                                    If Not IsDBNull(dr("PB_NAME")) Then
                                        Name = CType(dr("PB_NAME"), String)
                                    End If
                                    If Not IsDBNull(dr("PB_DESCRIPTION")) Then
                                        Description = CType(dr("PB_DESCRIPTION"), String)
                                    End If
                                    If Not IsDBNull(dr("LOCATION")) Then
                                        PerfBookLoc = CType(dr("LOCATION"), String)
                                    End If
                                    If Not IsDBNull(dr("CREATEDBY_USER_ID")) Then
                                        CreatedBy_User_ID = CType(dr("CREATEDBY_USER_ID"), Integer)
                                    End If
                                    If Not IsDBNull(dr("CREATED_DATE")) Then
                                        CreatedDate = CType(dr("CREATED_DATE"), String)
                                    End If
                                    ' The creator's name needs a second call, made only when a
                                    ' positive user id was read.
                                    If CreatedBy_User_ID > 0 Then
                                        ds_user = WebService.GetUserById(CreatedBy_User_ID, NorteVo.Globals.GenCert("GetUserById"))
                                        If Not ds_user Is Nothing Then
                                            If Not ds_user.Tables Is Nothing Then
                                                If ds_user.Tables.Count = 1 Then
                                                    If ds_user.Tables(0).TableName = "USERS" Then
                                                        ' Only the first returned user row is used.
                                                        If ds_user.Tables(0).Rows.Count > 0 Then
                                                            If Not IsDBNull(ds_user.Tables(0).Rows(0)("USER_NAME")) Then
                                                                CreatedBy = CType(ds_user.Tables(0).Rows(0)("USER_NAME"), String)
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

                    ElseIf ds_retrieved.Tables(0).TableName = "ERRORS" Then

                        ' An error reply puts its message in the first cell of the first row.
                        If Not IsDBNull(ds_retrieved.Tables(0).Rows(0)(0)) Then
                            strErrMsg = CType(ds_retrieved.Tables(0).Rows(0)(0), String)
                            If strErrMsg Is Nothing Then
                                strErrMsg = ""
                            End If
                            ' Blank or whitespace-only messages are not shown; the form still
                            ' opens with empty fields.
                            If strErrMsg.Trim() <> "" Then
                                NorteVo.Globals.bsMessageBox(strErrMsg, , bsMsgBox.MsgBoxStyle.Exclamation, "Error")
                            End If
                        End If

                    End If

                End If
            End If
        End If

        txtName.Text = Name
        txtDescription.Text = Description

        ' Shows the id given to the constructor, not one read from the reply.
        lblInternalID.Text = m_PerfBookId.ToString
        ' Replace removes every occurrence of the home path, not just a leading one. For example,
        ' a location of the home path followed by \Books\Q1 is shown as \Books\Q1.
        lblLocation.Text = PerfBookLoc.Replace(m_BlueSkyHome, "")
        lblCreatedBy.Text = CreatedBy
        lblCreatedDate.Text = CreatedDate

    End Sub

    Private Sub UpdatePerformanceBookRecord()
        Dim strRet As String
        Dim UpdatePerformanceBookAttributes As Parsers.UpdatePerformanceBookAttributes
        Dim webService As LanreVex.LanreVexWebServices
        Try
            webService = New LanreVex.LanreVexWebServices
            webService.Url = m_WebServiceURL
            webService.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

            ' Sends whatever the text boxes hold now, including values assigned through
            ' PerformanceBookName or PerformanceBookDescription.
            strRet = webService.UpdatePerformanceBookAttributes(m_PerfBookId, _
                                                                txtName.Text, _
                                                                txtDescription.Text, _
                                                                NorteVo.Globals.GenCert("UpdatePerformanceBookAttributes"))
            UpdatePerformanceBookAttributes = New Parsers.UpdatePerformanceBookAttributes(strRet, m_AppSeparator)


            ' A service-side error only shows a message; the caller is not told of it.
            If UpdatePerformanceBookAttributes.ReturnType = Parsers.ReturnTypes.ReturnTypeError Then

                NorteVo.Globals.bsMessageBox(UpdatePerformanceBookAttributes.ErrorMessage, , bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            End If

        Catch ex As Exception
            ' Exceptions are caught here and not rethrown, so the OK handler still sets Status and
            ' closes after a failed update.
            NorteVo.Globals.bsMessageBox(ex.Message, , bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Reads and writes the text box directly with no separate field. A value set before the form
    ''' loads is overwritten by the load handler.
    ''' </summary>
    Public Property PerformanceBookName() As String
        Get
            Return txtName.Text
        End Get
        Set(ByVal Value As String)
            txtName.Text = Value
        End Set
    End Property

    Public Property PerformanceBookDescription() As String
        Get
            Return txtDescription.Text
        End Get
        Set(ByVal Value As String)
            txtDescription.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Meant to be read after the form closes to tell OK from Cancel; closing the form any other
    ''' way leaves it False.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The update runs before Status is set, and Status becomes True whether or not the update
        ' succeeded.
        UpdatePerformanceBookRecord()
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

End Class
