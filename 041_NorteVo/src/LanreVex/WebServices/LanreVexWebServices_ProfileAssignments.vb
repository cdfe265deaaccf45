' Wraps remote SOAP operations on profile assignments (removing, listing, counting and setting
' profiles for users and roles) as methods of the client proxy class. Each operation follows one
' pattern. A blocking method passes its own name and an ordered argument array to Invoke and casts
' the first returned element. A short Async overload forwards with a Nothing user state, and the
' full Async overload lazily caches a per-operation completion delegate in a field before calling
' InvokeAsync. The matching On...Completed callback turns the base class's untyped result into
' typed event arguments and raises the operation's event. The cached delegate fields and the base
' protocol's own settings, such as its Url, are the only state these methods share.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The attribute fixes the SOAP action and the request and response namespaces and selects
        ''' document/literal wrapped style. The server therefore receives one wrapper element named
        ''' after the operation, with one child element per parameter, named after that parameter.
        ''' The action string and the namespaces must match what the service expects, or the reply
        ''' will not line up with this method.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveAllUserProfiles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveAllUserProfiles(ByVal ProfileId As Integer, ByVal cert As String) As String
            ' Invoke finds this method by the name string, reads its SOAP attribute and serializes
            ' the array in order. The string must stay identical to the method name, and the array
            ' order must match the declared parameters. A SOAP fault is thrown from here as an
            ' exception, so no result is returned.
            Dim results() As Object = Me.Invoke("RemoveAllUserProfiles", New Object() {ProfileId, cert})
            ' Element 0 holds the operation's return value. CType keeps a Nothing reply as Nothing
            ' rather than turning it into an empty string, so callers should check for Nothing
            ' before using the text.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This convenience overload passes Nothing as the user state, so the completion event
        ''' cannot tell this call apart from any other call started the same way.
        ''' </summary>
        Public Overloads Sub RemoveAllUserProfilesAsync(ByVal ProfileId As Integer, ByVal cert As String)
            Me.RemoveAllUserProfilesAsync(ProfileId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState travels unchanged to the UserState of the completion event, which is how a
        ''' caller with several removals in flight matches each reply to its request.
        ''' </summary>
        Public Overloads Sub RemoveAllUserProfilesAsync(ByVal ProfileId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The callback delegate is built once per proxy instance and then cached, so every
            ' later call reuses the same delegate and this check is just a reference comparison.
            If (Me.RemoveAllUserProfilesOperationCompleted Is Nothing) Then
                Me.RemoveAllUserProfilesOperationCompleted = AddressOf Me.OnRemoveAllUserProfilesOperationCompleted
            End If
            ' InvokeAsync returns at once. When the exchange finishes, whether it succeeds, faults
            ' or is cancelled, the base class calls the cached delegate. It posts that call
            ' through the synchronization context that was current here, so a call started on a UI
            ' thread raises its event back on that thread.
            Me.InvokeAsync("RemoveAllUserProfiles", New Object() {ProfileId, cert}, Me.RemoveAllUserProfilesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This method connects the untyped base-class callback to the typed public event. arg is
        ''' the InvokeCompletedEventArgs that the InvokeAsync machinery built.
        ''' </summary>
        Private Sub OnRemoveAllUserProfilesOperationCompleted(ByVal arg As Object)
            ' RemoveAllUserProfilesCompletedEvent is the hidden delegate field that Visual Basic
            ' creates for the event. When no handler is attached, the outcome, including any
            ' error, is dropped without being examined.
            If (Not (Me.RemoveAllUserProfilesCompletedEvent) Is Nothing) Then
                ' In this code the delegate is handed only to InvokeAsync, which supplies this
                ' argument type. Any other type would throw InvalidCastException here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through untouched. Results(0)
                ' is the string the blocking version would have returned, and it is meaningful
                ' only when Error is Nothing and Cancelled is False.
                RaiseEvent RemoveAllUserProfilesCompleted(Me, New RemoveAllUserProfilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This uses the same binding as the user-side removal. Only the action name and the
        ''' wrapper element differ, so the service tells the two removals apart by that name alone.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveAllRoleProfiles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveAllRoleProfiles(ByVal ProfileId As Integer, ByVal cert As String) As String
            ' Example: RemoveAllRoleProfiles(7, c) sends the two-element array {7, c}, which is
            ' serialized as a ProfileId element followed by a cert element inside the
            ' RemoveAllRoleProfiles wrapper.
            Dim results() As Object = Me.Invoke("RemoveAllRoleProfiles", New Object() {ProfileId, cert})
            ' The proxy does not interpret the reply text. The caller must judge success or
            ' failure from its content.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RemoveAllRoleProfilesAsync(ByVal ProfileId As Integer, ByVal cert As String)
            ' The result arrives only through RemoveAllRoleProfilesCompleted, so a handler must be
            ' attached before the reply comes back or the outcome is lost.
            Me.RemoveAllRoleProfilesAsync(ProfileId, cert, Nothing)
        End Sub
        
        Public Overloads Sub RemoveAllRoleProfilesAsync(ByVal ProfileId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazy creation means this overload needs no setup in a constructor. Once set, the
            ' field keeps its delegate for the life of the proxy.
            If (Me.RemoveAllRoleProfilesOperationCompleted Is Nothing) Then
                Me.RemoveAllRoleProfilesOperationCompleted = AddressOf Me.OnRemoveAllRoleProfilesOperationCompleted
            End If
            ' The argument order must match the blocking call exactly, because the asynchronous
            ' request is serialized against the same method's parameter list.
            Me.InvokeAsync("RemoveAllRoleProfiles", New Object() {ProfileId, cert}, Me.RemoveAllRoleProfilesOperationCompleted, userState)
        End Sub
        
        Private Sub OnRemoveAllRoleProfilesOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveAllRoleProfilesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers should read Error and Cancelled first. After a fault or a cancellation,
                ' the results array passed here carries no usable return value.
                RaiseEvent RemoveAllRoleProfilesCompleted(Me, New RemoveAllRoleProfilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation takes only cert, so the request wrapper holds a single child element. The
        ''' DataSet in the reply is rebuilt from the schema and diffgram that the service sends.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfileAssignmentCountTable", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfileAssignmentCountTable(ByVal cert As String) As System.Data.DataSet
            ' Example: GetProfileAssignmentCountTable(c) builds the one-element array {c}, and
            ' Invoke places the deserialized DataSet at index 0 of the results.
            Dim results() As Object = Me.Invoke("GetProfileAssignmentCountTable", New Object() {cert})
            ' This is a reference cast. A Nothing reply stays Nothing and any non-DataSet object
            ' throws InvalidCastException, so guard against Nothing before reading Tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetProfileAssignmentCountTableAsync(ByVal cert As String)
            Me.GetProfileAssignmentCountTableAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub GetProfileAssignmentCountTableAsync(ByVal cert As String, ByVal userState As Object)
            ' The check works the same way as for the removals, giving this operation its own
            ' cached delegate, separate from the others.
            If (Me.GetProfileAssignmentCountTableOperationCompleted Is Nothing) Then
                Me.GetProfileAssignmentCountTableOperationCompleted = AddressOf Me.OnGetProfileAssignmentCountTableOperationCompleted
            End If
            ' The order rule from the blocking method still applies, but here cert is the only
            ' argument.
            Me.InvokeAsync("GetProfileAssignmentCountTable", New Object() {cert}, Me.GetProfileAssignmentCountTableOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProfileAssignmentCountTableOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProfileAssignmentCountTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed event arguments receive the same DataSet that the blocking call would
                ' return, held at index 0 of the results array.
                RaiseEvent GetProfileAssignmentCountTableCompleted(Me, New GetProfileAssignmentCountTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The user is identified by an integer key. The table layout of the returned DataSet is
        ''' decided by the service and is not checked here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfilesForUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfilesForUser(ByVal UserId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Example: GetProfilesForUser(42, c) produces {42, c}, which is serialized as UserId
            ' followed by cert.
            Dim results() As Object = Me.Invoke("GetProfilesForUser", New Object() {UserId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetProfilesForUserAsync(ByVal UserId As Integer, ByVal cert As String)
            Me.GetProfilesForUserAsync(UserId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetProfilesForUserAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetProfilesForUserOperationCompleted Is Nothing) Then
                Me.GetProfilesForUserOperationCompleted = AddressOf Me.OnGetProfilesForUserOperationCompleted
            End If
            ' userState is kept out of the argument array, so it never reaches the service. It
            ' only comes back with the completion event.
            Me.InvokeAsync("GetProfilesForUser", New Object() {UserId, cert}, Me.GetProfilesForUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProfilesForUserOperationCompleted(ByVal arg As Object)
            ' The event is raised only when a listener exists, so no event arguments are built
            ' that nobody would read.
            If (Not (Me.GetProfilesForUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProfilesForUserCompleted(Me, New GetProfilesForUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the DataSet readers, this operation returns a plain Integer count, so the reply
        ''' element is read as an xs:int value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfileCountForUserInWorlds", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfileCountForUserInWorlds(ByVal UserId As Integer, ByVal WorldIds As String, ByVal cert As String) As Integer
            ' WorldIds is sent as one opaque string. Whatever list format it carries is understood
            ' only by the service, and this proxy neither splits it nor checks it.
            Dim results() As Object = Me.Invoke("GetProfileCountForUserInWorlds", New Object() {UserId, WorldIds, cert})
            ' CType turns a Nothing element into 0 instead of throwing, so a missing value reads
            ' as a count of zero, while a boxed Integer simply unboxes.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub GetProfileCountForUserInWorldsAsync(ByVal UserId As Integer, ByVal WorldIds As String, ByVal cert As String)
            ' Forwards to the four-argument overload with Nothing for userState, keeping the three
            ' operation arguments in the same order.
            Me.GetProfileCountForUserInWorldsAsync(UserId, WorldIds, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetProfileCountForUserInWorldsAsync(ByVal UserId As Integer, ByVal WorldIds As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetProfileCountForUserInWorldsOperationCompleted Is Nothing) Then
                Me.GetProfileCountForUserInWorldsOperationCompleted = AddressOf Me.OnGetProfileCountForUserInWorldsOperationCompleted
            End If
            ' The same three values go out in the same order as in the blocking call, and
            ' userState stays on the client.
            Me.InvokeAsync("GetProfileCountForUserInWorlds", New Object() {UserId, WorldIds, cert}, Me.GetProfileCountForUserInWorldsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProfileCountForUserInWorldsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProfileCountForUserInWorldsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The count reaches the typed event arguments still boxed, inside the results
                ' array at index 0.
                RaiseEvent GetProfileCountForUserInWorldsCompleted(Me, New GetProfileCountForUserInWorldsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is the row-returning counterpart of GetProfileCountForUserInWorlds. It takes the
        ''' same three inputs in the same order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfilesForUserInWorlds", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfilesForUserInWorlds(ByVal UserId As Integer, ByVal WorldIds As String, ByVal cert As String) As System.Data.DataSet
            ' Example: GetProfilesForUserInWorlds(42, w, c) sends {42, w, c}. Swapping w and c
            ' would still compile, because both are String, but the two values would be sent under
            ' each other's element names.
            Dim results() As Object = Me.Invoke("GetProfilesForUserInWorlds", New Object() {UserId, WorldIds, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetProfilesForUserInWorldsAsync(ByVal UserId As Integer, ByVal WorldIds As String, ByVal cert As String)
            Me.GetProfilesForUserInWorldsAsync(UserId, WorldIds, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetProfilesForUserInWorldsAsync(ByVal UserId As Integer, ByVal WorldIds As String, ByVal cert As String, ByVal userState As Object)
            ' Each operation keeps its own delegate field, so starting this call does not affect
            ' the callbacks of any other operation.
            If (Me.GetProfilesForUserInWorldsOperationCompleted Is Nothing) Then
                Me.GetProfilesForUserInWorldsOperationCompleted = AddressOf Me.OnGetProfilesForUserInWorldsOperationCompleted
            End If
            Me.InvokeAsync("GetProfilesForUserInWorlds", New Object() {UserId, WorldIds, cert}, Me.GetProfilesForUserInWorldsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProfilesForUserInWorldsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProfilesForUserInWorldsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet is delivered at index 0 of the forwarded results array, the same
                ' object the blocking call would return.
                RaiseEvent GetProfilesForUserInWorldsCompleted(Me, New GetProfilesForUserInWorldsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is the role-based count, parallel to the user version, with RoleId taking the first
        ''' position in place of UserId.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfileCountForRoleInWorlds", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfileCountForRoleInWorlds(ByVal RoleId As Integer, ByVal WorldIds As String, ByVal cert As String) As Integer
            ' Example: GetProfileCountForRoleInWorlds(3, w, c) sends {3, w, c} and returns the
            ' integer found at index 0 of the reply.
            Dim results() As Object = Me.Invoke("GetProfileCountForRoleInWorlds", New Object() {RoleId, WorldIds, cert})
            ' As with the user count, CType turns a Nothing element into 0.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub GetProfileCountForRoleInWorldsAsync(ByVal RoleId As Integer, ByVal WorldIds As String, ByVal cert As String)
            Me.GetProfileCountForRoleInWorldsAsync(RoleId, WorldIds, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetProfileCountForRoleInWorldsAsync(ByVal RoleId As Integer, ByVal WorldIds As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetProfileCountForRoleInWorldsOperationCompleted Is Nothing) Then
                Me.GetProfileCountForRoleInWorldsOperationCompleted = AddressOf Me.OnGetProfileCountForRoleInWorldsOperationCompleted
            End If
            ' The role id, the world string and cert are queued in declaration order, and
            ' userState is kept separately for the completion event.
            Me.InvokeAsync("GetProfileCountForRoleInWorlds", New Object() {RoleId, WorldIds, cert}, Me.GetProfileCountForRoleInWorldsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProfileCountForRoleInWorldsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProfileCountForRoleInWorldsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Without a subscriber to GetProfileCountForRoleInWorldsCompleted, the count and
                ' any error from this call are never seen.
                RaiseEvent GetProfileCountForRoleInWorldsCompleted(Me, New GetProfileCountForRoleInWorldsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a role's profile rows, filtered by the WorldIds string, with the same argument
        ''' order as the role count.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfilesForRoleInWorlds", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfilesForRoleInWorlds(ByVal RoleId As Integer, ByVal WorldIds As String, ByVal cert As String) As System.Data.DataSet
            ' Example: GetProfilesForRoleInWorlds(3, w, c) sends {3, w, c}.
            Dim results() As Object = Me.Invoke("GetProfilesForRoleInWorlds", New Object() {RoleId, WorldIds, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetProfilesForRoleInWorldsAsync(ByVal RoleId As Integer, ByVal WorldIds As String, ByVal cert As String)
            Me.GetProfilesForRoleInWorldsAsync(RoleId, WorldIds, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetProfilesForRoleInWorldsAsync(ByVal RoleId As Integer, ByVal WorldIds As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetProfilesForRoleInWorldsOperationCompleted Is Nothing) Then
                Me.GetProfilesForRoleInWorldsOperationCompleted = AddressOf Me.OnGetProfilesForRoleInWorldsOperationCompleted
            End If
            Me.InvokeAsync("GetProfilesForRoleInWorlds", New Object() {RoleId, WorldIds, cert}, Me.GetProfilesForRoleInWorldsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProfilesForRoleInWorldsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProfilesForRoleInWorldsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProfilesForRoleInWorldsCompleted(Me, New GetProfilesForRoleInWorldsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This role lookup has no world filter, so only RoleId and cert are sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfilesForRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfilesForRole(ByVal RoleId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Example: GetProfilesForRole(3, c) sends the two-element array {3, c}.
            Dim results() As Object = Me.Invoke("GetProfilesForRole", New Object() {RoleId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetProfilesForRoleAsync(ByVal RoleId As Integer, ByVal cert As String)
            Me.GetProfilesForRoleAsync(RoleId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetProfilesForRoleAsync(ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetProfilesForRoleOperationCompleted Is Nothing) Then
                Me.GetProfilesForRoleOperationCompleted = AddressOf Me.OnGetProfilesForRoleOperationCompleted
            End If
            ' The arguments are queued in the same order as in the blocking version, under the
            ' operation name that the attributed method carries.
            Me.InvokeAsync("GetProfilesForRole", New Object() {RoleId, cert}, Me.GetProfilesForRoleOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProfilesForRoleOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProfilesForRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProfilesForRoleCompleted(Me, New GetProfilesForRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is a reverse lookup keyed by ProfileId. It returns the users linked to that profile
        ''' as a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUsersThatHaveProfileOf", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUsersThatHaveProfileOf(ByVal ProfileId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Example: GetUsersThatHaveProfileOf(9, c) sends {9, c} inside a
            ' GetUsersThatHaveProfileOf wrapper.
            Dim results() As Object = Me.Invoke("GetUsersThatHaveProfileOf", New Object() {ProfileId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetUsersThatHaveProfileOfAsync(ByVal ProfileId As Integer, ByVal cert As String)
            Me.GetUsersThatHaveProfileOfAsync(ProfileId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetUsersThatHaveProfileOfAsync(ByVal ProfileId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetUsersThatHaveProfileOfOperationCompleted Is Nothing) Then
                Me.GetUsersThatHaveProfileOfOperationCompleted = AddressOf Me.OnGetUsersThatHaveProfileOfOperationCompleted
            End If
            ' Completion is routed through OnGetUsersThatHaveProfileOfOperationCompleted, which
            ' raises the typed event only when a handler exists.
            Me.InvokeAsync("GetUsersThatHaveProfileOf", New Object() {ProfileId, cert}, Me.GetUsersThatHaveProfileOfOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUsersThatHaveProfileOfOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUsersThatHaveProfileOfCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUsersThatHaveProfileOfCompleted(Me, New GetUsersThatHaveProfileOfCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is the role counterpart of GetUsersThatHaveProfileOf and takes the same parameters.
        ''' It returns the roles linked to the profile.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRolesThatHaveProfileOf", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRolesThatHaveProfileOf(ByVal ProfileId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Example: GetRolesThatHaveProfileOf(9, c) sends {9, c}.
            Dim results() As Object = Me.Invoke("GetRolesThatHaveProfileOf", New Object() {ProfileId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetRolesThatHaveProfileOfAsync(ByVal ProfileId As Integer, ByVal cert As String)
            Me.GetRolesThatHaveProfileOfAsync(ProfileId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetRolesThatHaveProfileOfAsync(ByVal ProfileId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetRolesThatHaveProfileOfOperationCompleted Is Nothing) Then
                Me.GetRolesThatHaveProfileOfOperationCompleted = AddressOf Me.OnGetRolesThatHaveProfileOfOperationCompleted
            End If
            Me.InvokeAsync("GetRolesThatHaveProfileOf", New Object() {ProfileId, cert}, Me.GetRolesThatHaveProfileOfOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRolesThatHaveProfileOfOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRolesThatHaveProfileOfCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The error and cancel flag are forwarded unchanged, so a failure during the async
                ' call appears only in the event arguments and never as an exception thrown here.
                RaiseEvent GetRolesThatHaveProfileOfCompleted(Me, New GetRolesThatHaveProfileOfCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a whole array of profile ids for one user and receives a DataSet back. ProfileIds
        ''' is typed Object(), so each element is serialized as an untyped value that carries its
        ''' own runtime type.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetUsersProfiles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetUsersProfiles(ByVal UserId As Integer, ByVal ProfileIds() As Object, ByVal cert As String) As System.Data.DataSet
            ' The array becomes a single element of the argument array rather than being spread
            ' into it. SetUsersProfiles(5, {1, 2}, c) gives {5, {1, 2}, c}, which is serialized as
            ' UserId, a ProfileIds element holding two items, and cert.
            Dim results() As Object = Me.Invoke("SetUsersProfiles", New Object() {UserId, ProfileIds, cert})
            ' The service decides what the returned DataSet contains. The proxy only casts it.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub SetUsersProfilesAsync(ByVal UserId As Integer, ByVal ProfileIds() As Object, ByVal cert As String)
            Me.SetUsersProfilesAsync(UserId, ProfileIds, cert, Nothing)
        End Sub
        
        Public Overloads Sub SetUsersProfilesAsync(ByVal UserId As Integer, ByVal ProfileIds() As Object, ByVal cert As String, ByVal userState As Object)
            If (Me.SetUsersProfilesOperationCompleted Is Nothing) Then
                Me.SetUsersProfilesOperationCompleted = AddressOf Me.OnSetUsersProfilesOperationCompleted
            End If
            ' The asynchronous call uses the same nested-array layout, and userState never mixes
            ' with the operation arguments.
            Me.InvokeAsync("SetUsersProfiles", New Object() {UserId, ProfileIds, cert}, Me.SetUsersProfilesOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetUsersProfilesOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetUsersProfilesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the service's DataSet through the results array, together with
                ' any error raised while the update was being sent or answered.
                RaiseEvent SetUsersProfilesCompleted(Me, New SetUsersProfilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This has the inverse shape of SetUsersProfiles: a single ProfileId applied across an
        ''' array of user ids.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetProfileForUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetProfileForUsers(ByVal ProfileId As Integer, ByVal UserIds() As Object, ByVal cert As String) As System.Data.DataSet
            ' Example: SetProfileForUsers(9, {4, 5, 6}, c) sends {9, {4, 5, 6}, c}, three
            ' top-level parameters, with the id list nested inside the second.
            Dim results() As Object = Me.Invoke("SetProfileForUsers", New Object() {ProfileId, UserIds, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub SetProfileForUsersAsync(ByVal ProfileId As Integer, ByVal UserIds() As Object, ByVal cert As String)
            Me.SetProfileForUsersAsync(ProfileId, UserIds, cert, Nothing)
        End Sub
        
        Public Overloads Sub SetProfileForUsersAsync(ByVal ProfileId As Integer, ByVal UserIds() As Object, ByVal cert As String, ByVal userState As Object)
            If (Me.SetProfileForUsersOperationCompleted Is Nothing) Then
                Me.SetProfileForUsersOperationCompleted = AddressOf Me.OnSetProfileForUsersOperationCompleted
            End If
            ' The user-id array is passed by reference into the queued argument array, so changing
            ' its contents before the request is serialized would change what is sent.
            Me.InvokeAsync("SetProfileForUsers", New Object() {ProfileId, UserIds, cert}, Me.SetProfileForUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetProfileForUsersOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetProfileForUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed event carries the same four values as every other completion here, so
                ' handlers can be written the same way for each operation.
                RaiseEvent SetProfileForUsersCompleted(Me, New SetProfileForUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is the role counterpart of SetProfileForUsers: one ProfileId paired with an
        ''' Object() array of role ids.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetProfileForRoles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetProfileForRoles(ByVal ProfileId As Integer, ByVal RoleIds() As Object, ByVal cert As String) As System.Data.DataSet
            ' Example: SetProfileForRoles(9, {2, 8}, c) sends {9, {2, 8}, c}, with the parameters
            ' in declaration order.
            Dim results() As Object = Me.Invoke("SetProfileForRoles", New Object() {ProfileId, RoleIds, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub SetProfileForRolesAsync(ByVal ProfileId As Integer, ByVal RoleIds() As Object, ByVal cert As String)
            ' Forwards with no user state. The outcome returns only through the delegate cached by
            ' the four-argument overload.
            Me.SetProfileForRolesAsync(ProfileId, RoleIds, cert, Nothing)
        End Sub
        
        Public Overloads Sub SetProfileForRolesAsync(ByVal ProfileId As Integer, ByVal RoleIds() As Object, ByVal cert As String, ByVal userState As Object)
            ' The delegate is cached on first use, as in every Async overload here, so each proxy
            ' instance holds at most one delegate for this operation.
            If (Me.SetProfileForRolesOperationCompleted Is Nothing) Then
                Me.SetProfileForRolesOperationCompleted = AddressOf Me.OnSetProfileForRolesOperationCompleted
            End If
            ' Queues the three parameters together with userState. On completion the base class
            ' invokes the cached delegate with an InvokeCompletedEventArgs holding the results,
            ' the error, the cancel flag and the user state.
            Me.InvokeAsync("SetProfileForRoles", New Object() {ProfileId, RoleIds, cert}, Me.SetProfileForRolesOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
