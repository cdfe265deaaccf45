' Wraps a set of remote SOAP operations about world access and stored queries as typed client
' methods on the partial web service proxy class. Each operation comes in three forms: a blocking
' method that calls the base class Invoke and casts the first result, an async overload without
' user state that forwards Nothing, and an async overload that starts InvokeAsync with a
' completion delegate. When an async call finishes, the base class calls the matching private
' On…OperationCompleted handler, which wraps the raw results in a per-operation event-args type
' and raises the public Completed event. Callers of the async forms must attach a handler to that
' event before starting the call to receive anything.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWorldsUserHasAccessTo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWorldsUserHasAccessTo(ByVal UserId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Invoke blocks until the SOAP response arrives and maps this object array onto the
            ' parameters of the method named here by position, so the array order must stay UserId
            ' then cert to match the declared signature. A SOAP fault from the server comes back
            ' as an exception thrown from this line.
            Dim results() As Object = Me.Invoke("GetWorldsUserHasAccessTo", New Object() {UserId, cert})
            ' Element zero of the results array holds the operation's return value; the response
            ' is deserialized into a DataSet before the cast, so a missing return value gives
            ' Nothing rather than an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWorldsUserHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String)
            ' Forwards to the three-argument overload with Nothing as user state, so a caller
            ' using this form cannot tell apart two pending calls of this operation in its
            ' Completed handler.
            Me.GetWorldsUserHasAccessToAsync(UserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWorldsUserHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The completion delegate is created on the first async call only and reused for later
            ' calls, so every pending call of this operation reports back through the same
            ' handler.
            If (Me.GetWorldsUserHasAccessToOperationCompleted Is Nothing) Then
                Me.GetWorldsUserHasAccessToOperationCompleted = AddressOf Me.OnGetWorldsUserHasAccessToOperationCompleted
            End If
            ' InvokeAsync returns at once; the result, any error and the cancelled flag arrive
            ' later through the delegate, and userState travels with them so the handler can match
            ' a result to the call that started it.
            Me.InvokeAsync("GetWorldsUserHasAccessTo", New Object() {UserId, cert}, Me.GetWorldsUserHasAccessToOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetWorldsUserHasAccessToOperationCompleted(ByVal arg As Object)
            ' The check reads the compiler-made backing field of the event; when nothing is
            ' subscribed, the handler does nothing, so the result and any server error of that
            ' call are dropped without notice.
            If (Not (Me.GetWorldsUserHasAccessToCompletedEvent) Is Nothing) Then
                ' The base class always passes an InvokeCompletedEventArgs as the callback
                ' argument, which is why the cast from Object is done without a type check.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is handed over, not just element zero, so the event-args
                ' type decides how the return value is read; a failed call reports its exception
                ' through Error instead of throwing here.
                RaiseEvent GetWorldsUserHasAccessToCompleted(Me, New GetWorldsUserHasAccessToCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWorldIDsUserHasAccessTo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWorldIDsUserHasAccessTo(ByVal UserId As Integer, ByVal cert As String) As Object()
            ' Same two arguments as GetWorldsUserHasAccessTo, but this operation's result is
            ' deserialized as a plain object array rather than a DataSet.
            Dim results() As Object = Me.Invoke("GetWorldIDsUserHasAccessTo", New Object() {UserId, cert})
            ' The array's element type is not fixed by this method, so callers must cast each
            ' element themselves; a reply with no items may give Nothing instead of a zero-length
            ' array.
            Return CType(results(0),Object())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWorldIDsUserHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String)
            ' Passes Nothing for user state; use the four-argument form when several calls may be
            ' pending at once.
            Me.GetWorldIDsUserHasAccessToAsync(UserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWorldIDsUserHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazy creation keeps one delegate instance per proxy object for this operation.
            If (Me.GetWorldIDsUserHasAccessToOperationCompleted Is Nothing) Then
                Me.GetWorldIDsUserHasAccessToOperationCompleted = AddressOf Me.OnGetWorldIDsUserHasAccessToOperationCompleted
            End If
            Me.InvokeAsync("GetWorldIDsUserHasAccessTo", New Object() {UserId, cert}, Me.GetWorldIDsUserHasAccessToOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetWorldIDsUserHasAccessToOperationCompleted(ByVal arg As Object)
            ' Without a subscribed GetWorldIDsUserHasAccessToCompleted handler, the completion is
            ' ignored.
            If (Not (Me.GetWorldIDsUserHasAccessToCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied from the base-class arguments
                ' unchanged into the operation-specific event args.
                RaiseEvent GetWorldIDsUserHasAccessToCompleted(Me, New GetWorldIDsUserHasAccessToCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWorldIDsDesignerHasAccessTo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWorldIDsDesignerHasAccessTo(ByVal UserId As Integer, ByVal cert As String) As Object()
            ' Takes the same UserId and cert pair as the user lookups, but names a different
            ' remote operation; the name string here and in the async form below must match for
            ' the two paths to reach the same server method.
            Dim results() As Object = Me.Invoke("GetWorldIDsDesignerHasAccessTo", New Object() {UserId, cert})
            ' Like the other ID lookups, the reply is an untyped object array whose elements the
            ' caller has to convert.
            Return CType(results(0),Object())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWorldIDsDesignerHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String)
            ' Delegates to the overload with user state set to Nothing.
            Me.GetWorldIDsDesignerHasAccessToAsync(UserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWorldIDsDesignerHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The delegate field is shared by every async call of this operation on this proxy
            ' instance.
            If (Me.GetWorldIDsDesignerHasAccessToOperationCompleted Is Nothing) Then
                Me.GetWorldIDsDesignerHasAccessToOperationCompleted = AddressOf Me.OnGetWorldIDsDesignerHasAccessToOperationCompleted
            End If
            ' The operation name and argument array must stay in step with the synchronous
            ' GetWorldIDsDesignerHasAccessTo call above, since both reach the same remote method.
            Me.InvokeAsync("GetWorldIDsDesignerHasAccessTo", New Object() {UserId, cert}, Me.GetWorldIDsDesignerHasAccessToOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetWorldIDsDesignerHasAccessToOperationCompleted(ByVal arg As Object)
            ' Completion is silently dropped when no handler is attached to
            ' GetWorldIDsDesignerHasAccessToCompleted.
            If (Not (Me.GetWorldIDsDesignerHasAccessToCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetWorldIDsDesignerHasAccessToCompleted(Me, New GetWorldIDsDesignerHasAccessToCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWorldLocationsDesignerHasAccessTo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWorldLocationsDesignerHasAccessTo(ByVal UserId As Integer, ByVal cert As String) As Object()
            ' Sends UserId and cert in declared order; the reply's first element is read as an
            ' object array.
            Dim results() As Object = Me.Invoke("GetWorldLocationsDesignerHasAccessTo", New Object() {UserId, cert})
            ' No conversion of the elements happens here; their runtime types come from what the
            ' deserializer produced.
            Return CType(results(0),Object())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWorldLocationsDesignerHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String)
            ' Forwards with no user state.
            Me.GetWorldLocationsDesignerHasAccessToAsync(UserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWorldLocationsDesignerHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Created once on demand, then reused for later calls.
            If (Me.GetWorldLocationsDesignerHasAccessToOperationCompleted Is Nothing) Then
                Me.GetWorldLocationsDesignerHasAccessToOperationCompleted = AddressOf Me.OnGetWorldLocationsDesignerHasAccessToOperationCompleted
            End If
            Me.InvokeAsync("GetWorldLocationsDesignerHasAccessTo", New Object() {UserId, cert}, Me.GetWorldLocationsDesignerHasAccessToOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs on completion of each GetWorldLocationsDesignerHasAccessTo async call, whether it
        ''' succeeded, failed or was cancelled.
        ''' </summary>
        Private Sub OnGetWorldLocationsDesignerHasAccessToOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWorldLocationsDesignerHasAccessToCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors arrive in the event args' Error property, so a handler should check it
                ' before reading the result.
                RaiseEvent GetWorldLocationsDesignerHasAccessToCompleted(Me, New GetWorldLocationsDesignerHasAccessToCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWorldLocationsUserHasAccessTo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWorldLocationsUserHasAccessTo(ByVal UserId As Integer, ByVal cert As String) As Object()
            ' Sends UserId and cert in declared order, the same pair as the designer locations
            ' call.
            Dim results() As Object = Me.Invoke("GetWorldLocationsUserHasAccessTo", New Object() {UserId, cert})
            ' Returns the raw object array; an empty or missing reply is passed on to the caller
            ' as it came back.
            Return CType(results(0),Object())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWorldLocationsUserHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String)
            ' Forwards with Nothing for user state.
            Me.GetWorldLocationsUserHasAccessToAsync(UserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWorldLocationsUserHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazy delegate setup, as for the other operations in this class.
            If (Me.GetWorldLocationsUserHasAccessToOperationCompleted Is Nothing) Then
                Me.GetWorldLocationsUserHasAccessToOperationCompleted = AddressOf Me.OnGetWorldLocationsUserHasAccessToOperationCompleted
            End If
            Me.InvokeAsync("GetWorldLocationsUserHasAccessTo", New Object() {UserId, cert}, Me.GetWorldLocationsUserHasAccessToOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetWorldLocationsUserHasAccessToOperationCompleted(ByVal arg As Object)
            ' No subscribers means the result of this call is discarded.
            If (Not (Me.GetWorldLocationsUserHasAccessToCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetWorldLocationsUserHasAccessToCompleted(Me, New GetWorldLocationsUserHasAccessToCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddQueryToRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddQueryToRole(ByVal QueryId As Integer, ByVal RoleId As Integer, ByVal cert As String) As String
            ' Argument order is QueryId, RoleId, cert; swapping the two integers would still
            ' compile and send, but the server would read them under the wrong parameter names.
            Dim results() As Object = Me.Invoke("AddQueryToRole", New Object() {QueryId, RoleId, cert})
            ' The operation reports back as text rather than a status code, so callers must
            ' interpret the returned string themselves.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AddQueryToRoleAsync(ByVal QueryId As Integer, ByVal RoleId As Integer, ByVal cert As String)
            ' Passes Nothing as user state to the four-argument overload.
            Me.AddQueryToRoleAsync(QueryId, RoleId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddQueryToRoleAsync(ByVal QueryId As Integer, ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The same delegate serves every pending AddQueryToRole call made through this proxy.
            If (Me.AddQueryToRoleOperationCompleted Is Nothing) Then
                Me.AddQueryToRoleOperationCompleted = AddressOf Me.OnAddQueryToRoleOperationCompleted
            End If
            ' The argument array here must keep the same QueryId, RoleId, cert order as the
            ' synchronous call.
            Me.InvokeAsync("AddQueryToRole", New Object() {QueryId, RoleId, cert}, Me.AddQueryToRoleOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddQueryToRoleOperationCompleted(ByVal arg As Object)
            ' When no handler is attached to AddQueryToRoleCompleted, the outcome of the call is
            ' never seen.
            If (Not (Me.AddQueryToRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddQueryToRoleCompleted(Me, New AddQueryToRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveQueryFromRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveQueryFromRole(ByVal QueryId As Integer, ByVal RoleId As Integer, ByVal cert As String) As String
            ' Mirrors AddQueryToRole with the same three arguments in the same order, QueryId then
            ' RoleId then cert.
            Dim results() As Object = Me.Invoke("RemoveQueryFromRole", New Object() {QueryId, RoleId, cert})
            ' Like AddQueryToRole, the outcome comes back as a string for the caller to read.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RemoveQueryFromRoleAsync(ByVal QueryId As Integer, ByVal RoleId As Integer, ByVal cert As String)
            ' Forwards with no user state.
            Me.RemoveQueryFromRoleAsync(QueryId, RoleId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RemoveQueryFromRoleAsync(ByVal QueryId As Integer, ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Created on first use and kept for later calls.
            If (Me.RemoveQueryFromRoleOperationCompleted Is Nothing) Then
                Me.RemoveQueryFromRoleOperationCompleted = AddressOf Me.OnRemoveQueryFromRoleOperationCompleted
            End If
            Me.InvokeAsync("RemoveQueryFromRole", New Object() {QueryId, RoleId, cert}, Me.RemoveQueryFromRoleOperationCompleted, userState)
        End Sub
        
        Private Sub OnRemoveQueryFromRoleOperationCompleted(ByVal arg As Object)
            ' Completion is ignored unless RemoveQueryFromRoleCompleted has a handler.
            If (Not (Me.RemoveQueryFromRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveQueryFromRoleCompleted(Me, New RemoveQueryFromRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQueryPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQueryPath(ByVal QueryId As Integer, ByVal cert As String) As String
            ' Looks a query up by its integer id and returns its path as text; GetQueryIdFromPath
            ' below goes the other way.
            Dim results() As Object = Me.Invoke("GetQueryPath", New Object() {QueryId, cert})
            ' A missing return element in the reply yields Nothing rather than an empty string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetQueryPathAsync(ByVal QueryId As Integer, ByVal cert As String)
            ' Forwards with Nothing as user state.
            Me.GetQueryPathAsync(QueryId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetQueryPathAsync(ByVal QueryId As Integer, ByVal cert As String, ByVal userState As Object)
            ' One delegate instance is reused across GetQueryPath async calls on this proxy.
            If (Me.GetQueryPathOperationCompleted Is Nothing) Then
                Me.GetQueryPathOperationCompleted = AddressOf Me.OnGetQueryPathOperationCompleted
            End If
            Me.InvokeAsync("GetQueryPath", New Object() {QueryId, cert}, Me.GetQueryPathOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetQueryPathOperationCompleted(ByVal arg As Object)
            ' No handler attached means the path result is dropped.
            If (Not (Me.GetQueryPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetQueryPathCompleted(Me, New GetQueryPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQueryIdFromPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQueryIdFromPath(ByVal QueryPath As String, ByVal cert As String) As String
            ' Takes the path as a string and, although it returns an id, the result is declared as
            ' String, so callers needing a number must parse it and handle text that does not
            ' parse.
            Dim results() As Object = Me.Invoke("GetQueryIdFromPath", New Object() {QueryPath, cert})
            ' The string is returned exactly as the server sent it, with no trimming or
            ' conversion.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetQueryIdFromPathAsync(ByVal QueryPath As String, ByVal cert As String)
            ' Passes Nothing for user state.
            Me.GetQueryIdFromPathAsync(QueryPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetQueryIdFromPathAsync(ByVal QueryPath As String, ByVal cert As String, ByVal userState As Object)
            ' Lazy creation of the shared completion delegate.
            If (Me.GetQueryIdFromPathOperationCompleted Is Nothing) Then
                Me.GetQueryIdFromPathOperationCompleted = AddressOf Me.OnGetQueryIdFromPathOperationCompleted
            End If
            Me.InvokeAsync("GetQueryIdFromPath", New Object() {QueryPath, cert}, Me.GetQueryIdFromPathOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetQueryIdFromPathOperationCompleted(ByVal arg As Object)
            ' Without a GetQueryIdFromPathCompleted handler, the completion does nothing.
            If (Not (Me.GetQueryIdFromPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetQueryIdFromPathCompleted(Me, New GetQueryIdFromPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQueryRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQueryRecord(ByVal QueryId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Fetches the query's record by id; the reply is deserialized as a DataSet, as with
            ' the worlds lookup at the top of the class.
            Dim results() As Object = Me.Invoke("GetQueryRecord", New Object() {QueryId, cert})
            ' The returned DataSet is whatever the deserializer built from the response; a missing
            ' return value gives Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetQueryRecordAsync(ByVal QueryId As Integer, ByVal cert As String)
            ' Forwards with no user state.
            Me.GetQueryRecordAsync(QueryId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetQueryRecordAsync(ByVal QueryId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created once and reused.
            If (Me.GetQueryRecordOperationCompleted Is Nothing) Then
                Me.GetQueryRecordOperationCompleted = AddressOf Me.OnGetQueryRecordOperationCompleted
            End If
            Me.InvokeAsync("GetQueryRecord", New Object() {QueryId, cert}, Me.GetQueryRecordOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetQueryRecordOperationCompleted(ByVal arg As Object)
            ' No subscribers means the DataSet from this call is lost.
            If (Not (Me.GetQueryRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetQueryRecordCompleted(Me, New GetQueryRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSourceFromQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSourceFromQuery(ByVal QueryId As Integer, ByVal cert As String) As String
            ' Takes a query id and returns a string; no parsing or validation is done on it here.
            Dim results() As Object = Me.Invoke("GetSourceFromQuery", New Object() {QueryId, cert})
            ' A missing return value gives Nothing rather than an empty string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetSourceFromQueryAsync(ByVal QueryId As Integer, ByVal cert As String)
            ' Forwards with Nothing as user state.
            Me.GetSourceFromQueryAsync(QueryId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetSourceFromQueryAsync(ByVal QueryId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazy creation keeps one delegate for all GetSourceFromQuery async calls.
            If (Me.GetSourceFromQueryOperationCompleted Is Nothing) Then
                Me.GetSourceFromQueryOperationCompleted = AddressOf Me.OnGetSourceFromQueryOperationCompleted
            End If
            Me.InvokeAsync("GetSourceFromQuery", New Object() {QueryId, cert}, Me.GetSourceFromQueryOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSourceFromQueryOperationCompleted(ByVal arg As Object)
            ' Completion is skipped entirely when no handler is attached.
            If (Not (Me.GetSourceFromQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSourceFromQueryCompleted(Me, New GetSourceFromQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQuery(ByVal QueryPath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
            ' The Compressed flag is sent to the server as given and the returned string is not
            ' altered in any way here, so any decoding the flag calls for is up to the caller.
            Dim results() As Object = Me.Invoke("GetQuery", New Object() {QueryPath, Compressed, cert})
            ' The single return value is read from element zero and cast to String.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetQueryAsync(ByVal QueryPath As String, ByVal Compressed As Boolean, ByVal cert As String)
            ' Passes Nothing as user state while keeping the Compressed flag.
            Me.GetQueryAsync(QueryPath, Compressed, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetQueryAsync(ByVal QueryPath As String, ByVal Compressed As Boolean, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created on the first async GetQuery call.
            If (Me.GetQueryOperationCompleted Is Nothing) Then
                Me.GetQueryOperationCompleted = AddressOf Me.OnGetQueryOperationCompleted
            End If
            ' The argument order QueryPath, Compressed, cert must match the synchronous call so
            ' both reach the remote method with the same parameters.
            Me.InvokeAsync("GetQuery", New Object() {QueryPath, Compressed, cert}, Me.GetQueryOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetQueryOperationCompleted(ByVal arg As Object)
            ' The result is discarded when nothing is subscribed to GetQueryCompleted.
            If (Not (Me.GetQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetQueryCompleted(Me, New GetQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesQueryExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesQueryExist(ByVal QueryPath As String, ByVal cert As String) As String
            ' The existence check answers as a string, not a Boolean, so callers must compare the
            ' text themselves.
            Dim results() As Object = Me.Invoke("DoesQueryExist", New Object() {QueryPath, cert})
            ' The text is passed through unchanged.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DoesQueryExistAsync(ByVal QueryPath As String, ByVal cert As String)
            ' Forwards with no user state.
            Me.DoesQueryExistAsync(QueryPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DoesQueryExistAsync(ByVal QueryPath As String, ByVal cert As String, ByVal userState As Object)
            ' One completion delegate is kept per proxy for this operation.
            If (Me.DoesQueryExistOperationCompleted Is Nothing) Then
                Me.DoesQueryExistOperationCompleted = AddressOf Me.OnDoesQueryExistOperationCompleted
            End If
            Me.InvokeAsync("DoesQueryExist", New Object() {QueryPath, cert}, Me.DoesQueryExistOperationCompleted, userState)
        End Sub
        
        Private Sub OnDoesQueryExistOperationCompleted(ByVal arg As Object)
            ' No handler attached means the answer from this call is never delivered.
            If (Not (Me.DoesQueryExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DoesQueryExistCompleted(Me, New DoesQueryExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteQuery(ByVal QueryId As Integer, ByVal QueryPath As String, ByVal cert As String) As String
            ' Sends both the id and the path of the query, in the order QueryId, QueryPath, cert;
            ' this method does not check that the two refer to the same query.
            Dim results() As Object = Me.Invoke("DeleteQuery", New Object() {QueryId, QueryPath, cert})
            ' The outcome is returned as text for the caller to interpret.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteQueryAsync(ByVal QueryId As Integer, ByVal QueryPath As String, ByVal cert As String)
            ' Passes Nothing as user state to the four-argument overload.
            Me.DeleteQueryAsync(QueryId, QueryPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteQueryAsync(ByVal QueryId As Integer, ByVal QueryPath As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created lazily and reused for later DeleteQuery calls.
            If (Me.DeleteQueryOperationCompleted Is Nothing) Then
                Me.DeleteQueryOperationCompleted = AddressOf Me.OnDeleteQueryOperationCompleted
            End If
            ' Returns as soon as the request is queued; a delete that fails on the server is
            ' reported later through the Error property of the event args.
            Me.InvokeAsync("DeleteQuery", New Object() {QueryId, QueryPath, cert}, Me.DeleteQueryOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteQueryOperationCompleted(ByVal arg As Object)
            ' If no handler is attached to DeleteQueryCompleted, neither success nor failure of
            ' the delete reaches the caller.
            If (Not (Me.DeleteQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised with this proxy as sender, so a handler shared across
                ' proxies can tell which one finished.
                RaiseEvent DeleteQueryCompleted(Me, New DeleteQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
