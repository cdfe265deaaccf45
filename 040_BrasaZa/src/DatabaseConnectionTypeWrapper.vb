' Puts one interface over a database target that is reached either directly, through a DBInstance
' and its DbConnection, or through a LanreVexWebServices proxy. The mode, connection details, rows
' per transaction and timeout are fixed at construction. In direct mode Connect must run before
' any query, because it creates the DBInstance and connection that RunQuery, RunNonQuery and the
' schema methods use. In web service mode every call first re-pings through
' ValidateWebServiceConnection, which may replace the shared proxy, and then sends a clone of the
' connection object with a generated certificate. Errors reach the caller through a ByRef string,
' a message box, or both, depending on ShowErrors.
Imports NorteVo
Imports BrasaZa.LanreVex
Imports BrasaZa.DatabaseClasses
Imports System.Data
Imports System.Data.Common

Public Class DatabaseConnectionTypeWrapper

    Public Enum ConnectionModes As Integer
        DatabaseDirect = 0
        WebServices = 1
    End Enum

    Private m_ConnectionMode As ConnectionModes
    ''' <summary>
    ''' All web service calls share this proxy. ValidateWebServiceConnection creates it lazily and
    ''' may replace it through its ByRef parameter.
    ''' </summary>
    Private ws As NorteVo.LanreVex.LanreVexWebServices

    Private m_WebServiceURL As String
    Private DBI As DatabaseClasses.DBInstance
    Private DBConn As DbConnection
    Private DBConnectionObject As ConnectionObject
    Private m_CurrentConnectString As String
    Private m_CurrentConnectionType As ConnectionTypes
    Private m_IsConnected As Boolean
    ''' <summary>
    ''' Within this class the value is only stored and exposed through RowsPerTransaction.
    ''' </summary>
    Private m_RowsPerTransaction As Integer
    ''' <summary>
    ''' Held in seconds and passed to query calls as is. It is multiplied by 1000 for the proxy
    ''' Timeout, which is in milliseconds.
    ''' </summary>
    Private m_TimeoutSeconds As Integer

#Region "  Constructors  "
    ''' <summary>
    ''' This form derives the connect string and connection type from the connection object. Web
    ''' service calls need this form because they send DBConnectionObject.CloneForWebService.
    ''' </summary>
    Public Sub New(ByVal ConnMode As ConnectionModes, ByVal ConnObject As ConnectionObject, ByVal RowsPerTransaction As Integer, ByVal Timeout As Integer, Optional ByVal WebServiceURL As String = "")
        m_ConnectionMode = ConnMode
        DBConnectionObject = ConnObject
        m_RowsPerTransaction = RowsPerTransaction
        m_TimeoutSeconds = Timeout
        m_WebServiceURL = WebServiceURL

        ' When the object is Nothing, the connect string and type keep their defaults, and a later
        ' direct Connect builds a DBInstance from a Nothing string.
        If DBConnectionObject Is Nothing = False Then
            m_CurrentConnectString = DBConnectionObject.BuildConnectString
            m_CurrentConnectionType = DBConnectionObject.ConnectionType
        End If

        If m_WebServiceURL Is Nothing Then m_WebServiceURL = ""
        If m_WebServiceURL.Trim = "" Then
        End If
    End Sub

    ''' <summary>
    ''' DBConnectionObject is Nothing here, so a web service call on an instance built this way
    ''' dereferences Nothing at CloneForWebService and ends in that method's Catch.
    ''' </summary>
    Public Sub New(ByVal ConnMode As ConnectionModes, ByVal ConnString As String, ByVal ConnType As ConnectionTypes, ByVal RowsPerTransaction As Integer, ByVal Timeout As Integer, Optional ByVal WebServiceURL As String = "")
        m_ConnectionMode = ConnMode
        DBConnectionObject = Nothing
        m_RowsPerTransaction = RowsPerTransaction
        m_TimeoutSeconds = Timeout
        m_WebServiceURL = WebServiceURL

        m_CurrentConnectString = ConnString
        m_CurrentConnectionType = ConnType

        ' Nothing is normalized to an empty string, so later Trim calls and proxy Url assignments
        ' never receive Nothing from this field.
        If m_WebServiceURL Is Nothing Then m_WebServiceURL = ""
        If m_WebServiceURL.Trim = "" Then
        End If
    End Sub
#End Region

    Public ReadOnly Property IsConnected() As Boolean
        Get
            Return m_IsConnected
        End Get
    End Property


    Public Property RowsPerTransaction() As Integer
        Get
            Return m_RowsPerTransaction
        End Get
        Set(ByVal Value As Integer)
            m_RowsPerTransaction = Value
        End Set
    End Property

    Public Property TimeoutInSeconds() As Integer
        Get
            Return m_TimeoutSeconds
        End Get
        Set(ByVal Value As Integer)
            m_TimeoutSeconds = Value
        End Set
    End Property

    ''' <summary>
    ''' Releases the database connection, then the DBInstance, then the proxy. Each reference is set
    ''' to Nothing, so a second call does nothing and a following Connect or validation builds new
    ''' objects.
    ''' </summary>
    Public Sub CleanUp()
        If DBConn Is Nothing = False Then
            DBConn.Close()
            ' Dispose failures are swallowed; the connection is already closed and the reference
            ' is dropped right after.
            Try
                DBConn.Dispose()
            Catch ex As Exception

            End Try
            DBConn = Nothing
        End If

        If DBI Is Nothing = False Then
            DBI.Close()
            DBI = Nothing
        End If

        If ws Is Nothing = False Then
            ws.Dispose()
            ws = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Records and returns whether the target is reachable. Any exception, including one from
    ''' building the DBInstance, yields False.
    ''' </summary>
    Public Function Connect(ByVal ShowMessages As Boolean) As Boolean
        Try
            m_IsConnected = False

            Select Case m_ConnectionMode
                Case ConnectionModes.DatabaseDirect
                    DBI = New DatabaseClasses.DBInstance(m_CurrentConnectString, m_CurrentConnectionType)
                    DBConn = DBI.Connect
                    ' Connecting counts as connected, just like Open. Any other state, such as
                    ' Closed or Broken, leaves m_IsConnected False.
                    If DBConn.State = ConnectionState.Connecting Or DBConn.State = ConnectionState.Open Then
                        m_IsConnected = True
                    Else
                        If ShowMessages Then bsMessageBox("Unable to connect to database, Connection State = " & DBConn.State.ToString, , , "Error")
                    End If

                Case ConnectionModes.WebServices
                    ' Web service mode keeps no persistent connection, so success only means the
                    ' ping check passed.
                    m_IsConnected = ValidateWebServices(ShowMessages)
            End Select


        Catch ex As Exception
            m_IsConnected = False
            If ShowMessages Then bsMessageBox(ex.Message, , , "Error")
        End Try

        Return m_IsConnected

    End Function

    ''' <summary>
    ''' The ws field is passed ByRef, so a proxy created or rebuilt during validation becomes the
    ''' one the calling method uses next.
    ''' </summary>
    Private Function ValidateWebServices(ByVal ShowMessages As Boolean) As Boolean
        Return ValidateWebServiceConnection(ws, m_WebServiceURL, m_TimeoutSeconds, ShowMessages)
    End Function

    ''' <summary>
    ''' Returns True only when PingSimple returns exactly "[OK]" within three attempts; a Nothing
    ''' reply is treated as an empty string.
    ''' </summary>
    Public Function ValidateWebServiceConnection(ByRef ws As NorteVo.LanreVex.LanreVexWebServices, ByVal WebServiceURL As String, ByVal TimeoutInSeconds As Integer, ByVal ShowErrors As Boolean) As Boolean
        Dim i As Integer

        Dim PingResult As String
        Dim PingOK As Boolean
        Dim GotErrors As Boolean
        Dim PingRetries As Integer = 3
        Dim PingRetryDelay As Integer = 1000

        PingResult = ""
        PingOK = False
        GotErrors = False

        Try
            Try
                If ws Is Nothing Then
                    ws = New NorteVo.LanreVex.LanreVexWebServices
                    ws.Url = WebServiceURL
                    ' Seconds become milliseconds here; for example, 180 becomes 180000.
                    ws.Timeout = TimeoutInSeconds * 1000
                End If
                If ws.Url Is Nothing Then ws.Url = WebServiceURL
                If ws.Url.Trim = "" Then ws.Url = WebServiceURL
                ' An existing proxy below 60000 ms is reset to the configured value. For example,
                ' 30000 with TimeoutInSeconds 180 becomes 180000, while 90000 is left unchanged.
                If ws.Timeout < 60000 Then ws.Timeout = TimeoutInSeconds * 1000

                For i = 1 To PingRetries
                    PingResult = ws.PingSimple
                    If PingResult Is Nothing Then PingResult = ""
                    If PingResult = "[OK]" Then
                        PingOK = True
                        Exit For
                    End If

                    ' After a failed ping the proxy is rebuilt before the one-second wait. This
                    ' also happens after the third failure, so a full failure sleeps about three
                    ' seconds in total.
                    ws.Dispose()
                    ws = New NorteVo.LanreVex.LanreVexWebServices
                    ws.Url = WebServiceURL
                    ws.Timeout = TimeoutInSeconds * 1000
                    System.Threading.Thread.Sleep(PingRetryDelay)
                Next

            Catch ex As Exception
                GotErrors = True
                If ShowErrors Then bsMessageBox(ex.Message, , , "Error")
            End Try
        Finally
            ' Leaves the ByRef proxy configured even when the Try block threw before one was
            ' assigned.
            If ws Is Nothing Then
                ws = New NorteVo.LanreVex.LanreVexWebServices
                ws.Url = WebServiceURL
                ws.Timeout = TimeoutInSeconds * 1000
            End If
        End Try

        If Not PingOK Then
            ' The generic message appears only when no exception message was already shown, so one
            ' failed validation shows at most one box.
            If ShowErrors And GotErrors = False Then
                Call bsMessageBox("Unable to ping the Web Services.  Ping test failed 3 times.", , , "Error")
            End If
        End If


        Return PingOK
    End Function

    ''' <summary>
    ''' Errs is cleared first. In direct mode, a DBI not yet created by Connect raises an exception,
    ''' which the Catch turns into Errs and a Nothing result.
    ''' </summary>
    Public Function RunQuery(ByVal sql As String, ByVal ShowErrors As Boolean, ByRef Errs As String) As DataTable
        Dim dt As DataTable = Nothing
        Dim ds As DataSet = Nothing
        Dim ss As String = ""

        Try
            Errs = ""

            Select Case m_ConnectionMode
                Case ConnectionModes.DatabaseDirect
                    dt = DBI.RunQuery(sql, m_TimeoutSeconds, Errs)
                Case ConnectionModes.WebServices
                    If ValidateWebServices(ShowErrors) Then
                        ' The proxy set during ValidateWebServices is used here.
                        ds = ws.RunQuery(DBConnectionObject.CloneForWebService, sql, m_TimeoutSeconds, NorteVo.Globals.GenCert("RunQuery"))
                        ' A Nothing dataset, or one without tables, returns Nothing with Errs
                        ' empty, the same outcome as an empty result.
                        If ds Is Nothing Then
                        Else
                            If ds.Tables Is Nothing = False Then
                                If ds.Tables.Count > 0 Then
                                    ' The service reports a server-side error as a table named
                                    ' ERRORS whose first cell holds the message. Zero rows or a
                                    ' DBNull cell leave dt Nothing and Errs empty.
                                    If ds.Tables(0).TableName = "ERRORS" Then
                                        'data returned looks like errors, check to see if they are not null
                                        If ds.Tables(0).Rows.Count > 0 Then
                                            ss = ""
                                            If IsDBNull(ds.Tables(0).Rows(0).Item(0)) = False Then
                                                ss = CType(ds.Tables(0).Rows(0).Item(0), String)
                                                If ss Is Nothing = False Then
                                                    dt = Nothing
                                                    Errs = ss
                                                    If ShowErrors Then
                                                        Call bsMessageBox(Errs, , , "Error")
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Else
                                        ' EMPTYDATASET marks a query with no result set; it is
                                        ' returned as Nothing without an error.
                                        If ds.Tables(0).TableName = "EMPTYDATASET" Then
                                            Errs = ""
                                            dt = Nothing
                                        Else
                                            Errs = ""
                                            dt = ds.Tables(0)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        ' With ShowErrors True, validation has already shown its own message and
                        ' Errs stays empty; only the silent path needs the text.
                        If ShowErrors = False Then
                            Errs = "Unable to connect to web services"
                        End If
                    End If
            End Select


        Catch ex As Exception
            Errs = ex.Message
            If ShowErrors Then bsMessageBox(Errs, , , "Error")
            dt = Nothing
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' Returns the count from the underlying call, or 0 after an exception. RunInTransaction is
    ''' forwarded only in web service mode; the direct path does not use it.
    ''' </summary>
    Public Function RunNonQuery(ByVal sql As String, ByVal RunInTransaction As Boolean, ByVal ShowErrors As Boolean, ByRef Errs As String) As Integer
        Dim ss As String = ""
        Dim RetVal As Integer = 0
        Dim ws_result As String = ""

        Try
            Errs = ""

            Select Case m_ConnectionMode
                Case ConnectionModes.DatabaseDirect
                    ' Unlike RunQuery, the direct path passes the DbConnection opened by Connect.
                    RetVal = DBI.RunNonQuery(DBConn, sql, m_TimeoutSeconds, Errs)
                Case ConnectionModes.WebServices
                    If ValidateWebServices(ShowErrors) Then
                        ws_result = ws.RunNonQuery(DBConnectionObject.CloneForWebService, sql, RunInTransaction, m_TimeoutSeconds, RetVal, NorteVo.Globals.GenCert("RunNonQuery"))
                        If ws_result Is Nothing Then ws_result = ""
                        ' The service reports failure as text starting with "[ERROR]". RetVal
                        ' keeps whatever the ByRef argument received during the call.
                        If ws_result.StartsWith("[ERROR]") Then
                            Errs = ws_result
                            If ShowErrors Then
                                Call bsMessageBox(Errs, , , "Error")
                            End If
                        End If
                    Else
                        If ShowErrors = False Then
                            Errs = "Unable to connect to web services"
                        End If
                    End If
            End Select


        Catch ex As Exception
            Errs = ex.Message
            RetVal = 0
            If ShowErrors Then bsMessageBox(Errs, , , "Error")
        End Try

        Return RetVal
    End Function

    ''' <summary>
    ''' Returns the column structure of a custom query under the named type mapping, or Nothing on
    ''' failure. Errs is neither cleared nor set unless an exception occurs with ShowErrors True, so
    ''' silent callers can detect failure only by a Nothing result.
    ''' </summary>
    Public Function GetQuerySchema(ByVal CustomSQL As String, ByVal DBTypeMappingName As String, ByVal ShowErrors As Boolean, ByRef Errs As String) As FileStructureCollection
        Dim d As FileStructureCollection = Nothing
        Dim fsw As Array

        Try
            Select Case m_ConnectionMode
                Case ConnectionModes.DatabaseDirect
                    d = DBI.GetQuerySchema(CustomSQL, DBTypeMappingName)
                Case ConnectionModes.WebServices
                    If ValidateWebServices(ShowErrors) Then
                        fsw = ws.GetQuerySchema(DBConnectionObject.CloneForWebService, CustomSQL, DBTypeMappingName, NorteVo.Globals.GenCert("GetQuerySchema"))
                        d = New FileStructureCollection
                        ' The service returns a plain Array, which LoadFromWebServiceArray turns
                        ' into the collection type the direct path also returns.
                        d.LoadFromWebServiceArray(fsw)
                    End If
            End Select


        Catch ex As Exception
            If ShowErrors Then
                Errs = ex.Message
                bsMessageBox(Errs, , , "Error")
            End If
        End Try

        Return d
    End Function

    ''' <summary>
    ''' Follows the same mode dispatch and error rules as GetQuerySchema, keyed by canonical table
    ''' name instead of a query.
    ''' </summary>
    Public Function GetTableSchema(ByVal CanonicalTableName As String, ByVal ShowErrors As Boolean, ByRef Errs As String) As FileStructureCollection
        Dim d As FileStructureCollection = Nothing
        Dim fsw As Array

        Try

            Select Case m_ConnectionMode
                Case ConnectionModes.DatabaseDirect
                    d = DBI.GetTableSchema(CanonicalTableName)
                Case ConnectionModes.WebServices
                    If ValidateWebServices(ShowErrors) Then
                        fsw = ws.GetTableSchema(DBConnectionObject.CloneForWebService, CanonicalTableName, NorteVo.Globals.GenCert("GetTableSchema"))
                        d = New FileStructureCollection
                        d.LoadFromWebServiceArray(fsw)
                    End If
            End Select

        Catch ex As Exception
            If ShowErrors Then
                Errs = ex.Message
                bsMessageBox(Errs, , , "Error")
            End If
        End Try

        Return d
    End Function

    ''' <summary>
    ''' Wraps statements in a single BEGIN ... END; block. For example, "A;" CrLf "B;" becomes
    ''' "BEGIN A; B; END;". Only CrLf pairs are replaced, so a lone line feed stays, and Nothing is
    ''' returned as Nothing.
    ''' </summary>
    Public Function FormatBatchSQLForOracle(ByVal sql As String) As String
        Dim crlf As String = ControlChars.CrLf
        If sql Is Nothing Then Return sql
        sql = sql.Replace(crlf, " ")
        sql = "BEGIN " & sql & " END;"

        Return sql
    End Function

End Class
