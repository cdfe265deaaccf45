' Wraps a remote SOAP service's dashboard operations as methods of a client proxy built on
' SoapHttpClientProtocol. The operations look dashboards up by id or path, check, delete and move
' them, and read and change their share records. Most operations come in three shapes: a blocking
' function that calls Invoke and casts the first returned element, a short async overload that
' passes Nothing as userState, and a full async overload that starts InvokeAsync through a cached
' completion delegate. When an async call finishes, a private handler wraps the framework's
' InvokeCompletedEventArgs in an operation-specific args object and raises that operation's
' Completed event. The cached delegate fields and the events are per-instance state that these
' methods share.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        Public Overloads Sub GetDashboardDescriptionAsync(ByVal DashboardId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The completion delegate is created on the first async call only and then kept in the
            ' field, so later calls reuse one delegate instead of allocating a new one each time.
            If (Me.GetDashboardDescriptionOperationCompleted Is Nothing) Then
                Me.GetDashboardDescriptionOperationCompleted = AddressOf Me.OnGetDashboardDescriptionOperationCompleted
            End If
            ' Arguments travel as a positional array that must follow the service's parameter
            ' order, here {DashboardId, cert}. The operation name string must match a method on
            ' this proxy, because InvokeAsync reads that method's SOAP attribute to build the
            ' request. userState comes back unchanged in the completion event and is the key that
            ' CancelAsync uses for this call.
            Me.InvokeAsync("GetDashboardDescription", New Object() {DashboardId, cert}, Me.GetDashboardDescriptionOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when a call started with this delegate finishes, whether it succeeded, failed or
        ''' was cancelled. arg is the framework's InvokeCompletedEventArgs, so the cast below holds
        ''' for every such call.
        ''' </summary>
        Private Sub OnGetDashboardDescriptionOperationCompleted(ByVal arg As Object)
            ' Tests the event's hidden backing field so that no event args object is built when
            ' nobody has subscribed.
            If (Not (Me.GetDashboardDescriptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on in that order. A service
                ' fault arrives in Error rather than as a thrown exception, so a subscriber has to
                ' look at Error before using the result.
                RaiseEvent GetDashboardDescriptionCompleted(Me, New GetDashboardDescriptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDashboardIdFromPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDashboardIdFromPath(ByVal DashboardPath As String, ByVal cert As String) As String
            ' Blocks until the response arrives. Invoke maps the array to the wrapped SOAP body by
            ' position, so swapping DashboardPath and cert here would send each value under the
            ' other's element name. Faults raised by the service surface from this call as
            ' exceptions.
            Dim results() As Object = Me.Invoke("GetDashboardIdFromPath", New Object() {DashboardPath, cert})
            ' Element 0 of the results array is the operation's return value. CType gives Nothing
            ' when the service returned no value and throws InvalidCastException when the value is
            ' not a string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDashboardIdFromPathAsync(ByVal DashboardPath As String, ByVal cert As String)
            ' Convenience overload. With Nothing as userState, the completion event cannot tell
            ' concurrent GetDashboardIdFromPath calls apart.
            Me.GetDashboardIdFromPathAsync(DashboardPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDashboardIdFromPathAsync(ByVal DashboardPath As String, ByVal cert As String, ByVal userState As Object)
            ' Each operation has its own delegate field. Because of this, the handler for one
            ' operation only receives completions of calls started for that operation.
            If (Me.GetDashboardIdFromPathOperationCompleted Is Nothing) Then
                Me.GetDashboardIdFromPathOperationCompleted = AddressOf Me.OnGetDashboardIdFromPathOperationCompleted
            End If
            ' Returns at once. The string result reaches the caller only through
            ' GetDashboardIdFromPathCompleted, which the handler below raises.
            Me.InvokeAsync("GetDashboardIdFromPath", New Object() {DashboardPath, cert}, Me.GetDashboardIdFromPathOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion path for GetDashboardIdFromPath calls started through the cached delegate
        ''' above.
        ''' </summary>
        Private Sub OnGetDashboardIdFromPathOperationCompleted(ByVal arg As Object)
            ' No subscriber means no allocation; the finished call is simply dropped.
            If (Not (Me.GetDashboardIdFromPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args object keeps the same four values as the framework args, so the
                ' caller's userState is still available to match the reply to its request.
                RaiseEvent GetDashboardIdFromPathCompleted(Me, New GetDashboardIdFromPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDashboardRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDashboardRecord(ByVal DashboardId As Integer, ByVal cert As String) As System.Data.DataSet
            ' DashboardId goes first and cert second, matching the service signature. The whole
            ' record comes back as a serialized DataSet.
            Dim results() As Object = Me.Invoke("GetDashboardRecord", New Object() {DashboardId, cert})
            ' The first result is cast to DataSet. An absent value becomes Nothing, so callers
            ' must check it before reading its tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDashboardRecordAsync(ByVal DashboardId As Integer, ByVal cert As String)
            ' Forwards with Nothing as userState. For example, GetDashboardRecordAsync(7, cert)
            ' becomes GetDashboardRecordAsync(7, cert, Nothing).
            Me.GetDashboardRecordAsync(DashboardId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDashboardRecordAsync(ByVal DashboardId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Caches OnGetDashboardRecordOperationCompleted on first use; later record requests
            ' reuse that delegate.
            If (Me.GetDashboardRecordOperationCompleted Is Nothing) Then
                Me.GetDashboardRecordOperationCompleted = AddressOf Me.OnGetDashboardRecordOperationCompleted
            End If
            ' The integer id is boxed into the object array. The SOAP serializer writes it as an
            ' int element under the wrapped request.
            Me.InvokeAsync("GetDashboardRecord", New Object() {DashboardId, cert}, Me.GetDashboardRecordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs for each finished GetDashboardRecord call, successful or not.
        ''' </summary>
        Private Sub OnGetDashboardRecordOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDashboardRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The subscriber receives the DataSet result together with any error or
                ' cancellation flag from the framework.
                RaiseEvent GetDashboardRecordCompleted(Me, New GetDashboardRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDashboard", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDashboard(ByVal DashboardPath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
            ' Three arguments are sent in the order {DashboardPath, Compressed, cert}, with
            ' Compressed written as a boolean element. The return type is String for either value
            ' of Compressed.
            Dim results() As Object = Me.Invoke("GetDashboard", New Object() {DashboardPath, Compressed, cert})
            ' As in the other string-returning calls, a missing value becomes Nothing rather than
            ' an empty string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDashboardAsync(ByVal DashboardPath As String, ByVal Compressed As Boolean, ByVal cert As String)
            ' For example, GetDashboardAsync(path, True, cert) becomes GetDashboardAsync(path,
            ' True, cert, Nothing).
            Me.GetDashboardAsync(DashboardPath, Compressed, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDashboardAsync(ByVal DashboardPath As String, ByVal Compressed As Boolean, ByVal cert As String, ByVal userState As Object)
            ' Lazily stores the handler for GetDashboard completions in its own field.
            If (Me.GetDashboardOperationCompleted Is Nothing) Then
                Me.GetDashboardOperationCompleted = AddressOf Me.OnGetDashboardOperationCompleted
            End If
            ' The array must keep the same three-element order as the blocking GetDashboard above,
            ' because both calls use the same SOAP mapping for the operation name.
            Me.InvokeAsync("GetDashboard", New Object() {DashboardPath, Compressed, cert}, Me.GetDashboardOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for GetDashboard; it raises GetDashboardCompleted only when a handler
        ''' is attached.
        ''' </summary>
        Private Sub OnGetDashboardOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDashboardCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args wrap the raw results array, whose first element is the dashboard
                ' string.
                RaiseEvent GetDashboardCompleted(Me, New GetDashboardCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesDashboardExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesDashboardExist(ByVal DashboardPath As String, ByVal cert As String) As String
            ' The existence check comes back as a String rather than a Boolean. Callers therefore
            ' compare text; there is no flag to test.
            Dim results() As Object = Me.Invoke("DoesDashboardExist", New Object() {DashboardPath, cert})
            ' Gives Nothing if the service's reply has no value.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DoesDashboardExistAsync(ByVal DashboardPath As String, ByVal cert As String)
            ' Forwards to the full overload with no userState.
            Me.DoesDashboardExistAsync(DashboardPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DoesDashboardExistAsync(ByVal DashboardPath As String, ByVal cert As String, ByVal userState As Object)
            ' Caches the delegate for DoesDashboardExist on first use.
            If (Me.DoesDashboardExistOperationCompleted Is Nothing) Then
                Me.DoesDashboardExistOperationCompleted = AddressOf Me.OnDoesDashboardExistOperationCompleted
            End If
            ' Sends {DashboardPath, cert}; the answer reaches the caller only through
            ' DoesDashboardExistCompleted.
            Me.InvokeAsync("DoesDashboardExist", New Object() {DashboardPath, cert}, Me.DoesDashboardExistOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the completion for DoesDashboardExist subscribers.
        ''' </summary>
        Private Sub OnDoesDashboardExistOperationCompleted(ByVal arg As Object)
            If (Not (Me.DoesDashboardExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed through unchanged, so a failed check is not
                ' reported as a negative answer.
                RaiseEvent DoesDashboardExistCompleted(Me, New DoesDashboardExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteDashboard", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteDashboard(ByVal DashboardId As Integer, ByVal DashboardPath As String, ByVal cert As String) As String
            ' Both the id and the path are sent, in that order, ahead of cert. The proxy itself
            ' does not check that they name the same dashboard.
            Dim results() As Object = Me.Invoke("DeleteDashboard", New Object() {DashboardId, DashboardPath, cert})
            ' The delete outcome is returned as the service's string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteDashboardAsync(ByVal DashboardId As Integer, ByVal DashboardPath As String, ByVal cert As String)
            ' Example: DeleteDashboardAsync(3, path, cert) becomes DeleteDashboardAsync(3, path,
            ' cert, Nothing).
            Me.DeleteDashboardAsync(DashboardId, DashboardPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteDashboardAsync(ByVal DashboardId As Integer, ByVal DashboardPath As String, ByVal cert As String, ByVal userState As Object)
            ' Lazily creates the delete completion delegate.
            If (Me.DeleteDashboardOperationCompleted Is Nothing) Then
                Me.DeleteDashboardOperationCompleted = AddressOf Me.OnDeleteDashboardOperationCompleted
            End If
            ' Starts the delete without blocking. Any server error appears later in the completion
            ' event's Error.
            Me.InvokeAsync("DeleteDashboard", New Object() {DashboardId, DashboardPath, cert}, Me.DeleteDashboardOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Handles completion of DeleteDashboard calls.
        ''' </summary>
        Private Sub OnDeleteDashboardOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteDashboardCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Builds DeleteDashboardCompletedEventArgs from the four framework values.
                RaiseEvent DeleteDashboardCompleted(Me, New DeleteDashboardCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MoveDashboard", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MoveDashboard(ByVal DashboardId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String) As String
            ' Four positional arguments: id, source path, destination path, cert. The two paths
            ' are both strings, so swapping them still compiles but sends each under the other's
            ' element name.
            Dim results() As Object = Me.Invoke("MoveDashboard", New Object() {DashboardId, SourcePath, DestinationPath, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub MoveDashboardAsync(ByVal DashboardId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String)
            ' Adds Nothing as the fifth argument, the userState.
            Me.MoveDashboardAsync(DashboardId, SourcePath, DestinationPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MoveDashboardAsync(ByVal DashboardId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String, ByVal userState As Object)
            ' Caches the move completion delegate on first use.
            If (Me.MoveDashboardOperationCompleted Is Nothing) Then
                Me.MoveDashboardOperationCompleted = AddressOf Me.OnMoveDashboardOperationCompleted
            End If
            ' Uses the same four-element order as the blocking MoveDashboard.
            Me.InvokeAsync("MoveDashboard", New Object() {DashboardId, SourcePath, DestinationPath, cert}, Me.MoveDashboardOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Handles completion of MoveDashboard calls.
        ''' </summary>
        Private Sub OnMoveDashboardOperationCompleted(ByVal arg As Object)
            If (Not (Me.MoveDashboardCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises MoveDashboardCompleted with the raw results and status.
                RaiseEvent MoveDashboardCompleted(Me, New MoveDashboardCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDashboardSharesBySharedWith", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDashboardSharesBySharedWith(ByVal SharedWith As String, ByVal cert As String) As System.Data.DataSet
            ' Looks up share rows by the SharedWith string alone. The reply is a DataSet, so a
            ' single request can carry many rows.
            Dim results() As Object = Me.Invoke("GetDashboardSharesBySharedWith", New Object() {SharedWith, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDashboardSharesBySharedWithAsync(ByVal SharedWith As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.GetDashboardSharesBySharedWithAsync(SharedWith, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDashboardSharesBySharedWithAsync(ByVal SharedWith As String, ByVal cert As String, ByVal userState As Object)
            ' Caches the delegate for this share lookup.
            If (Me.GetDashboardSharesBySharedWithOperationCompleted Is Nothing) Then
                Me.GetDashboardSharesBySharedWithOperationCompleted = AddressOf Me.OnGetDashboardSharesBySharedWithOperationCompleted
            End If
            ' Sends {SharedWith, cert} asynchronously.
            Me.InvokeAsync("GetDashboardSharesBySharedWith", New Object() {SharedWith, cert}, Me.GetDashboardSharesBySharedWithOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the shares-by-recipient lookup.
        ''' </summary>
        Private Sub OnGetDashboardSharesBySharedWithOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDashboardSharesBySharedWithCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the results in GetDashboardSharesBySharedWithCompletedEventArgs for
                ' subscribers.
                RaiseEvent GetDashboardSharesBySharedWithCompleted(Me, New GetDashboardSharesBySharedWithCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserRolesSharedWithDashboard", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserRolesSharedWithDashboard(ByVal DashboardId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Takes only the dashboard id and cert. The role list comes back as a DataSet.
            Dim results() As Object = Me.Invoke("GetUserRolesSharedWithDashboard", New Object() {DashboardId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserRolesSharedWithDashboardAsync(ByVal DashboardId As Integer, ByVal cert As String)
            ' Forwards the role lookup with Nothing as userState.
            Me.GetUserRolesSharedWithDashboardAsync(DashboardId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserRolesSharedWithDashboardAsync(ByVal DashboardId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Stores the role lookup's completion delegate the first time it is needed.
            If (Me.GetUserRolesSharedWithDashboardOperationCompleted Is Nothing) Then
                Me.GetUserRolesSharedWithDashboardOperationCompleted = AddressOf Me.OnGetUserRolesSharedWithDashboardOperationCompleted
            End If
            ' Sends {DashboardId, cert} for the role lookup.
            Me.InvokeAsync("GetUserRolesSharedWithDashboard", New Object() {DashboardId, cert}, Me.GetUserRolesSharedWithDashboardOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Handles completion of the role lookup.
        ''' </summary>
        Private Sub OnGetUserRolesSharedWithDashboardOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserRolesSharedWithDashboardCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises the role lookup's event with the framework's four values.
                RaiseEvent GetUserRolesSharedWithDashboardCompleted(Me, New GetUserRolesSharedWithDashboardCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAllUsersWhoHaveAccessToDashboard", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllUsersWhoHaveAccessToDashboard(ByVal DashboardId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Same argument shape as the role lookup, but a different operation name. The name
            ' string alone selects which service operation runs.
            Dim results() As Object = Me.Invoke("GetAllUsersWhoHaveAccessToDashboard", New Object() {DashboardId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAllUsersWhoHaveAccessToDashboardAsync(ByVal DashboardId As Integer, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.GetAllUsersWhoHaveAccessToDashboardAsync(DashboardId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAllUsersWhoHaveAccessToDashboardAsync(ByVal DashboardId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Caches the delegate for the access-list lookup.
            If (Me.GetAllUsersWhoHaveAccessToDashboardOperationCompleted Is Nothing) Then
                Me.GetAllUsersWhoHaveAccessToDashboardOperationCompleted = AddressOf Me.OnGetAllUsersWhoHaveAccessToDashboardOperationCompleted
            End If
            ' Starts the access-list lookup asynchronously.
            Me.InvokeAsync("GetAllUsersWhoHaveAccessToDashboard", New Object() {DashboardId, cert}, Me.GetAllUsersWhoHaveAccessToDashboardOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for the access-list lookup.
        ''' </summary>
        Private Sub OnGetAllUsersWhoHaveAccessToDashboardOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAllUsersWhoHaveAccessToDashboardCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the results in the access-list lookup's args type.
                RaiseEvent GetAllUsersWhoHaveAccessToDashboardCompleted(Me, New GetAllUsersWhoHaveAccessToDashboardCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDashboardShareRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDashboardShareRecord(ByVal DashboardId As Integer, ByVal UserRoleId As Integer, ByVal cert As String) As System.Data.DataSet
            ' DashboardId and UserRoleId are both Integer, so passing them in the wrong order
            ' compiles and silently sends the wrong values. The array must stay {DashboardId,
            ' UserRoleId, cert}.
            Dim results() As Object = Me.Invoke("GetDashboardShareRecord", New Object() {DashboardId, UserRoleId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDashboardShareRecordAsync(ByVal DashboardId As Integer, ByVal UserRoleId As Integer, ByVal cert As String)
            ' Example: GetDashboardShareRecordAsync(4, 9, cert) becomes
            ' GetDashboardShareRecordAsync(4, 9, cert, Nothing).
            Me.GetDashboardShareRecordAsync(DashboardId, UserRoleId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDashboardShareRecordAsync(ByVal DashboardId As Integer, ByVal UserRoleId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Caches the share-record completion delegate.
            If (Me.GetDashboardShareRecordOperationCompleted Is Nothing) Then
                Me.GetDashboardShareRecordOperationCompleted = AddressOf Me.OnGetDashboardShareRecordOperationCompleted
            End If
            ' Keeps the id-then-role order used by the blocking call.
            Me.InvokeAsync("GetDashboardShareRecord", New Object() {DashboardId, UserRoleId, cert}, Me.GetDashboardShareRecordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Handles completion of share-record requests.
        ''' </summary>
        Private Sub OnGetDashboardShareRecordOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDashboardShareRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the DataSet result and status on to GetDashboardShareRecordCompleted
                ' subscribers.
                RaiseEvent GetDashboardShareRecordCompleted(Me, New GetDashboardShareRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteDashboardShareRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteDashboardShareRecords(ByVal DashboardId As Integer, ByVal cert As String) As String
            ' Sends only the dashboard id, with no role, so the request is not limited to a single
            ' role's share record.
            Dim results() As Object = Me.Invoke("DeleteDashboardShareRecords", New Object() {DashboardId, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteDashboardShareRecordsAsync(ByVal DashboardId As Integer, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.DeleteDashboardShareRecordsAsync(DashboardId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteDashboardShareRecordsAsync(ByVal DashboardId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Caches the delegate for deleting share records.
            If (Me.DeleteDashboardShareRecordsOperationCompleted Is Nothing) Then
                Me.DeleteDashboardShareRecordsOperationCompleted = AddressOf Me.OnDeleteDashboardShareRecordsOperationCompleted
            End If
            ' Starts the delete of share records without blocking.
            Me.InvokeAsync("DeleteDashboardShareRecords", New Object() {DashboardId, cert}, Me.DeleteDashboardShareRecordsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion handler for share-record deletion.
        ''' </summary>
        Private Sub OnDeleteDashboardShareRecordsOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteDashboardShareRecordsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raises DeleteDashboardShareRecordsCompleted with the framework's results.
                RaiseEvent DeleteDashboardShareRecordsCompleted(Me, New DeleteDashboardShareRecordsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateDashboardShareField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateDashboardShareField(ByVal DashboardId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String) As String
            ' Five positional arguments. For example, UpdateDashboardShareField(5, 12, name,
            ' value, cert) sends {5, 12, name, value, cert}. FieldName and Value are both strings,
            ' so swapping them compiles but targets the wrong field.
            Dim results() As Object = Me.Invoke("UpdateDashboardShareField", New Object() {DashboardId, UserRoleId, FieldName, Value, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateDashboardShareFieldAsync(ByVal DashboardId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String)
            ' Adds Nothing as the sixth argument, the userState.
            Me.UpdateDashboardShareFieldAsync(DashboardId, UserRoleId, FieldName, Value, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateDashboardShareFieldAsync(ByVal DashboardId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String, ByVal userState As Object)
            ' Caches the update completion delegate.
            If (Me.UpdateDashboardShareFieldOperationCompleted Is Nothing) Then
                Me.UpdateDashboardShareFieldOperationCompleted = AddressOf Me.OnUpdateDashboardShareFieldOperationCompleted
            End If
            ' Uses the same five-element order as the blocking update.
            Me.InvokeAsync("UpdateDashboardShareField", New Object() {DashboardId, UserRoleId, FieldName, Value, cert}, Me.UpdateDashboardShareFieldOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Handles completion of field updates.
        ''' </summary>
        Private Sub OnUpdateDashboardShareFieldOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateDashboardShareFieldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the update's results for UpdateDashboardShareFieldCompleted subscribers.
                RaiseEvent UpdateDashboardShareFieldCompleted(Me, New UpdateDashboardShareFieldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDashboardShareFieldValueAsString", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDashboardShareFieldValueAsString(ByVal DashboardId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String) As String
            ' Reads one named field of a share record and returns it as text. The four arguments
            ' go in the order id, role, field name, cert.
            Dim results() As Object = Me.Invoke("GetDashboardShareFieldValueAsString", New Object() {DashboardId, UserRoleId, FieldName, cert})
            ' Gives Nothing if the service returns no value for the field.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDashboardShareFieldValueAsStringAsync(ByVal DashboardId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String)
            ' Forwards with Nothing as userState. For example, (5, 12, name, cert) becomes (5, 12,
            ' name, cert, Nothing).
            Me.GetDashboardShareFieldValueAsStringAsync(DashboardId, UserRoleId, FieldName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDashboardShareFieldValueAsStringAsync(ByVal DashboardId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String, ByVal userState As Object)
            ' Lazily assigns OnGetDashboardShareFieldValueAsStringOperationCompleted to the field,
            ' so repeated reads reuse one delegate.
            If (Me.GetDashboardShareFieldValueAsStringOperationCompleted Is Nothing) Then
                Me.GetDashboardShareFieldValueAsStringOperationCompleted = AddressOf Me.OnGetDashboardShareFieldValueAsStringOperationCompleted
            End If
            ' Starts the field read asynchronously. The value reaches the caller only through the
            ' completion event raised by that handler.
            Me.InvokeAsync("GetDashboardShareFieldValueAsString", New Object() {DashboardId, UserRoleId, FieldName, cert}, Me.GetDashboardShareFieldValueAsStringOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
