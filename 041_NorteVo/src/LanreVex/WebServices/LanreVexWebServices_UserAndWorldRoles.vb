' Client-side members that call a SOAP web service to read and change the links between users,
' roles and worlds, each operation offered in a blocking form and an event-based form. A blocking
' method packs its arguments into an Object array, passes it with the operation's name to the
' inherited Invoke, and casts the first result to String or DataSet. An Async overload does the
' same through InvokeAsync, after storing a callback delegate in that operation's field on first
' use. When the reply arrives, that callback wraps the outcome in the operation's own EventArgs
' type and raises the matching Completed event. Every operation takes the cert string as its last
' parameter and sends it through unchanged.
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
        ''' The attribute tells the inherited serializer how to frame the call: the first argument
        ''' is sent as the SOAPAction header, and literal use with wrapped style puts each parameter
        ''' as a child element of one wrapper element named after the operation, in the request
        ''' namespace. The reply is read back from the response namespace in the same shape. Each
        ''' operation in this class carries the same settings with its own action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveUserFromAllRoles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveUserFromAllRoles(ByVal UserId As Integer, ByVal cert As String) As String
            ' Invoke looks up this method's SOAP metadata by the name in its first argument, so
            ' that string must stay equal to the method name. The array must list the arguments in
            ' declared parameter order, because they are matched to parameters by position. The
            ' call blocks until the reply arrives, and a SOAP fault from the service surfaces here
            ' as a SoapException.
            Dim results() As Object = Me.Invoke("RemoveUserFromAllRoles", New Object() {UserId, cert})
            ' results(0) is the deserialized return value. If the reply carries no value, the cast
            ' yields Nothing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so the Completed handler cannot tell this call apart from
        ''' others by its state object.
        ''' </summary>
        Public Overloads Sub RemoveUserFromAllRolesAsync(ByVal UserId As Integer, ByVal cert As String)
            Me.RemoveUserFromAllRolesAsync(UserId, cert, Nothing)
        End Sub
        
        Public Overloads Sub RemoveUserFromAllRolesAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The callback delegate is built on the first async call and kept in the field, so
            ' later calls on this instance reuse one delegate instead of creating a new one each
            ' time.
            If (Me.RemoveUserFromAllRolesOperationCompleted Is Nothing) Then
                Me.RemoveUserFromAllRolesOperationCompleted = AddressOf Me.OnRemoveUserFromAllRolesOperationCompleted
            End If
            ' InvokeAsync returns at once and hands the outcome to the stored callback later.
            ' userState is returned in the event args, and it is the key CancelAsync uses to
            ' cancel this particular call.
            Me.InvokeAsync("RemoveUserFromAllRoles", New Object() {UserId, cert}, Me.RemoveUserFromAllRolesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for RemoveUserFromRole; it builds the event args only when the
        ''' event's backing field is not Nothing, which means at least one handler is attached.
        ''' </summary>
        Private Sub OnRemoveUserFromRoleOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveUserFromRoleCompletedEvent) Is Nothing) Then
                ' The protocol passes the outcome as Object. Here it is cast back to
                ' InvokeCompletedEventArgs, whose Results, Error, Cancelled and UserState are
                ' handed to the typed args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The protocol posts this callback through the synchronization context captured
                ' when InvokeAsync was called, so in a UI application handlers run on the thread
                ' that started the call.
                RaiseEvent RemoveUserFromRoleCompleted(Me, New RemoveUserFromRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parameter names become element names inside the wrapper, so renaming RoleId here would
        ''' change the request the service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveRoleFromAllUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveRoleFromAllUsers(ByVal RoleId As Integer, ByVal cert As String) As String
            ' RoleId goes first and cert second, matching the declared order.
            Dim results() As Object = Me.Invoke("RemoveRoleFromAllUsers", New Object() {RoleId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Shorthand for the overload below, with no userState.
        ''' </summary>
        Public Overloads Sub RemoveRoleFromAllUsersAsync(ByVal RoleId As Integer, ByVal cert As String)
            Me.RemoveRoleFromAllUsersAsync(RoleId, cert, Nothing)
        End Sub
        
        Public Overloads Sub RemoveRoleFromAllUsersAsync(ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            ' This check is the same lazy-creation step as in the other Async methods, applied to
            ' this operation's own field.
            If (Me.RemoveRoleFromAllUsersOperationCompleted Is Nothing) Then
                Me.RemoveRoleFromAllUsersOperationCompleted = AddressOf Me.OnRemoveRoleFromAllUsersOperationCompleted
            End If
            ' The same cached callback serves every pending RemoveRoleFromAllUsers call.
            ' Individual calls are distinguished only by userState.
            Me.InvokeAsync("RemoveRoleFromAllUsers", New Object() {RoleId, cert}, Me.RemoveRoleFromAllUsersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Paired with RemoveUserFromAllRolesAsync through the
        ''' RemoveUserFromAllRolesOperationCompleted field, which points here once the first async
        ''' call has set it.
        ''' </summary>
        Private Sub OnRemoveUserFromAllRolesOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveUserFromAllRolesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Nothing is raised when no handler is attached, so a caller that starts the async
                ' call without subscribing never sees its result or its error.
                RaiseEvent RemoveUserFromAllRolesCompleted(Me, New RemoveUserFromAllRolesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation returns a DataSet rather than a String. Its tables and columns are
        ''' rebuilt from the schema and rows in the reply, so their shape is set by the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRolesForUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRolesForUser(ByVal UserId As Integer, ByVal cert As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetRolesForUser", New Object() {UserId, cert})
            ' A DataSet whose reply element is empty comes back as Nothing, so callers reach
            ' Tables only after a check.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetRolesForUserAsync(ByVal UserId As Integer, ByVal cert As String)
            Me.GetRolesForUserAsync(UserId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same pattern as the other Async overloads: lazily set the callback, then queue the call
        ''' with UserId and cert.
        ''' </summary>
        Public Overloads Sub GetRolesForUserAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetRolesForUserOperationCompleted Is Nothing) Then
                Me.GetRolesForUserOperationCompleted = AddressOf Me.OnGetRolesForUserOperationCompleted
            End If
            Me.InvokeAsync("GetRolesForUser", New Object() {UserId, cert}, Me.GetRolesForUserOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for RemoveRoleFromAllUsersAsync, reached through its cached field.
        ''' </summary>
        Private Sub OnRemoveRoleFromAllUsersOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveRoleFromAllUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveRoleFromAllUsersCompleted(Me, New RemoveRoleFromAllUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUsersInRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUsersInRole(ByVal RoleId As Integer, ByVal cert As String) As System.Data.DataSet
            ' For example, GetUsersInRole(3, cert) sends the array {3, cert}, and the DataSet at
            ' results(0) is returned.
            Dim results() As Object = Me.Invoke("GetUsersInRole", New Object() {RoleId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetUsersInRoleAsync(ByVal RoleId As Integer, ByVal cert As String)
            Me.GetUsersInRoleAsync(RoleId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The four-argument overload is the one that actually starts the call; the three-argument
        ''' form forwards here with Nothing.
        ''' </summary>
        Public Overloads Sub GetUsersInRoleAsync(ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetUsersInRoleOperationCompleted Is Nothing) Then
                Me.GetUsersInRoleOperationCompleted = AddressOf Me.OnGetUsersInRoleOperationCompleted
            End If
            Me.InvokeAsync("GetUsersInRole", New Object() {RoleId, cert}, Me.GetUsersInRoleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The typed GetRolesForUserCompletedEventArgs receives the raw Results array, and it is
        ''' responsible for turning the first element back into a DataSet.
        ''' </summary>
        Private Sub OnGetRolesForUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRolesForUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRolesForUserCompleted(Me, New GetRolesForUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' RoleIds is declared Object(), so the serializer writes each element together with its
        ''' run-time type, and the whole array goes out as a single parameter between UserId and
        ''' cert.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetUsersRoles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetUsersRoles(ByVal UserId As Integer, ByVal RoleIds() As Object, ByVal cert As String) As System.Data.DataSet
            ' For example, SetUsersRoles(7, {2, 5}, cert) packs {7, {2, 5}, cert}: three entries,
            ' the middle one itself an array, in the order the parameters are declared.
            Dim results() As Object = Me.Invoke("SetUsersRoles", New Object() {UserId, RoleIds, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards the array by reference with no userState, so the elements are read when the
        ''' request is serialized, not when this method is called.
        ''' </summary>
        Public Overloads Sub SetUsersRolesAsync(ByVal UserId As Integer, ByVal RoleIds() As Object, ByVal cert As String)
            Me.SetUsersRolesAsync(UserId, RoleIds, cert, Nothing)
        End Sub
        
        Public Overloads Sub SetUsersRolesAsync(ByVal UserId As Integer, ByVal RoleIds() As Object, ByVal cert As String, ByVal userState As Object)
            If (Me.SetUsersRolesOperationCompleted Is Nothing) Then
                Me.SetUsersRolesOperationCompleted = AddressOf Me.OnSetUsersRolesOperationCompleted
            End If
            ' Because the call is queued, changing the RoleIds elements before the request is
            ' written could change what is sent.
            Me.InvokeAsync("SetUsersRoles", New Object() {UserId, RoleIds, cert}, Me.SetUsersRolesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetUsersInRoleAsync. As in the other callbacks, the cast assumes
        ''' the protocol always passes InvokeCompletedEventArgs.
        ''' </summary>
        Private Sub OnGetUsersInRoleOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUsersInRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUsersInRoleCompleted(Me, New GetUsersInRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Mirror of SetUsersRoles with the keys swapped: a single RoleId and an Object array of
        ''' user ids.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetRoleForUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetRoleForUsers(ByVal RoleId As Integer, ByVal UserIds() As Object, ByVal cert As String) As System.Data.DataSet
            ' UserIds follows RoleId in the array, matching the parameter order so that positional
            ' mapping puts each value in the right element.
            Dim results() As Object = Me.Invoke("SetRoleForUsers", New Object() {RoleId, UserIds, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub SetRoleForUsersAsync(ByVal RoleId As Integer, ByVal UserIds() As Object, ByVal cert As String)
            Me.SetRoleForUsersAsync(RoleId, UserIds, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The OperationCompleted field for SetRoleForUsers is separate from the field for
        ''' SetUsersRoles, so each operation's callback is cached on its own.
        ''' </summary>
        Public Overloads Sub SetRoleForUsersAsync(ByVal RoleId As Integer, ByVal UserIds() As Object, ByVal cert As String, ByVal userState As Object)
            If (Me.SetRoleForUsersOperationCompleted Is Nothing) Then
                Me.SetRoleForUsersOperationCompleted = AddressOf Me.OnSetRoleForUsersOperationCompleted
            End If
            Me.InvokeAsync("SetRoleForUsers", New Object() {RoleId, UserIds, cert}, Me.SetRoleForUsersOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for SetUsersRolesAsync; the typed args receive the outcome even when
        ''' Error is set or Cancelled is true.
        ''' </summary>
        Private Sub OnSetUsersRolesOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetUsersRolesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetUsersRolesCompleted(Me, New SetUsersRolesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Completion callback for SetRoleForUsersAsync; the event is skipped when no handler is
        ''' attached.
        ''' </summary>
        Private Sub OnSetRoleForUsersOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetRoleForUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetRoleForUsersCompleted(Me, New SetRoleForUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' From here on the operations link worlds to roles; this one takes two integer keys and
        ''' returns a String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddWorldToRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddWorldToRole(ByVal WorldId As Integer, ByVal RoleId As Integer, ByVal cert As String) As String
            ' WorldId comes before RoleId. Swapping them in the array would send each value under
            ' the other's element name.
            Dim results() As Object = Me.Invoke("AddWorldToRole", New Object() {WorldId, RoleId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Shorthand that forwards both ids and cert with Nothing as userState.
        ''' </summary>
        Public Overloads Sub AddWorldToRoleAsync(ByVal WorldId As Integer, ByVal RoleId As Integer, ByVal cert As String)
            Me.AddWorldToRoleAsync(WorldId, RoleId, cert, Nothing)
        End Sub
        
        Public Overloads Sub AddWorldToRoleAsync(ByVal WorldId As Integer, ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.AddWorldToRoleOperationCompleted Is Nothing) Then
                Me.AddWorldToRoleOperationCompleted = AddressOf Me.OnAddWorldToRoleOperationCompleted
            End If
            ' The three operation arguments and userState travel separately: only the array is
            ' serialized, and userState stays on the client.
            Me.InvokeAsync("AddWorldToRole", New Object() {WorldId, RoleId, cert}, Me.AddWorldToRoleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for AddWorldToRoleAsync.
        ''' </summary>
        Private Sub OnAddWorldToRoleOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddWorldToRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddWorldToRoleCompleted(Me, New AddWorldToRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same arguments as AddWorldToRole, under a different action and wrapper element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveWorldFromRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveWorldFromRole(ByVal WorldId As Integer, ByVal RoleId As Integer, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("RemoveWorldFromRole", New Object() {WorldId, RoleId, cert})
            ' The returned String is passed back as-is, without further checks.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RemoveWorldFromRoleAsync(ByVal WorldId As Integer, ByVal RoleId As Integer, ByVal cert As String)
            Me.RemoveWorldFromRoleAsync(WorldId, RoleId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Lazily creates and caches the callback for this operation, then queues the request.
        ''' </summary>
        Public Overloads Sub RemoveWorldFromRoleAsync(ByVal WorldId As Integer, ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.RemoveWorldFromRoleOperationCompleted Is Nothing) Then
                Me.RemoveWorldFromRoleOperationCompleted = AddressOf Me.OnRemoveWorldFromRoleOperationCompleted
            End If
            Me.InvokeAsync("RemoveWorldFromRole", New Object() {WorldId, RoleId, cert}, Me.RemoveWorldFromRoleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for RemoveWorldFromRoleAsync; it raises the event only when a
        ''' handler is attached.
        ''' </summary>
        Private Sub OnRemoveWorldFromRoleOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveWorldFromRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveWorldFromRoleCompleted(Me, New RemoveWorldFromRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only WorldId and cert, so the request wrapper holds two child elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveWorldFromAllRoles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveWorldFromAllRoles(ByVal WorldId As Integer, ByVal cert As String) As String
            ' The name string must match this method's name for Invoke to find the attribute
            ' above.
            Dim results() As Object = Me.Invoke("RemoveWorldFromAllRoles", New Object() {WorldId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards to the overload below with Nothing as userState.
        ''' </summary>
        Public Overloads Sub RemoveWorldFromAllRolesAsync(ByVal WorldId As Integer, ByVal cert As String)
            Me.RemoveWorldFromAllRolesAsync(WorldId, cert, Nothing)
        End Sub
        
        Public Overloads Sub RemoveWorldFromAllRolesAsync(ByVal WorldId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.RemoveWorldFromAllRolesOperationCompleted Is Nothing) Then
                Me.RemoveWorldFromAllRolesOperationCompleted = AddressOf Me.OnRemoveWorldFromAllRolesOperationCompleted
            End If
            ' Queues RemoveWorldFromAllRoles with WorldId first and cert second, the same order as
            ' the blocking form.
            Me.InvokeAsync("RemoveWorldFromAllRoles", New Object() {WorldId, cert}, Me.RemoveWorldFromAllRolesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for RemoveWorldFromAllRolesAsync.
        ''' </summary>
        Private Sub OnRemoveWorldFromAllRolesOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveWorldFromAllRolesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveWorldFromAllRolesCompleted(Me, New RemoveWorldFromAllRolesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Keyed by role instead of by world, mirroring RemoveWorldFromAllRoles.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveRoleFromAllWorlds", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveRoleFromAllWorlds(ByVal RoleId As Integer, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("RemoveRoleFromAllWorlds", New Object() {RoleId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Shorthand with no userState.
        ''' </summary>
        Public Overloads Sub RemoveRoleFromAllWorldsAsync(ByVal RoleId As Integer, ByVal cert As String)
            Me.RemoveRoleFromAllWorldsAsync(RoleId, cert, Nothing)
        End Sub
        
        Public Overloads Sub RemoveRoleFromAllWorldsAsync(ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.RemoveRoleFromAllWorldsOperationCompleted Is Nothing) Then
                Me.RemoveRoleFromAllWorldsOperationCompleted = AddressOf Me.OnRemoveRoleFromAllWorldsOperationCompleted
            End If
            ' Uses this operation's own cached callback, so its completions raise only
            ' RemoveRoleFromAllWorldsCompleted.
            Me.InvokeAsync("RemoveRoleFromAllWorlds", New Object() {RoleId, cert}, Me.RemoveRoleFromAllWorldsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for RemoveRoleFromAllWorldsAsync.
        ''' </summary>
        Private Sub OnRemoveRoleFromAllWorldsOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveRoleFromAllWorldsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveRoleFromAllWorldsCompleted(Me, New RemoveRoleFromAllWorldsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a DataSet for one world, built from the reply as in GetRolesForUser.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRolesForWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRolesForWorld(ByVal WorldId As Integer, ByVal cert As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetRolesForWorld", New Object() {WorldId, cert})
            ' If the reply holds no DataSet, the method returns Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetRolesForWorldAsync(ByVal WorldId As Integer, ByVal cert As String)
            Me.GetRolesForWorldAsync(WorldId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Queues GetRolesForWorld after ensuring the callback field is set.
        ''' </summary>
        Public Overloads Sub GetRolesForWorldAsync(ByVal WorldId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetRolesForWorldOperationCompleted Is Nothing) Then
                Me.GetRolesForWorldOperationCompleted = AddressOf Me.OnGetRolesForWorldOperationCompleted
            End If
            Me.InvokeAsync("GetRolesForWorld", New Object() {WorldId, cert}, Me.GetRolesForWorldOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetRolesForWorldAsync; the DataSet stays inside Results until
        ''' the typed args read it.
        ''' </summary>
        Private Sub OnGetRolesForWorldOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRolesForWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRolesForWorldCompleted(Me, New GetRolesForWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Role-keyed counterpart of GetRolesForWorld.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWorldsInRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWorldsInRole(ByVal RoleId As Integer, ByVal cert As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetWorldsInRole", New Object() {RoleId, cert})
            ' For example, GetWorldsInRole(4, cert) sends {4, cert} and returns results(0) cast to
            ' DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetWorldsInRoleAsync(ByVal RoleId As Integer, ByVal cert As String)
            Me.GetWorldsInRoleAsync(RoleId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy-callback-then-queue sequence as the other Async overloads.
        ''' </summary>
        Public Overloads Sub GetWorldsInRoleAsync(ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetWorldsInRoleOperationCompleted Is Nothing) Then
                Me.GetWorldsInRoleOperationCompleted = AddressOf Me.OnGetWorldsInRoleOperationCompleted
            End If
            Me.InvokeAsync("GetWorldsInRole", New Object() {RoleId, cert}, Me.GetWorldsInRoleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for GetWorldsInRoleAsync.
        ''' </summary>
        Private Sub OnGetWorldsInRoleOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWorldsInRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetWorldsInRoleCompleted(Me, New GetWorldsInRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' World counterpart of SetUsersRoles: one WorldId plus an Object() of role ids, returning
        ''' a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetWorldRoles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetWorldRoles(ByVal WorldId As Integer, ByVal RoleIds() As Object, ByVal cert As String) As System.Data.DataSet
            ' For example, SetWorldRoles(9, {1, 4, 6}, cert) packs {9, {1, 4, 6}, cert}, with the
            ' array sent as the single middle parameter.
            Dim results() As Object = Me.Invoke("SetWorldRoles", New Object() {WorldId, RoleIds, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards the array reference unchanged, with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SetWorldRolesAsync(ByVal WorldId As Integer, ByVal RoleIds() As Object, ByVal cert As String)
            Me.SetWorldRolesAsync(WorldId, RoleIds, cert, Nothing)
        End Sub
        
        Public Overloads Sub SetWorldRolesAsync(ByVal WorldId As Integer, ByVal RoleIds() As Object, ByVal cert As String, ByVal userState As Object)
            If (Me.SetWorldRolesOperationCompleted Is Nothing) Then
                Me.SetWorldRolesOperationCompleted = AddressOf Me.OnSetWorldRolesOperationCompleted
            End If
            ' The OperationCompleted field is set before the request is queued, so a completion
            ' can never find it empty.
            Me.InvokeAsync("SetWorldRoles", New Object() {WorldId, RoleIds, cert}, Me.SetWorldRolesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for SetWorldRolesAsync.
        ''' </summary>
        Private Sub OnSetWorldRolesOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetWorldRolesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetWorldRolesCompleted(Me, New SetWorldRolesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Role-keyed mirror of SetWorldRoles: one RoleId and an Object array of world ids.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetRoleForWorlds", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetRoleForWorlds(ByVal RoleId As Integer, ByVal WorldIds() As Object, ByVal cert As String) As System.Data.DataSet
            ' RoleId goes first, then WorldIds, then cert, matching the declared parameter order.
            Dim results() As Object = Me.Invoke("SetRoleForWorlds", New Object() {RoleId, WorldIds, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Shorthand that forwards with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SetRoleForWorldsAsync(ByVal RoleId As Integer, ByVal WorldIds() As Object, ByVal cert As String)
            Me.SetRoleForWorldsAsync(RoleId, WorldIds, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Like the other Async overloads, this returns without waiting. The outcome arrives only
        ''' through SetRoleForWorldsCompleted.
        ''' </summary>
        Public Overloads Sub SetRoleForWorldsAsync(ByVal RoleId As Integer, ByVal WorldIds() As Object, ByVal cert As String, ByVal userState As Object)
            If (Me.SetRoleForWorldsOperationCompleted Is Nothing) Then
                Me.SetRoleForWorldsOperationCompleted = AddressOf Me.OnSetRoleForWorldsOperationCompleted
            End If
            Me.InvokeAsync("SetRoleForWorlds", New Object() {RoleId, WorldIds, cert}, Me.SetRoleForWorldsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for SetRoleForWorldsAsync; it has the same shape as every other
        ''' callback in this class.
        ''' </summary>
        Private Sub OnSetRoleForWorldsOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetRoleForWorldsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' An exception thrown by a handler propagates out of this callback, on the context
                ' the call was started from.
                RaiseEvent SetRoleForWorldsCompleted(Me, New SetRoleForWorldsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
