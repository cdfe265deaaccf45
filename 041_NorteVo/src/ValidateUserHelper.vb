' Signs a user on against a remote web service and caches the resulting session details for later
' reads. ValidateBlueSkyUser stores the supplied credentials and URL, pings the service to learn
' the separator, compression flag and home setting, then validates the sign-on, parsing each reply
' with the Parsers classes. On success it keeps the user id, analytics URL and server certificate,
' then makes best-effort queries for admin status and accessible worlds. The read-only properties
' expose these fields, so most of them hold meaningful values only after ValidateBlueSkyUser has
' been called.
Imports NorteVo.Parsers

Public Class ValidateUserHelper
    Private m_WebServiceURL As String = ""
    Private m_UserName As String = ""
    Private m_Password As String = ""
    ''' <summary>
    ''' Stays -1 until a successful sign-on sets it.
    ''' </summary>
    Private m_UserId As Integer = -1
    ''' <summary>
    ''' Nothing until a sign-on succeeds. After that, keys and values are the same upper-cased world
    ''' names, so callers must upper-case a name before looking it up.
    ''' </summary>
    Private m_WorldsUserCanAccess As Hashtable = Nothing
    Private m_IsUserASysAdmin As Boolean = False
    Private m_Errors As String = ""
    ''' <summary>
    ''' Separator reported by Ping and handed to the sign-on parser so it can split that reply.
    ''' </summary>
    Private m_AppSeparator As String = ""
    Private m_BlueSkyHome As String = ""
    Private m_UseCompression As Boolean = False
    Private m_BlueSkyAnalyticsURL As String = ""
    Private m_ServerCertificate As String = ""


    Public ReadOnly Property Errors() As String
        Get
            Return m_Errors
        End Get
    End Property
    Public ReadOnly Property WebServiceURL() As String
        Get
            Return m_WebServiceURL
        End Get
    End Property
    Public ReadOnly Property UserName() As String
        Get
            Return m_UserName
        End Get
    End Property
    Public ReadOnly Property Password() As String
        Get
            Return m_Password
        End Get
    End Property

    Public ReadOnly Property UserId() As Integer
        Get
            Return m_UserId
        End Get
    End Property

    Public ReadOnly Property WorldsUserCanAccess() As Hashtable
        Get
            Return m_WorldsUserCanAccess
        End Get
    End Property

    Public ReadOnly Property IsUserASysAdmin() As Boolean
        Get
            Return m_IsUserASysAdmin
        End Get
    End Property
    Public ReadOnly Property AppSeparator() As String
        Get
            Return m_AppSeparator
        End Get
    End Property
    Public ReadOnly Property BlueSkyHome() As String
        Get
            Return m_BlueSkyHome
        End Get
    End Property

    Public ReadOnly Property UseCompression() As String
        Get
            Return m_UseCompression
        End Get
    End Property

    Public ReadOnly Property BlueSkyAnalyticsURL() As String
        Get
            Return m_BlueSkyAnalyticsURL
        End Get
    End Property

    Public ReadOnly Property ServerCertificate() As String
        Get
            Return m_ServerCertificate
        End Get
    End Property

    ''' <summary>
    ''' Returns True on success. On any failure sErrs receives the message. On success sErrs is not
    ''' assigned, so it keeps whatever the caller passed in. Either way its final value is copied
    ''' into Errors. Fields set before a failure keep their new values.
    ''' </summary>
    Public Function ValidateBlueSkyUser(ByVal sWebServiceURL As String, ByVal sUserName As String, ByVal sPassword As String, ByRef sErrs As String) As Boolean

        Dim lRetStr As String = ""
        Dim lCode As String = ""
        Dim lRetVal As Boolean = True
        Dim lCount As Integer = 0
        Dim lBlueSkyWS As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Dim lObj As Object()
        Dim lPing As Parsers.Ping
        Dim lValidateUserSignon As Parsers.ValidateUserSignon
        Dim lWorldName As String = ""

        Try
            ' Stored first because the sign-on call below reads the UserName and Password
            ' properties rather than the parameters.
            m_UserName = sUserName
            m_Password = sPassword
            m_WebServiceURL = sWebServiceURL

            lBlueSkyWS = New NorteVo.LanreVex.LanreVexWebServices
            lBlueSkyWS.Url = sWebServiceURL
            lBlueSkyWS.Timeout = GetWebServiceTimeoutMilliSeconds()

            'TEST COMMUNICATION WITH DATABASE
            lRetStr = lBlueSkyWS.Ping(GenCert("Ping"))

            'TEST COMMUNICATION WITH DATABASE
            lCode = lBlueSkyWS.ValidateBasicSettings(GenCert("ValidateBasicSettings"))
            If lRetVal = True Then
                ' The Ping reply must parse as OK before sign-on is attempted, since its separator
                ' is needed to parse the sign-on reply.
                lPing = New Parsers.Ping(lRetStr)
                If lPing.ReturnType = ReturnTypes.OK Then
                    m_AppSeparator = lPing.AppSeparator
                    m_UseCompression = lPing.UseCompression
                    m_BlueSkyHome = lPing.BlueSkyHome

                    lRetStr = lBlueSkyWS.ValidateUserSignon(UserName, Password, GenCert("ValidateUserSignon"))
                    ' lRetStr is reused here and now holds the sign-on reply instead of the Ping
                    ' reply.
                    lValidateUserSignon = New Parsers.ValidateUserSignon(lRetStr, m_AppSeparator)
                    ' There are three outcomes. A service error passes its own message through. A
                    ' reply whose Value is False is reported as bad credentials. Anything else
                    ' counts as success.
                    If lValidateUserSignon.ReturnType = ReturnTypes.ERROR Then
                        sErrs = lValidateUserSignon.ErrorMessage
                        lRetVal = False
                    ElseIf lValidateUserSignon.Value = False Then
                        sErrs = "Invalid user name / password combination"
                        lRetVal = False
                    Else
                        m_UserId = lValidateUserSignon.UserId

                        'Now getting the Analytics URL from the Blue Sky DB
                        m_BlueSkyAnalyticsURL = lValidateUserSignon.BlueSkyAnalyticsURL
                        m_ServerCertificate = lValidateUserSignon.ServerCertificate


                        '------------------------------------------------
                        'Check to see if the user is a system admin
                        '-----------------------------------------------
                        Try
                            ' If this call throws, the exception is swallowed. m_IsUserASysAdmin
                            ' then keeps its previous value, which is False on a fresh instance,
                            ' and the sign-on still succeeds.
                            m_IsUserASysAdmin = lBlueSkyWS.IsUserASysAdmin(UserName, GenCert("IsUserASysAdmin"))
                        Catch Ex As Exception
                            'Added code for old BlueSky installs
                            'If the above call fails, that means we are working with an old BlueSky DB
                            'since the IsUserASysAdmin was introduced at the same time as the GetWorldLocationsUserHasAccessTo
                        End Try

                        '-------------------------------------------------------------------------
                        'Also get the worlds the user has access to
                        'The worlds will be used to limit the Browse Worlds drop down
                        '-------------------------------------------------------------------------
                        Try
                            m_WorldsUserCanAccess = Nothing
                            ' The table is replaced with a fresh empty one on each successful
                            ' sign-on, so worlds from an earlier sign-on never carry over. If the
                            ' service call then throws, the table stays empty rather than Nothing.
                            m_WorldsUserCanAccess = New Hashtable
                            lObj = lBlueSkyWS.GetWorldLocationsUserHasAccessTo(UserId, GenCert("GetWorldLocationsUserHasAccessTo"))
                            If lObj Is Nothing = False Then
                                ' When the array is empty, GetUpperBound(0) is -1, so the loop
                                ' body never runs.
                                For lCount = 0 To lObj.GetUpperBound(0)
                                    Try
                                        ' Each entry has its own Try, so a bad entry or a
                                        ' duplicate key skips only that item. For example, "north"
                                        ' and "North" both become "NORTH". The second Add throws,
                                        ' the error is ignored, and one entry remains.
                                        lWorldName = CType(lObj(lCount), String)
                                        If lWorldName Is Nothing Then lWorldName = ""
                                        If lWorldName.Trim() <> "" Then
                                            m_WorldsUserCanAccess.Add(lWorldName.ToUpper, lWorldName.ToUpper)
                                        End If
                                    Catch Ex As Exception
                                    End Try
                                Next
                            End If
                        Catch Ex As Exception
                            'Added code for old BlueSky installs
                            'If the above call fails, that means we are working with an old BlueSky DB
                            'since the GetWorldLocationsUserHasAccessTo was introduced at the same time as the IsUserASysAdmin
                        End Try
                    End If
                Else
                    ' The Ping parser's error message is returned, and sign-on is never attempted.
                    sErrs = lPing.ErrorMessage
                    lRetVal = False
                End If
            End If
        Catch Ex As Exception
            ' Any exception not caught by the inner blocks becomes the error text, such as a
            ' failure from the Ping or sign-on calls.
            sErrs = Ex.Message
            lRetVal = False
        Finally
            If lBlueSkyWS Is Nothing = False Then
                ' The Finally block disposes the proxy on every path, including failures.
                lBlueSkyWS.Dispose()
                lBlueSkyWS = Nothing
            End If
        End Try

        'Load error string in case calling app needs to see it
        m_Errors = sErrs

        Return lRetVal

    End Function

End Class
