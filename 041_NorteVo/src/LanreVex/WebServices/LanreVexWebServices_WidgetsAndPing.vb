' Client-side proxy calls for a SOAP web service covering dashboard sharing, widget storage and
' lookup, a parameterless ping and a server bitness query. Every operation has three parts: a
' blocking function that hands its arguments to Invoke and casts the first returned element, a
' pair of Async overloads that start the same call without waiting, and a private completion
' handler that turns the framework's completion data into a typed Completed event. The async path
' shares per-operation callback fields and Completed event backing fields, which these methods
' fill lazily and read. The short Async overload must forward to the long one, because only the
' long one sets up the callback before calling InvokeAsync.
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Receives the completion of an asynchronous GetDashboardShareFieldValueAsString call; the
        ''' parameter is typed Object because the framework delivers it through a SendOrPostCallback
        ''' delegate.
        ''' </summary>
        Private Sub OnGetDashboardShareFieldValueAsStringOperationCompleted(ByVal arg As Object)
            ' Reads the hidden backing field of the event, so no event-args object is built when
            ' nothing is subscribed; RaiseEvent alone would already tolerate an empty handler
            ' list.
            If (Not (Me.GetDashboardShareFieldValueAsStringCompletedEvent) Is Nothing) Then
                ' The framework passes an InvokeCompletedEventArgs to this callback, so the cast
                ' holds for calls started by InvokeAsync; invoking the delegate with anything else
                ' would throw InvalidCastException here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded unchanged, so a failed or
                ' cancelled call still raises the event and subscribers must check Error and
                ' Cancelled before using Results.
                RaiseEvent GetDashboardShareFieldValueAsStringCompleted(Me, New GetDashboardShareFieldValueAsStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetDashboardSharesForUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetDashboardSharesForUsers(ByVal DashboardId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String) As String
            ' Invoke blocks until the response arrives and finds this method's SOAP attributes by
            ' the name string, so the string must match the function name exactly. The array is
            ' bound by position to the parameter list: for example, (7, roles, c) becomes
            ' DashboardId=7, UserRoleIds=roles, cert=c, and reordering it would send values under
            ' the wrong element names.
            Dim results() As Object = Me.Invoke("SetDashboardSharesForUsers", New Object() {DashboardId, UserRoleIds, cert})
            ' Element 0 of the results array holds the deserialized return value; a missing or nil
            ' response element comes back as Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetDashboardSharesForUsersAsync(ByVal DashboardId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String)
            ' Forwards with a Nothing userState, so a caller cannot tell overlapping
            ' SetDashboardSharesForUsers completions apart by state object.
            Me.SetDashboardSharesForUsersAsync(DashboardId, UserRoleIds, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetDashboardSharesForUsersAsync(ByVal DashboardId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String, ByVal userState As Object)
            ' The completion delegate is created on first use and then reused by every later call
            ' on this proxy instance.
            If (Me.SetDashboardSharesForUsersOperationCompleted Is Nothing) Then
                Me.SetDashboardSharesForUsersOperationCompleted = AddressOf Me.OnSetDashboardSharesForUsersOperationCompleted
            End If
            ' Returns as soon as the request is queued; the result arrives later through the
            ' cached delegate, and userState comes back unchanged in the event args so the caller
            ' can match a completion to its request.
            Me.InvokeAsync("SetDashboardSharesForUsers", New Object() {DashboardId, UserRoleIds, cert}, Me.SetDashboardSharesForUsersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per finished asynchronous SetDashboardSharesForUsers call and converts the
        ''' framework's completion data into the typed event.
        ''' </summary>
        Private Sub OnSetDashboardSharesForUsersOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetDashboardSharesForUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args object wraps the raw results array; any conversion of element 0
                ' to String happens there, not here.
                RaiseEvent SetDashboardSharesForUsersCompleted(Me, New SetDashboardSharesForUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveWidget", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveWidget(ByVal WidgetId As Integer, ByVal WidgetPath As String, ByVal WidgetXML As String, ByVal Compressed As Boolean, ByVal WidgetName As String, ByVal Description As String, ByVal FolderName As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String) As String
            ' Ten values are sent in the exact order of the signature, WidgetId first and cert
            ' last. Compressed only travels as a flag alongside WidgetXML; nothing on this side
            ' compresses or checks the XML. CreatedDate is sent as the caller's text, not as a
            ' date.
            Dim results() As Object = Me.Invoke("SaveWidget", New Object() {WidgetId, WidgetPath, WidgetXML, Compressed, WidgetName, Description, FolderName, UserId, CreatedDate, cert})
            ' The service's reply is returned as a String without inspection, so any success or
            ' error text has to be interpreted by the caller.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveWidgetAsync(ByVal WidgetId As Integer, ByVal WidgetPath As String, ByVal WidgetXML As String, ByVal Compressed As Boolean, ByVal WidgetName As String, ByVal Description As String, ByVal FolderName As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String)
            ' Delegates to the eleven-argument overload with a Nothing userState, keeping the
            ' argument order identical.
            Me.SaveWidgetAsync(WidgetId, WidgetPath, WidgetXML, Compressed, WidgetName, Description, FolderName, UserId, CreatedDate, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveWidgetAsync(ByVal WidgetId As Integer, ByVal WidgetPath As String, ByVal WidgetXML As String, ByVal Compressed As Boolean, ByVal WidgetName As String, ByVal Description As String, ByVal FolderName As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String, ByVal userState As Object)
            ' Cached so that repeated SaveWidgetAsync calls share one delegate instead of
            ' allocating a new one each time.
            If (Me.SaveWidgetOperationCompleted Is Nothing) Then
                Me.SaveWidgetOperationCompleted = AddressOf Me.OnSaveWidgetOperationCompleted
            End If
            ' The argument array here must stay in step with the one in SaveWidget, because both
            ' calls are described by the same method name and therefore the same parameter
            ' metadata.
            Me.InvokeAsync("SaveWidget", New Object() {WidgetId, WidgetPath, WidgetXML, Compressed, WidgetName, Description, FolderName, UserId, CreatedDate, cert}, Me.SaveWidgetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Invoked when an asynchronous SaveWidget finishes, whether it succeeded, failed or was
        ''' cancelled.
        ''' </summary>
        Private Sub OnSaveWidgetOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveWidgetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed through so a failed save is reported through the
                ' event instead of being thrown.
                RaiseEvent SaveWidgetCompleted(Me, New SaveWidgetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWidgets", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWidgets(ByVal Owner As String, ByVal OwnerOnly As Boolean, ByVal cert As String) As System.Data.DataSet
            ' Owner and OwnerOnly are sent as given; any filtering they imply is applied by the
            ' service, not here.
            Dim results() As Object = Me.Invoke("GetWidgets", New Object() {Owner, OwnerOnly, cert})
            ' The response is deserialized into a DataSet and cast directly, so a reply of another
            ' type would throw InvalidCastException, while an empty reply yields Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWidgetsAsync(ByVal Owner As String, ByVal OwnerOnly As Boolean, ByVal cert As String)
            ' Convenience overload that leaves the state object empty.
            Me.GetWidgetsAsync(Owner, OwnerOnly, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWidgetsAsync(ByVal Owner As String, ByVal OwnerOnly As Boolean, ByVal cert As String, ByVal userState As Object)
            ' Same lazy caching as the other operations; the field stays set for the lifetime of
            ' the proxy.
            If (Me.GetWidgetsOperationCompleted Is Nothing) Then
                Me.GetWidgetsOperationCompleted = AddressOf Me.OnGetWidgetsOperationCompleted
            End If
            ' Starts GetWidgets without blocking; the DataSet is delivered later inside the
            ' completion event args.
            Me.InvokeAsync("GetWidgets", New Object() {Owner, OwnerOnly, cert}, Me.GetWidgetsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion entry point for GetWidgetsAsync, called by the framework once the DataSet
        ''' response or an error is available.
        ''' </summary>
        Private Sub OnGetWidgetsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWidgetsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args receive the raw results array; reading a result from them after
                ' an error or cancellation is not meaningful.
                RaiseEvent GetWidgetsCompleted(Me, New GetWidgetsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWidgetPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWidgetPath(ByVal WidgetId As Integer, ByVal cert As String) As String
            ' Sends only the id and cert; the path is whatever text the service returns.
            Dim results() As Object = Me.Invoke("GetWidgetPath", New Object() {WidgetId, cert})
            ' Cast of element 0; a nil response gives Nothing rather than an empty string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWidgetPathAsync(ByVal WidgetId As Integer, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.GetWidgetPathAsync(WidgetId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWidgetPathAsync(ByVal WidgetId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazily binds the completion handler the first time GetWidgetPathAsync runs.
            If (Me.GetWidgetPathOperationCompleted Is Nothing) Then
                Me.GetWidgetPathOperationCompleted = AddressOf Me.OnGetWidgetPathOperationCompleted
            End If
            ' Uses the same operation name as GetWidgetPath so both calls share the attribute
            ' metadata on that function.
            Me.InvokeAsync("GetWidgetPath", New Object() {WidgetId, cert}, Me.GetWidgetPathOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetWidgetPathAsync.
        ''' </summary>
        Private Sub OnGetWidgetPathOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWidgetPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the typed event with the unmodified completion fields.
                RaiseEvent GetWidgetPathCompleted(Me, New GetWidgetPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWidgetOwner", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWidgetOwner(ByVal WidgetId As Integer, ByVal cert As String) As String
            ' The owner is returned as a String, which matches the String-typed Owner filter taken
            ' by GetWidgets.
            Dim results() As Object = Me.Invoke("GetWidgetOwner", New Object() {WidgetId, cert})
            ' Element 0 is the only result, since the method has no ByRef parameters to add
            ' further elements.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWidgetOwnerAsync(ByVal WidgetId As Integer, ByVal cert As String)
            ' Short overload with a Nothing state object.
            Me.GetWidgetOwnerAsync(WidgetId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWidgetOwnerAsync(ByVal WidgetId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Created on first use and then reused for each GetWidgetOwnerAsync call.
            If (Me.GetWidgetOwnerOperationCompleted Is Nothing) Then
                Me.GetWidgetOwnerOperationCompleted = AddressOf Me.OnGetWidgetOwnerOperationCompleted
            End If
            ' Queues the request and returns immediately.
            Me.InvokeAsync("GetWidgetOwner", New Object() {WidgetId, cert}, Me.GetWidgetOwnerOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Framework callback for a finished GetWidgetOwnerAsync call.
        ''' </summary>
        Private Sub OnGetWidgetOwnerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWidgetOwnerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards the completion fields unchanged into the typed args.
                RaiseEvent GetWidgetOwnerCompleted(Me, New GetWidgetOwnerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWidgetDescription", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWidgetDescription(ByVal WidgetId As Integer, ByVal cert As String) As String
            ' Same two-value request shape as the other by-id lookups, WidgetId first and then
            ' cert.
            Dim results() As Object = Me.Invoke("GetWidgetDescription", New Object() {WidgetId, cert})
            ' Returns the deserialized string, or Nothing if the response element is nil.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWidgetDescriptionAsync(ByVal WidgetId As Integer, ByVal cert As String)
            ' Forwards with a Nothing userState.
            Me.GetWidgetDescriptionAsync(WidgetId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWidgetDescriptionAsync(ByVal WidgetId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazy delegate caching as in the other operations.
            If (Me.GetWidgetDescriptionOperationCompleted Is Nothing) Then
                Me.GetWidgetDescriptionOperationCompleted = AddressOf Me.OnGetWidgetDescriptionOperationCompleted
            End If
            ' Non-blocking variant whose result is reported through GetWidgetDescriptionCompleted.
            Me.InvokeAsync("GetWidgetDescription", New Object() {WidgetId, cert}, Me.GetWidgetDescriptionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Handles completion of GetWidgetDescriptionAsync.
        ''' </summary>
        Private Sub OnGetWidgetDescriptionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWidgetDescriptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds the typed args from the framework's results, error, cancel flag and
                ' state.
                RaiseEvent GetWidgetDescriptionCompleted(Me, New GetWidgetDescriptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWidgetName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWidgetName(ByVal WidgetId As Integer, ByVal cert As String) As String
            ' Blocking call; any SOAP fault or transport error propagates to the caller as an
            ' exception.
            Dim results() As Object = Me.Invoke("GetWidgetName", New Object() {WidgetId, cert})
            ' Element 0 is cast to String, with no trimming or checking.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWidgetNameAsync(ByVal WidgetId As Integer, ByVal cert As String)
            ' Overload with no state object.
            Me.GetWidgetNameAsync(WidgetId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWidgetNameAsync(ByVal WidgetId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazily assigns the completion handler.
            If (Me.GetWidgetNameOperationCompleted Is Nothing) Then
                Me.GetWidgetNameOperationCompleted = AddressOf Me.OnGetWidgetNameOperationCompleted
            End If
            ' Starts the name lookup without waiting for the service.
            Me.InvokeAsync("GetWidgetName", New Object() {WidgetId, cert}, Me.GetWidgetNameOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetWidgetNameAsync.
        ''' </summary>
        Private Sub OnGetWidgetNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWidgetNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the event only with data the framework supplied; nothing is computed
                ' here.
                RaiseEvent GetWidgetNameCompleted(Me, New GetWidgetNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWidgetIdFromPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWidgetIdFromPath(ByVal WidgetPath As String, ByVal cert As String) As String
            ' Looks up by path rather than by id, sending WidgetPath and then cert.
            Dim results() As Object = Me.Invoke("GetWidgetIdFromPath", New Object() {WidgetPath, cert})
            ' The id comes back as a String, while the lookups here take WidgetId as Integer, so
            ' callers must convert it before passing it on.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWidgetIdFromPathAsync(ByVal WidgetPath As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.GetWidgetIdFromPathAsync(WidgetPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWidgetIdFromPathAsync(ByVal WidgetPath As String, ByVal cert As String, ByVal userState As Object)
            ' Caches the handler on the first asynchronous call.
            If (Me.GetWidgetIdFromPathOperationCompleted Is Nothing) Then
                Me.GetWidgetIdFromPathOperationCompleted = AddressOf Me.OnGetWidgetIdFromPathOperationCompleted
            End If
            ' The argument array mirrors the synchronous call: path first, cert second.
            Me.InvokeAsync("GetWidgetIdFromPath", New Object() {WidgetPath, cert}, Me.GetWidgetIdFromPathOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetWidgetIdFromPathAsync.
        ''' </summary>
        Private Sub OnGetWidgetIdFromPathOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWidgetIdFromPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the completion fields through unchanged.
                RaiseEvent GetWidgetIdFromPathCompleted(Me, New GetWidgetIdFromPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWidgetRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWidgetRecord(ByVal WidgetId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Unlike the single-value lookups, this one asks for the whole record and receives a
            ' DataSet.
            Dim results() As Object = Me.Invoke("GetWidgetRecord", New Object() {WidgetId, cert})
            ' Direct cast to DataSet; a nil reply yields Nothing, so callers should test for that
            ' before reading tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWidgetRecordAsync(ByVal WidgetId As Integer, ByVal cert As String)
            ' Convenience overload without a state object.
            Me.GetWidgetRecordAsync(WidgetId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWidgetRecordAsync(ByVal WidgetId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazily binds OnGetWidgetRecordOperationCompleted.
            If (Me.GetWidgetRecordOperationCompleted Is Nothing) Then
                Me.GetWidgetRecordOperationCompleted = AddressOf Me.OnGetWidgetRecordOperationCompleted
            End If
            ' Queues the record request; the DataSet arrives later in the event args.
            Me.InvokeAsync("GetWidgetRecord", New Object() {WidgetId, cert}, Me.GetWidgetRecordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called when GetWidgetRecordAsync finishes.
        ''' </summary>
        Private Sub OnGetWidgetRecordOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWidgetRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args wrap the raw results array that holds the DataSet.
                RaiseEvent GetWidgetRecordCompleted(Me, New GetWidgetRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWidgetById", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWidgetById(ByVal WidgetId As Integer, ByVal Compressed As Boolean, ByVal cert As String) As String
            ' The Compressed flag is sent with the id, so the same widget can be requested in
            ' either form; the reply is always typed String.
            Dim results() As Object = Me.Invoke("GetWidgetById", New Object() {WidgetId, Compressed, cert})
            ' Returns the widget content exactly as received; nothing is decompressed or decoded
            ' on this side.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWidgetByIdAsync(ByVal WidgetId As Integer, ByVal Compressed As Boolean, ByVal cert As String)
            ' Forwards with a Nothing userState, keeping the argument order.
            Me.GetWidgetByIdAsync(WidgetId, Compressed, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWidgetByIdAsync(ByVal WidgetId As Integer, ByVal Compressed As Boolean, ByVal cert As String, ByVal userState As Object)
            ' Creates the completion delegate once per proxy instance.
            If (Me.GetWidgetByIdOperationCompleted Is Nothing) Then
                Me.GetWidgetByIdOperationCompleted = AddressOf Me.OnGetWidgetByIdOperationCompleted
            End If
            ' Sends id, flag and cert in signature order without blocking.
            Me.InvokeAsync("GetWidgetById", New Object() {WidgetId, Compressed, cert}, Me.GetWidgetByIdOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetWidgetByIdAsync.
        ''' </summary>
        Private Sub OnGetWidgetByIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWidgetByIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the typed event with the framework's completion data.
                RaiseEvent GetWidgetByIdCompleted(Me, New GetWidgetByIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWidget", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWidget(ByVal WidgetPath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
            ' Same request shape as GetWidgetById, except that the widget is addressed by path.
            Dim results() As Object = Me.Invoke("GetWidget", New Object() {WidgetPath, Compressed, cert})
            ' Casts element 0 to String; an empty or nil reply comes back as Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWidgetAsync(ByVal WidgetPath As String, ByVal Compressed As Boolean, ByVal cert As String)
            ' Overload that leaves userState as Nothing.
            Me.GetWidgetAsync(WidgetPath, Compressed, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWidgetAsync(ByVal WidgetPath As String, ByVal Compressed As Boolean, ByVal cert As String, ByVal userState As Object)
            ' Lazy caching of the completion handler.
            If (Me.GetWidgetOperationCompleted Is Nothing) Then
                Me.GetWidgetOperationCompleted = AddressOf Me.OnGetWidgetOperationCompleted
            End If
            ' Starts GetWidget asynchronously with path, flag and cert.
            Me.InvokeAsync("GetWidget", New Object() {WidgetPath, Compressed, cert}, Me.GetWidgetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetWidgetAsync.
        ''' </summary>
        Private Sub OnGetWidgetOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWidgetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Forwards results, error, cancel flag and state unchanged.
                RaiseEvent GetWidgetCompleted(Me, New GetWidgetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesWidgetExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesWidgetExist(ByVal WidgetPath As String, ByVal cert As String) As String
            ' The existence answer comes back as a String rather than a Boolean, so callers
            ' compare its text.
            Dim results() As Object = Me.Invoke("DoesWidgetExist", New Object() {WidgetPath, cert})
            ' A nil response gives Nothing, which differs from any non-empty answer text.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DoesWidgetExistAsync(ByVal WidgetPath As String, ByVal cert As String)
            ' Forwards with a Nothing state object.
            Me.DoesWidgetExistAsync(WidgetPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DoesWidgetExistAsync(ByVal WidgetPath As String, ByVal cert As String, ByVal userState As Object)
            ' Binds the handler on the first asynchronous existence check.
            If (Me.DoesWidgetExistOperationCompleted Is Nothing) Then
                Me.DoesWidgetExistOperationCompleted = AddressOf Me.OnDoesWidgetExistOperationCompleted
            End If
            ' Non-blocking form; the answer is delivered through DoesWidgetExistCompleted.
            Me.InvokeAsync("DoesWidgetExist", New Object() {WidgetPath, cert}, Me.DoesWidgetExistOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for DoesWidgetExistAsync.
        ''' </summary>
        Private Sub OnDoesWidgetExistOperationCompleted(ByVal arg As Object)
            If (Not (Me.DoesWidgetExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the completion data straight into the typed event args.
                RaiseEvent DoesWidgetExistCompleted(Me, New DoesWidgetExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PingSimple", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PingSimple() As String
            ' New Object(-1) {} is a zero-length array, an upper bound of -1 meaning no elements,
            ' so the request carries no parameters and no cert.
            Dim results() As Object = Me.Invoke("PingSimple", New Object(-1) {})
            ' The only result element is the reply text.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PingSimpleAsync()
            ' Calls the state-taking overload with Nothing.
            Me.PingSimpleAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PingSimpleAsync(ByVal userState As Object)
            ' Lazily assigns the ping completion handler.
            If (Me.PingSimpleOperationCompleted Is Nothing) Then
                Me.PingSimpleOperationCompleted = AddressOf Me.OnPingSimpleOperationCompleted
            End If
            ' Sends the same empty parameter array as the blocking ping.
            Me.InvokeAsync("PingSimple", New Object(-1) {}, Me.PingSimpleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for PingSimpleAsync.
        ''' </summary>
        Private Sub OnPingSimpleOperationCompleted(ByVal arg As Object)
            If (Not (Me.PingSimpleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failed ping surfaces as Error in the event args, not as an exception.
                RaiseEvent PingSimpleCompleted(Me, New PingSimpleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetServerBitness", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetServerBitness(ByVal cert As String) As Integer
            ' Only cert is sent; the reply is deserialized as an integer.
            Dim results() As Object = Me.Invoke("GetServerBitness", New Object() {cert})
            ' CType on an Object holding Nothing yields 0 for Integer, so an empty reply cannot be
            ' told apart from a real 0.
            Return CType(results(0),Integer)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetServerBitnessAsync(ByVal cert As String)
            ' Forwards with a Nothing userState.
            Me.GetServerBitnessAsync(cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetServerBitnessAsync(ByVal cert As String, ByVal userState As Object)
            ' Creates the completion delegate on first use.
            If (Me.GetServerBitnessOperationCompleted Is Nothing) Then
                Me.GetServerBitnessOperationCompleted = AddressOf Me.OnGetServerBitnessOperationCompleted
            End If
            ' Starts the bitness query without blocking.
            Me.InvokeAsync("GetServerBitness", New Object() {cert}, Me.GetServerBitnessOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetServerBitnessAsync.
        ''' </summary>
        Private Sub OnGetServerBitnessOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetServerBitnessCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the typed event with the framework's results, error, cancel flag and
                ' state.
                RaiseEvent GetServerBitnessCompleted(Me, New GetServerBitnessCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
