' Client-side SOAP proxy calls that fetch user data sets and statistics, check sign-on and
' certificate strings, read access rights and create users, each sent to a remote web service
' through the SoapHttpClientProtocol base class. Every operation has the same shape: a blocking
' function packs its arguments into an object array, passes it to Invoke under the operation's
' name and casts the first returned element to the declared type. A pair of Async overloads sends
' the same array through InvokeAsync, and a private completion handler turns the framework's
' InvokeCompletedEventArgs into an event specific to that operation. Each operation's completion
' delegate is built on its first async call and then kept in an instance field. Every operation
' takes a certificate string, placed last when there are other arguments, and forwards it
' unchanged.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserSecurityTreeView", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserSecurityTreeView(ByVal cert As String) As System.Data.DataSet
            ' Invoke finds the proxy method whose name matches this string and reads its SOAP
            ' attributes from it, so the string must stay equal to the function's own name. The
            ' array elements must follow the parameter order. The call blocks until the response
            ' arrives, and a SOAP fault from the server surfaces as an exception, not as a return
            ' value.
            Dim results() As Object = Me.Invoke("GetUserSecurityTreeView", New Object() {cert})
            ' Element 0 holds the deserialized return value, and this operation has no ByRef
            ' parameters that would follow it. The CType is checked at run time, so a response of
            ' another type fails here with an InvalidCastException, while a Nothing response comes
            ' back as Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserSecurityTreeViewAsync(ByVal cert As String)
            ' Forwards to the overload below with userState set to Nothing, so the completion
            ' event for this call carries Nothing as its UserState.
            Me.GetUserSecurityTreeViewAsync(cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserSecurityTreeViewAsync(ByVal cert As String, ByVal userState As Object)
            ' The completion delegate is created only when its field is still Nothing, so every
            ' later async call on this instance reuses the same delegate instead of allocating a
            ' new one.
            If (Me.GetUserSecurityTreeViewOperationCompleted Is Nothing) Then
                Me.GetUserSecurityTreeViewOperationCompleted = AddressOf Me.OnGetUserSecurityTreeViewOperationCompleted
            End If
            ' InvokeAsync returns at once. When the response arrives, the framework calls the
            ' stored delegate with an InvokeCompletedEventArgs and carries userState through
            ' unchanged, so a subscriber can match a completion to the call that started it.
            Me.InvokeAsync("GetUserSecurityTreeView", New Object() {cert}, Me.GetUserSecurityTreeViewOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback target for every asynchronous GetUserSecurityTreeView call; its only job is to
        ''' repackage the framework's result into this operation's own event arguments.
        ''' </summary>
        Private Sub OnGetUserSecurityTreeViewOperationCompleted(ByVal arg As Object)
            ' GetUserSecurityTreeViewCompletedEvent is the hidden backing field Visual Basic
            ' creates for the event. When nobody has subscribed it is Nothing, no event arguments
            ' are built, and the response is dropped.
            If (Not (Me.GetUserSecurityTreeViewCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback an InvokeCompletedEventArgs, so the cast from
                ' Object holds for calls started by the method above.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed on rather than thrown, so a handler must check
                ' them before reading the result derived from Results.
                RaiseEvent GetUserSecurityTreeViewCompleted(Me, New GetUserSecurityTreeViewCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserLastLogins", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserLastLogins(ByVal cert As String) As System.Data.DataSet
            ' The operation name must match this function's name for Invoke to find its
            ' SoapDocumentMethod attribute; the single-element array carries only cert.
            Dim results() As Object = Me.Invoke("GetUserLastLogins", New Object() {cert})
            ' A DataSet response is rebuilt from the literal XML body, and the cast only checks
            ' its type.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserLastLoginsAsync(ByVal cert As String)
            ' Convenience overload that leaves userState as Nothing and defers to the full
            ' overload.
            Me.GetUserLastLoginsAsync(cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserLastLoginsAsync(ByVal cert As String, ByVal userState As Object)
            ' The same lazy delegate setup as the other operations; both the field and the handler
            ' are specific to GetUserLastLogins, so completions of different operations never
            ' share a handler.
            If (Me.GetUserLastLoginsOperationCompleted Is Nothing) Then
                Me.GetUserLastLoginsOperationCompleted = AddressOf Me.OnGetUserLastLoginsOperationCompleted
            End If
            ' The operation name, the argument array and the delegate must all refer to
            ' GetUserLastLogins. A mismatch between the name and the array would send the wrong
            ' message shape.
            Me.InvokeAsync("GetUserLastLogins", New Object() {cert}, Me.GetUserLastLoginsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserLastLoginsOperationCompleted(ByVal arg As Object)
            ' The completion is silently discarded when the GetUserLastLoginsCompleted event has
            ' no subscribers.
            If (Not (Me.GetUserLastLoginsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the operation-specific
                ' arguments, and the event is raised with this proxy as sender.
                RaiseEvent GetUserLastLoginsCompleted(Me, New GetUserLastLoginsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserStats", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserStats(ByVal cert As String) As System.Data.DataSet
            ' Synchronous call that blocks the calling thread for the full round trip.
            Dim results() As Object = Me.Invoke("GetUserStats", New Object() {cert})
            ' Returns the DataSet from the first response element, or Nothing when the server sent
            ' none.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserStatsAsync(ByVal cert As String)
            ' Delegates to the two-argument overload with a Nothing user state.
            Me.GetUserStatsAsync(cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserStatsAsync(ByVal cert As String, ByVal userState As Object)
            ' The delegate field is filled once per proxy instance and kept for its lifetime.
            If (Me.GetUserStatsOperationCompleted Is Nothing) Then
                Me.GetUserStatsOperationCompleted = AddressOf Me.OnGetUserStatsOperationCompleted
            End If
            ' Two overlapping GetUserStatsAsync calls each raise their own completion; the
            ' userState given here is how a subscriber tells them apart.
            Me.InvokeAsync("GetUserStats", New Object() {cert}, Me.GetUserStatsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserStatsOperationCompleted(ByVal arg As Object)
            ' The event's backing field is read directly, which is how Visual Basic tests whether
            ' any handler is attached.
            If (Not (Me.GetUserStatsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed call still raises the event; the error travels in the arguments instead
                ' of being thrown on this thread.
                RaiseEvent GetUserStatsCompleted(Me, New GetUserStatsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserWorkbookUsage", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserWorkbookUsage(ByVal cert As String) As System.Data.DataSet
            ' Invoke serializes cert as the only child of the wrapped GetUserWorkbookUsage request
            ' element, since the attribute sets ParameterStyle to Wrapped.
            Dim results() As Object = Me.Invoke("GetUserWorkbookUsage", New Object() {cert})
            ' The cast fails with an exception only when a non-Nothing result of another type is
            ' returned.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserWorkbookUsageAsync(ByVal cert As String)
            ' Forwards with Nothing for userState.
            Me.GetUserWorkbookUsageAsync(cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserWorkbookUsageAsync(ByVal cert As String, ByVal userState As Object)
            ' Lazy creation of the delegate is checked on every call, and only the first call per
            ' instance creates it.
            If (Me.GetUserWorkbookUsageOperationCompleted Is Nothing) Then
                Me.GetUserWorkbookUsageOperationCompleted = AddressOf Me.OnGetUserWorkbookUsageOperationCompleted
            End If
            ' Starts the asynchronous request and returns without waiting; the result arrives only
            ' through the GetUserWorkbookUsageCompleted event.
            Me.InvokeAsync("GetUserWorkbookUsage", New Object() {cert}, Me.GetUserWorkbookUsageOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserWorkbookUsageOperationCompleted(ByVal arg As Object)
            ' Without subscribers the handler does nothing, so a caller that starts the async call
            ' before attaching a handler can miss the result.
            If (Not (Me.GetUserWorkbookUsageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the framework result in GetUserWorkbookUsageCompletedEventArgs for
                ' subscribers.
                RaiseEvent GetUserWorkbookUsageCompleted(Me, New GetUserWorkbookUsageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ValidateUserSignonEx", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidateUserSignonEx(ByVal UserName As String, ByVal Password As String, ByVal cert As String) As SignonReturnObject
            ' Three values go out in the order UserName, Password, cert, which must match the
            ' declared parameter order because the wrapped request is built from these parameters
            ' by position.
            Dim results() As Object = Me.Invoke("ValidateUserSignonEx", New Object() {UserName, Password, cert})
            ' Unlike the other sign-on call, the result is cast to SignonReturnObject, so the
            ' serializer must map the response element to that type.
            Return CType(results(0),SignonReturnObject)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ValidateUserSignonExAsync(ByVal UserName As String, ByVal Password As String, ByVal cert As String)
            ' Passes the three sign-on values through unchanged and adds a Nothing user state.
            Me.ValidateUserSignonExAsync(UserName, Password, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ValidateUserSignonExAsync(ByVal UserName As String, ByVal Password As String, ByVal cert As String, ByVal userState As Object)
            ' The ValidateUserSignonEx delegate is kept separate from the one used by
            ' ValidateUserSignon, so the two operations' completions go to different events.
            If (Me.ValidateUserSignonExOperationCompleted Is Nothing) Then
                Me.ValidateUserSignonExOperationCompleted = AddressOf Me.OnValidateUserSignonExOperationCompleted
            End If
            ' The argument array is built exactly as in the synchronous call, keeping both paths
            ' on the same message shape.
            Me.InvokeAsync("ValidateUserSignonEx", New Object() {UserName, Password, cert}, Me.ValidateUserSignonExOperationCompleted, userState)
        End Sub
        
        Private Sub OnValidateUserSignonExOperationCompleted(ByVal arg As Object)
            ' The completion is skipped entirely when no handler is attached to
            ' ValidateUserSignonExCompleted.
            If (Not (Me.ValidateUserSignonExCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers receive the raw Results array inside the event arguments, together
                ' with any error or cancellation flag.
                RaiseEvent ValidateUserSignonExCompleted(Me, New ValidateUserSignonExCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ValidateUserSignon", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidateUserSignon(ByVal UserName As String, ByVal Password As String, ByVal cert As String) As String
            ' Sends the same three arguments as ValidateUserSignonEx but under a different
            ' operation name, so the server treats it as a separate method.
            Dim results() As Object = Me.Invoke("ValidateUserSignon", New Object() {UserName, Password, cert})
            ' The first element is cast to String; a Nothing response yields Nothing, not an empty
            ' string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ValidateUserSignonAsync(ByVal UserName As String, ByVal Password As String, ByVal cert As String)
            ' Delegates to the four-argument overload with userState Nothing.
            Me.ValidateUserSignonAsync(UserName, Password, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ValidateUserSignonAsync(ByVal UserName As String, ByVal Password As String, ByVal cert As String, ByVal userState As Object)
            ' Builds this operation's completion delegate only on its first use.
            If (Me.ValidateUserSignonOperationCompleted Is Nothing) Then
                Me.ValidateUserSignonOperationCompleted = AddressOf Me.OnValidateUserSignonOperationCompleted
            End If
            ' The call returns immediately; sign-on results come back only through
            ' ValidateUserSignonCompleted.
            Me.InvokeAsync("ValidateUserSignon", New Object() {UserName, Password, cert}, Me.ValidateUserSignonOperationCompleted, userState)
        End Sub
        
        Private Sub OnValidateUserSignonOperationCompleted(ByVal arg As Object)
            ' Tests the event's backing field so that arguments are built only for a subscribed
            ' event.
            If (Not (Me.ValidateUserSignonCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises ValidateUserSignonCompleted with this proxy as sender.
                RaiseEvent ValidateUserSignonCompleted(Me, New ValidateUserSignonCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ValidateServerCertificate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidateServerCertificate(ByVal Certificate As String) As Boolean
            ' The only argument is the certificate string itself; no separate cert parameter is
            ' sent.
            Dim results() As Object = Me.Invoke("ValidateServerCertificate", New Object() {Certificate})
            ' The result is converted to Boolean. If results(0) were Nothing, Visual Basic's CType
            ' would yield False, so an empty response is indistinguishable from a negative answer.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ValidateServerCertificateAsync(ByVal Certificate As String)
            ' Forwards Certificate with a Nothing user state.
            Me.ValidateServerCertificateAsync(Certificate, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ValidateServerCertificateAsync(ByVal Certificate As String, ByVal userState As Object)
            ' The delegate is created on the first asynchronous certificate check and reused
            ' afterwards.
            If (Me.ValidateServerCertificateOperationCompleted Is Nothing) Then
                Me.ValidateServerCertificateOperationCompleted = AddressOf Me.OnValidateServerCertificateOperationCompleted
            End If
            ' Sends the same single-element array as the synchronous version.
            Me.InvokeAsync("ValidateServerCertificate", New Object() {Certificate}, Me.ValidateServerCertificateOperationCompleted, userState)
        End Sub
        
        Private Sub OnValidateServerCertificateOperationCompleted(ByVal arg As Object)
            ' Drops the result when no handler is attached to ValidateServerCertificateCompleted.
            If (Not (Me.ValidateServerCertificateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies the completion data into ValidateServerCertificateCompletedEventArgs and
                ' raises the event.
                RaiseEvent ValidateServerCertificateCompleted(Me, New ValidateServerCertificateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserNameFromCertificate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserNameFromCertificate(ByVal Certificate As String) As String
            ' The single certificate string is sent under the operation name
            ' GetUserNameFromCertificate.
            Dim results() As Object = Me.Invoke("GetUserNameFromCertificate", New Object() {Certificate})
            ' The returned String is Nothing when the response element held no value.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserNameFromCertificateAsync(ByVal Certificate As String)
            ' Forwards with Nothing as the user state.
            Me.GetUserNameFromCertificateAsync(Certificate, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserNameFromCertificateAsync(ByVal Certificate As String, ByVal userState As Object)
            ' Lazily assigns this operation's completion delegate.
            If (Me.GetUserNameFromCertificateOperationCompleted Is Nothing) Then
                Me.GetUserNameFromCertificateOperationCompleted = AddressOf Me.OnGetUserNameFromCertificateOperationCompleted
            End If
            ' Starts the request without blocking the caller.
            Me.InvokeAsync("GetUserNameFromCertificate", New Object() {Certificate}, Me.GetUserNameFromCertificateOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserNameFromCertificateOperationCompleted(ByVal arg As Object)
            ' Skips event creation when nobody listens for GetUserNameFromCertificateCompleted.
            If (Not (Me.GetUserNameFromCertificateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors and cancellation reach subscribers through these arguments, not as
                ' exceptions.
                RaiseEvent GetUserNameFromCertificateCompleted(Me, New GetUserNameFromCertificateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsUserASysAdmin", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsUserASysAdmin(ByVal UserName As String, ByVal cert As String) As Boolean
            ' UserName is sent first and cert second, following the parameter order.
            Dim results() As Object = Me.Invoke("IsUserASysAdmin", New Object() {UserName, cert})
            ' As with the certificate check, a Nothing result would convert to False.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub IsUserASysAdminAsync(ByVal UserName As String, ByVal cert As String)
            ' Adds a Nothing user state and defers to the three-argument overload.
            Me.IsUserASysAdminAsync(UserName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub IsUserASysAdminAsync(ByVal UserName As String, ByVal cert As String, ByVal userState As Object)
            ' Creates the IsUserASysAdmin completion delegate once per proxy.
            If (Me.IsUserASysAdminOperationCompleted Is Nothing) Then
                Me.IsUserASysAdminOperationCompleted = AddressOf Me.OnIsUserASysAdminOperationCompleted
            End If
            ' The answer arrives only through IsUserASysAdminCompleted.
            Me.InvokeAsync("IsUserASysAdmin", New Object() {UserName, cert}, Me.IsUserASysAdminOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsUserASysAdminOperationCompleted(ByVal arg As Object)
            ' The event is raised only when it has subscribers.
            If (Not (Me.IsUserASysAdminCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the completion data on to IsUserASysAdminCompleted handlers.
                RaiseEvent IsUserASysAdminCompleted(Me, New IsUserASysAdminCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserAccessRightsToObject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserAccessRightsToObject(ByVal ObjectId As Integer, ByVal UserId As Integer, ByVal ObjectType As String, ByVal cert As String) As String
            ' The two Integer arguments are boxed into the object array with the strings. For
            ' ObjectId 5 and UserId 12 the array is {5, 12, ObjectType, cert}, serialized in that
            ' order.
            Dim results() As Object = Me.Invoke("GetUserAccessRightsToObject", New Object() {ObjectId, UserId, ObjectType, cert})
            ' The access rights come back as a String, not as a structured type.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserAccessRightsToObjectAsync(ByVal ObjectId As Integer, ByVal UserId As Integer, ByVal ObjectType As String, ByVal cert As String)
            ' Forwards all four values and a Nothing user state.
            Me.GetUserAccessRightsToObjectAsync(ObjectId, UserId, ObjectType, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserAccessRightsToObjectAsync(ByVal ObjectId As Integer, ByVal UserId As Integer, ByVal ObjectType As String, ByVal cert As String, ByVal userState As Object)
            ' The completion delegate is assigned on the first asynchronous request.
            If (Me.GetUserAccessRightsToObjectOperationCompleted Is Nothing) Then
                Me.GetUserAccessRightsToObjectOperationCompleted = AddressOf Me.OnGetUserAccessRightsToObjectOperationCompleted
            End If
            ' Boxes the two integers exactly as the synchronous call does.
            Me.InvokeAsync("GetUserAccessRightsToObject", New Object() {ObjectId, UserId, ObjectType, cert}, Me.GetUserAccessRightsToObjectOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserAccessRightsToObjectOperationCompleted(ByVal arg As Object)
            ' No handler means the result is discarded.
            If (Not (Me.GetUserAccessRightsToObjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetUserAccessRightsToObjectCompleted with the copied completion data.
                RaiseEvent GetUserAccessRightsToObjectCompleted(Me, New GetUserAccessRightsToObjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUsers(ByVal cert As String) As System.Data.DataSet
            ' Sends only cert; the response is expected to hold a DataSet.
            Dim results() As Object = Me.Invoke("GetUsers", New Object() {cert})
            ' The DataSet is returned as deserialized, with no tables checked here.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUsersAsync(ByVal cert As String)
            ' Forwards with userState Nothing.
            Me.GetUsersAsync(cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUsersAsync(ByVal cert As String, ByVal userState As Object)
            ' Creates the GetUsers delegate on first use.
            If (Me.GetUsersOperationCompleted Is Nothing) Then
                Me.GetUsersOperationCompleted = AddressOf Me.OnGetUsersOperationCompleted
            End If
            ' Returns immediately; the DataSet arrives through GetUsersCompleted.
            Me.InvokeAsync("GetUsers", New Object() {cert}, Me.GetUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUsersOperationCompleted(ByVal arg As Object)
            ' Raises the event only when a handler is attached.
            If (Not (Me.GetUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the result for GetUsersCompleted subscribers.
                RaiseEvent GetUsersCompleted(Me, New GetUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserByName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserByName(ByVal UserName As String, ByVal cert As String) As System.Data.DataSet
            ' UserName and cert are sent in that order.
            Dim results() As Object = Me.Invoke("GetUserByName", New Object() {UserName, cert})
            ' Casts the first element to DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserByNameAsync(ByVal UserName As String, ByVal cert As String)
            ' Defers to the overload that takes a user state.
            Me.GetUserByNameAsync(UserName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserByNameAsync(ByVal UserName As String, ByVal cert As String, ByVal userState As Object)
            ' Assigns the delegate once per instance.
            If (Me.GetUserByNameOperationCompleted Is Nothing) Then
                Me.GetUserByNameOperationCompleted = AddressOf Me.OnGetUserByNameOperationCompleted
            End If
            ' Non-blocking version of GetUserByName.
            Me.InvokeAsync("GetUserByName", New Object() {UserName, cert}, Me.GetUserByNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserByNameOperationCompleted(ByVal arg As Object)
            ' Skips the event when no handler is attached.
            If (Not (Me.GetUserByNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetUserByNameCompleted with the completion data.
                RaiseEvent GetUserByNameCompleted(Me, New GetUserByNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserCredential", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserCredential(ByVal UserName As String, ByVal cert As String) As String
            ' Sends UserName then cert and expects a String back.
            Dim results() As Object = Me.Invoke("GetUserCredential", New Object() {UserName, cert})
            ' Returns Nothing when the response element is empty.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserCredentialAsync(ByVal UserName As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.GetUserCredentialAsync(UserName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserCredentialAsync(ByVal UserName As String, ByVal cert As String, ByVal userState As Object)
            ' Creates the GetUserCredential delegate on its first asynchronous use.
            If (Me.GetUserCredentialOperationCompleted Is Nothing) Then
                Me.GetUserCredentialOperationCompleted = AddressOf Me.OnGetUserCredentialOperationCompleted
            End If
            ' Starts the request and returns at once.
            Me.InvokeAsync("GetUserCredential", New Object() {UserName, cert}, Me.GetUserCredentialOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserCredentialOperationCompleted(ByVal arg As Object)
            ' Discards the completion when nobody listens.
            If (Not (Me.GetUserCredentialCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetUserCredentialCompleted with the copied result, error and state.
                RaiseEvent GetUserCredentialCompleted(Me, New GetUserCredentialCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserById", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserById(ByVal UserId As Integer, ByVal cert As String) As System.Data.DataSet
            ' The Integer UserId is boxed into the array ahead of cert.
            Dim results() As Object = Me.Invoke("GetUserById", New Object() {UserId, cert})
            ' Casts the first element to DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserByIdAsync(ByVal UserId As Integer, ByVal cert As String)
            ' Defers to the overload with a user state.
            Me.GetUserByIdAsync(UserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserByIdAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created only on the first asynchronous call.
            If (Me.GetUserByIdOperationCompleted Is Nothing) Then
                Me.GetUserByIdOperationCompleted = AddressOf Me.OnGetUserByIdOperationCompleted
            End If
            ' Sends the same boxed arguments asynchronously.
            Me.InvokeAsync("GetUserById", New Object() {UserId, cert}, Me.GetUserByIdOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserByIdOperationCompleted(ByVal arg As Object)
            ' The event is raised only when it has subscribers.
            If (Not (Me.GetUserByIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises GetUserByIdCompleted with this proxy as sender.
                RaiseEvent GetUserByIdCompleted(Me, New GetUserByIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateUser(ByVal UserName As String, ByVal FirstName As String, ByVal LastName As String, ByVal Description As String, ByVal Password As String, ByVal Email As String, ByVal UserType As String, ByVal AllowScheduling As String, ByVal AllowControlCenter As String, ByVal AllowVMI As String, ByVal IsDisabled As String, ByVal cert As String) As String
            ' Twelve values, all passed as String, go out in the declared order, from UserName
            ' through IsDisabled and then cert. Reordering either the parameters or this array
            ' breaks the mapping to the server's request elements.
            Dim results() As Object = Me.Invoke("CreateUser", New Object() {UserName, FirstName, LastName, Description, Password, Email, UserType, AllowScheduling, AllowControlCenter, AllowVMI, IsDisabled, cert})
            ' The result of creating the user comes back as a String.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CreateUserAsync(ByVal UserName As String, ByVal FirstName As String, ByVal LastName As String, ByVal Description As String, ByVal Password As String, ByVal Email As String, ByVal UserType As String, ByVal AllowScheduling As String, ByVal AllowControlCenter As String, ByVal AllowVMI As String, ByVal IsDisabled As String, ByVal cert As String)
            ' Forwards all twelve values in the same order and adds Nothing as the user state.
            Me.CreateUserAsync(UserName, FirstName, LastName, Description, Password, Email, UserType, AllowScheduling, AllowControlCenter, AllowVMI, IsDisabled, cert, Nothing)
        End Sub
        
    End Class
    
End Namespace
