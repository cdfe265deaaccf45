Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Called by the web-service infrastructure when an async SetGroupForQueries call finishes,
        ''' failed or was cancelled, and turns the generic completion data into this operation's
        ''' typed event.
        ''' </summary>
        Private Sub OnSetGroupForQueriesOperationCompleted(ByVal arg As Object)
            ' SetGroupForQueriesCompletedEvent is the hidden backing delegate Visual Basic creates
            ' for the SetGroupForQueriesCompleted event. It is Nothing while no handler is
            ' attached, so the check skips building event arguments nobody would read. The
            ' completed result, including any error, is then dropped silently.
            If (Not (Me.SetGroupForQueriesCompletedEvent) Is Nothing) Then
                ' The argument arrives typed as Object because SendOrPostCallback has a single
                ' Object parameter. InvokeAsync always supplies an InvokeCompletedEventArgs, so
                ' this cast holds for callbacks started by this class.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Errors from the remote call are not thrown here. They travel in
                ' invokeArgs.Error, and a handler must check Error and Cancelled before reading
                ' any result.
                RaiseEvent SetGroupForQueriesCompleted(Me, New SetGroupForQueriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The attribute's action, Literal use and Wrapped style tell the serializer to send one
        ''' wrapper element named after the operation, with one child element per parameter.
        ''' Renaming PBId, RoleId or cert therefore changes the XML sent to the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddPerformanceBookToRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddPerformanceBookToRole(ByVal PBId As Integer, ByVal RoleId As Integer, ByVal cert As String) As String
            ' The string must equal this method's own name, because Invoke uses it to find the
            ' method and read its SOAP attribute and parameter list. The array must list the
            ' arguments in the same order as the signature. A SOAP fault or transport failure
            ' surfaces as an exception thrown from Invoke.
            Dim results() As Object = Me.Invoke("AddPerformanceBookToRole", New Object() {PBId, RoleId, cert})
            ' Invoke returns one element per out value, with the return value first. If the
            ' response carries no value, CType of Nothing to String gives Nothing rather than
            ' throwing, so callers should expect a Nothing reply.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that starts the call with no user state. The completion event's
        ''' UserState is then Nothing, so concurrent calls of this operation cannot be told apart by
        ''' state.
        ''' </summary>
        Public Overloads Sub AddPerformanceBookToRoleAsync(ByVal PBId As Integer, ByVal RoleId As Integer, ByVal cert As String)
            Me.AddPerformanceBookToRoleAsync(PBId, RoleId, cert, Nothing)
        End Sub
        
        Public Overloads Sub AddPerformanceBookToRoleAsync(ByVal PBId As Integer, ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The callback delegate is created on the first async call and reused for the life of
            ' the proxy instance. Every AddPerformanceBookToRole call made through this instance
            ' therefore completes through the same handler.
            If (Me.AddPerformanceBookToRoleOperationCompleted Is Nothing) Then
                Me.AddPerformanceBookToRoleOperationCompleted = AddressOf Me.OnAddPerformanceBookToRoleOperationCompleted
            End If
            ' InvokeAsync returns at once. The reply is delivered later to the stored callback on
            ' the synchronization context captured when the call began, so a call from a UI thread
            ' raises its event on that thread. A distinct userState lets the caller match events
            ' to calls and cancel one pending call through CancelAsync.
            Me.InvokeAsync("AddPerformanceBookToRole", New Object() {PBId, RoleId, cert}, Me.AddPerformanceBookToRoleOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddPerformanceBookToRoleOperationCompleted(ByVal arg As Object)
            ' With no subscriber to AddPerformanceBookToRoleCompleted, the finished call has no
            ' visible effect, even if the server reported an error.
            If (Not (Me.AddPerformanceBookToRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A new event-arguments object is built for each completion, carrying the raw
                ' Results array, the error, the cancellation flag and the caller's original user
                ' state.
                RaiseEvent AddPerformanceBookToRoleCompleted(Me, New AddPerformanceBookToRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same request shape as AddPerformanceBookToRole, with a separate SOAP action, so the
        ''' server tells the two operations apart by action and wrapper name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemovePerformanceBookFromRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemovePerformanceBookFromRole(ByVal PBId As Integer, ByVal RoleId As Integer, ByVal cert As String) As String
            ' Argument order PBId, RoleId, cert must match the parameter order of this function,
            ' as Invoke maps array positions to the declared parameters.
            Dim results() As Object = Me.Invoke("RemovePerformanceBookFromRole", New Object() {PBId, RoleId, cert})
            ' A String reply is returned as sent. Any success or failure convention inside that
            ' text is decided by the server, not checked here.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RemovePerformanceBookFromRoleAsync(ByVal PBId As Integer, ByVal RoleId As Integer, ByVal cert As String)
            Me.RemovePerformanceBookFromRoleAsync(PBId, RoleId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Shares the lazy-callback pattern. Only the first call creates the delegate, so later
        ''' calls allocate nothing beyond the argument array and the request.
        ''' </summary>
        Public Overloads Sub RemovePerformanceBookFromRoleAsync(ByVal PBId As Integer, ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.RemovePerformanceBookFromRoleOperationCompleted Is Nothing) Then
                Me.RemovePerformanceBookFromRoleOperationCompleted = AddressOf Me.OnRemovePerformanceBookFromRoleOperationCompleted
            End If
            ' The array order matches the synchronous overload, so both paths produce the same
            ' request body for the same inputs.
            Me.InvokeAsync("RemovePerformanceBookFromRole", New Object() {PBId, RoleId, cert}, Me.RemovePerformanceBookFromRoleOperationCompleted, userState)
        End Sub
        
        Private Sub OnRemovePerformanceBookFromRoleOperationCompleted(ByVal arg As Object)
            ' Handlers attached after this check runs miss this completion; only subscribers
            ' present when the reply arrives are notified.
            If (Not (Me.RemovePerformanceBookFromRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemovePerformanceBookFromRoleCompleted(Me, New RemovePerformanceBookFromRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only a book id and cert, so the wrapper element carries two child elements instead
        ''' of three.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemovePerformanceBookFromAllRoles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemovePerformanceBookFromAllRoles(ByVal PBId As Integer, ByVal cert As String) As String
            ' The two-element array must keep PBId before cert. Swapping them would still compile,
            ' because the array holds Object, but the first element would no longer match the
            ' Integer parameter the serializer expects.
            Dim results() As Object = Me.Invoke("RemovePerformanceBookFromAllRoles", New Object() {PBId, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RemovePerformanceBookFromAllRolesAsync(ByVal PBId As Integer, ByVal cert As String)
            ' Passing Nothing selects the state-free form of the four-argument overload below.
            Me.RemovePerformanceBookFromAllRolesAsync(PBId, cert, Nothing)
        End Sub
        
        Public Overloads Sub RemovePerformanceBookFromAllRolesAsync(ByVal PBId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.RemovePerformanceBookFromAllRolesOperationCompleted Is Nothing) Then
                Me.RemovePerformanceBookFromAllRolesOperationCompleted = AddressOf Me.OnRemovePerformanceBookFromAllRolesOperationCompleted
            End If
            ' The delegate stored on the instance, not a fresh one, is passed here, which is why
            ' the lazy assignment above must run first.
            Me.InvokeAsync("RemovePerformanceBookFromAllRoles", New Object() {PBId, cert}, Me.RemovePerformanceBookFromAllRolesOperationCompleted, userState)
        End Sub
        
        Private Sub OnRemovePerformanceBookFromAllRolesOperationCompleted(ByVal arg As Object)
            ' The same null guard as the other handlers: no subscriber means no event arguments
            ' and no notification.
            If (Not (Me.RemovePerformanceBookFromAllRolesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemovePerformanceBookFromAllRolesCompleted(Me, New RemovePerformanceBookFromAllRolesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The role-centred counterpart of RemovePerformanceBookFromAllRoles; it sends a role id
        ''' where that operation sends a book id.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveRoleFromAllPerformanceBooks", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveRoleFromAllPerformanceBooks(ByVal RoleId As Integer, ByVal cert As String) As String
            ' RoleId is sent as the first child element of the wrapper, so the service must read
            ' it by that name and position.
            Dim results() As Object = Me.Invoke("RemoveRoleFromAllPerformanceBooks", New Object() {RoleId, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RemoveRoleFromAllPerformanceBooksAsync(ByVal RoleId As Integer, ByVal cert As String)
            ' Starts the role-wide removal without a user state; the result arrives only through
            ' RemoveRoleFromAllPerformanceBooksCompleted.
            Me.RemoveRoleFromAllPerformanceBooksAsync(RoleId, cert, Nothing)
        End Sub
        
        Public Overloads Sub RemoveRoleFromAllPerformanceBooksAsync(ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.RemoveRoleFromAllPerformanceBooksOperationCompleted Is Nothing) Then
                Me.RemoveRoleFromAllPerformanceBooksOperationCompleted = AddressOf Me.OnRemoveRoleFromAllPerformanceBooksOperationCompleted
            End If
            ' Nothing is returned from this Sub. Callers who need the server's String reply must
            ' read it from the completed event's arguments.
            Me.InvokeAsync("RemoveRoleFromAllPerformanceBooks", New Object() {RoleId, cert}, Me.RemoveRoleFromAllPerformanceBooksOperationCompleted, userState)
        End Sub
        
        Private Sub OnRemoveRoleFromAllPerformanceBooksOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveRoleFromAllPerformanceBooksCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveRoleFromAllPerformanceBooksCompleted(Me, New RemoveRoleFromAllPerformanceBooksCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns a System.Data.DataSet, which the serializer reads back together with its schema,
        ''' so callers get typed tables without a separate contract.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRolesForPerformanceBook", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRolesForPerformanceBook(ByVal PBId As Integer, ByVal cert As String) As System.Data.DataSet
            ' The blocking call waits for the whole DataSet to arrive and deserialize before
            ' returning, so large role lists block the calling thread for that time.
            Dim results() As Object = Me.Invoke("GetRolesForPerformanceBook", New Object() {PBId, cert})
            ' If the reply holds no DataSet, this cast yields Nothing. Callers should test for
            ' Nothing before reading Tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetRolesForPerformanceBookAsync(ByVal PBId As Integer, ByVal cert As String)
            Me.GetRolesForPerformanceBookAsync(PBId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetRolesForPerformanceBookAsync(ByVal PBId As Integer, ByVal cert As String, ByVal userState As Object)
            ' First use of this operation on the instance wires
            ' OnGetRolesForPerformanceBookOperationCompleted as its callback. The GetProfiles,
            ' SetPerformanceBookRoles and other operations each keep their own delegate.
            If (Me.GetRolesForPerformanceBookOperationCompleted Is Nothing) Then
                Me.GetRolesForPerformanceBookOperationCompleted = AddressOf Me.OnGetRolesForPerformanceBookOperationCompleted
            End If
            Me.InvokeAsync("GetRolesForPerformanceBook", New Object() {PBId, cert}, Me.GetRolesForPerformanceBookOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRolesForPerformanceBookOperationCompleted(ByVal arg As Object)
            ' Each operation checks only its own event's backing field, so a handler on one
            ' operation's event never receives another operation's results.
            If (Not (Me.GetRolesForPerformanceBookCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRolesForPerformanceBookCompleted(Me, New GetRolesForPerformanceBookCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up books by user id rather than role id; the same cert string rides along as the
        ''' last argument, as in every other call here.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPerformanceBooksUserHasAccessTo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPerformanceBooksUserHasAccessTo(ByVal UserId As Integer, ByVal cert As String) As System.Data.DataSet
            ' UserId is sent as an Integer element named UserId in the wrapper.
            Dim results() As Object = Me.Invoke("GetPerformanceBooksUserHasAccessTo", New Object() {UserId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetPerformanceBooksUserHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String)
            Me.GetPerformanceBooksUserHasAccessToAsync(UserId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetPerformanceBooksUserHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetPerformanceBooksUserHasAccessToOperationCompleted Is Nothing) Then
                Me.GetPerformanceBooksUserHasAccessToOperationCompleted = AddressOf Me.OnGetPerformanceBooksUserHasAccessToOperationCompleted
            End If
            Me.InvokeAsync("GetPerformanceBooksUserHasAccessTo", New Object() {UserId, cert}, Me.GetPerformanceBooksUserHasAccessToOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPerformanceBooksUserHasAccessToOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPerformanceBooksUserHasAccessToCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPerformanceBooksUserHasAccessToCompleted(Me, New GetPerformanceBooksUserHasAccessToCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the DataSet variant above, this returns a bare Object array of ids. Each
        ''' element's runtime type comes from how the serializer reads the reply, so callers must
        ''' convert elements themselves.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPerformanceBookIDsUserHasAccessTo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPerformanceBookIDsUserHasAccessTo(ByVal UserId As Integer, ByVal cert As String) As Object()
            Dim results() As Object = Me.Invoke("GetPerformanceBookIDsUserHasAccessTo", New Object() {UserId, cert})
            ' The first result is cast to Object(). A reply with no array gives Nothing, not an
            ' empty array, so a loop over the result needs a Nothing check.
            Return CType(results(0),Object())
        End Function
        
        Public Overloads Sub GetPerformanceBookIDsUserHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String)
            Me.GetPerformanceBookIDsUserHasAccessToAsync(UserId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The user state passed here is handed back unchanged in the completed event, letting the
        ''' caller tie an id list to the request that asked for it.
        ''' </summary>
        Public Overloads Sub GetPerformanceBookIDsUserHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetPerformanceBookIDsUserHasAccessToOperationCompleted Is Nothing) Then
                Me.GetPerformanceBookIDsUserHasAccessToOperationCompleted = AddressOf Me.OnGetPerformanceBookIDsUserHasAccessToOperationCompleted
            End If
            Me.InvokeAsync("GetPerformanceBookIDsUserHasAccessTo", New Object() {UserId, cert}, Me.GetPerformanceBookIDsUserHasAccessToOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPerformanceBookIDsUserHasAccessToOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPerformanceBookIDsUserHasAccessToCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPerformanceBookIDsUserHasAccessToCompleted(Me, New GetPerformanceBookIDsUserHasAccessToCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same signature and return shape as GetPerformanceBookIDsUserHasAccessTo. Only the SOAP
        ''' action and wrapper name differ, so the server alone decides how the two results differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPerformanceBookIDsDesignerHasAccessTo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPerformanceBookIDsDesignerHasAccessTo(ByVal UserId As Integer, ByVal cert As String) As Object()
            ' The operation name string is the only thing separating this request from the user
            ' variant; a copy-paste slip here would silently call the other operation.
            Dim results() As Object = Me.Invoke("GetPerformanceBookIDsDesignerHasAccessTo", New Object() {UserId, cert})
            Return CType(results(0),Object())
        End Function
        
        Public Overloads Sub GetPerformanceBookIDsDesignerHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String)
            Me.GetPerformanceBookIDsDesignerHasAccessToAsync(UserId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetPerformanceBookIDsDesignerHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetPerformanceBookIDsDesignerHasAccessToOperationCompleted Is Nothing) Then
                Me.GetPerformanceBookIDsDesignerHasAccessToOperationCompleted = AddressOf Me.OnGetPerformanceBookIDsDesignerHasAccessToOperationCompleted
            End If
            Me.InvokeAsync("GetPerformanceBookIDsDesignerHasAccessTo", New Object() {UserId, cert}, Me.GetPerformanceBookIDsDesignerHasAccessToOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPerformanceBookIDsDesignerHasAccessToOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPerformanceBookIDsDesignerHasAccessToCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPerformanceBookIDsDesignerHasAccessToCompleted(Me, New GetPerformanceBookIDsDesignerHasAccessToCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Also returns Object(); with Option Strict Off, elements can be used late-bound without
        ''' casts, but member lookups then fail only at run time.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPerformanceBookLocationsDesignerHasAccessTo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPerformanceBookLocationsDesignerHasAccessTo(ByVal UserId As Integer, ByVal cert As String) As Object()
            ' Argument order UserId, cert matches the signature, as in the other two-argument
            ' lookups.
            Dim results() As Object = Me.Invoke("GetPerformanceBookLocationsDesignerHasAccessTo", New Object() {UserId, cert})
            Return CType(results(0),Object())
        End Function
        
        Public Overloads Sub GetPerformanceBookLocationsDesignerHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String)
            Me.GetPerformanceBookLocationsDesignerHasAccessToAsync(UserId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetPerformanceBookLocationsDesignerHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetPerformanceBookLocationsDesignerHasAccessToOperationCompleted Is Nothing) Then
                Me.GetPerformanceBookLocationsDesignerHasAccessToOperationCompleted = AddressOf Me.OnGetPerformanceBookLocationsDesignerHasAccessToOperationCompleted
            End If
            Me.InvokeAsync("GetPerformanceBookLocationsDesignerHasAccessTo", New Object() {UserId, cert}, Me.GetPerformanceBookLocationsDesignerHasAccessToOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPerformanceBookLocationsDesignerHasAccessToOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPerformanceBookLocationsDesignerHasAccessToCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPerformanceBookLocationsDesignerHasAccessToCompleted(Me, New GetPerformanceBookLocationsDesignerHasAccessToCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Inverse lookup of GetRolesForPerformanceBook: it takes a role id and returns the books
        ''' assigned to it as a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPerformanceBooksInRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPerformanceBooksInRole(ByVal RoleId As Integer, ByVal cert As String) As System.Data.DataSet
            ' RoleId is serialized first, under the element name RoleId, taken from the parameter.
            Dim results() As Object = Me.Invoke("GetPerformanceBooksInRole", New Object() {RoleId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetPerformanceBooksInRoleAsync(ByVal RoleId As Integer, ByVal cert As String)
            Me.GetPerformanceBooksInRoleAsync(RoleId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field for this operation is independent of the others, so starting this
        ''' call does not disturb pending calls of other operations.
        ''' </summary>
        Public Overloads Sub GetPerformanceBooksInRoleAsync(ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetPerformanceBooksInRoleOperationCompleted Is Nothing) Then
                Me.GetPerformanceBooksInRoleOperationCompleted = AddressOf Me.OnGetPerformanceBooksInRoleOperationCompleted
            End If
            Me.InvokeAsync("GetPerformanceBooksInRole", New Object() {RoleId, cert}, Me.GetPerformanceBooksInRoleOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPerformanceBooksInRoleOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPerformanceBooksInRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPerformanceBooksInRoleCompleted(Me, New GetPerformanceBooksInRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a whole array of role ids for one book in one request and returns a DataSet, so a
        ''' single round trip carries both the change and the server's reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetPerformanceBookRoles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetPerformanceBookRoles(ByVal PBId As Integer, ByVal RoleIds() As Object, ByVal cert As String) As System.Data.DataSet
            ' RoleIds is placed in the argument array as one element, the array itself, so the
            ' wrapper gets one repeated-item child for it. Each item must be a type the XML
            ' serializer can write, such as Integer, or serialization throws before the request is
            ' sent.
            Dim results() As Object = Me.Invoke("SetPerformanceBookRoles", New Object() {PBId, RoleIds, cert})
            ' The DataSet is whatever the server returns after applying the change; this cast does
            ' not check which tables it holds.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub SetPerformanceBookRolesAsync(ByVal PBId As Integer, ByVal RoleIds() As Object, ByVal cert As String)
            Me.SetPerformanceBookRolesAsync(PBId, RoleIds, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The RoleIds array is passed by reference into the request array. Changing it after this
        ''' call returns but before the request is serialized may change what is sent.
        ''' </summary>
        Public Overloads Sub SetPerformanceBookRolesAsync(ByVal PBId As Integer, ByVal RoleIds() As Object, ByVal cert As String, ByVal userState As Object)
            If (Me.SetPerformanceBookRolesOperationCompleted Is Nothing) Then
                Me.SetPerformanceBookRolesOperationCompleted = AddressOf Me.OnSetPerformanceBookRolesOperationCompleted
            End If
            Me.InvokeAsync("SetPerformanceBookRoles", New Object() {PBId, RoleIds, cert}, Me.SetPerformanceBookRolesOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetPerformanceBookRolesOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetPerformanceBookRolesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetPerformanceBookRolesCompleted(Me, New SetPerformanceBookRolesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Mirror of SetPerformanceBookRoles: one role and an array of book ids.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetRoleForPerformanceBooks", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetRoleForPerformanceBooks(ByVal RoleId As Integer, ByVal PBIds() As Object, ByVal cert As String) As System.Data.DataSet
            ' PBIds goes in as a single element holding the whole array, in the second position,
            ' matching the signature.
            Dim results() As Object = Me.Invoke("SetRoleForPerformanceBooks", New Object() {RoleId, PBIds, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub SetRoleForPerformanceBooksAsync(ByVal RoleId As Integer, ByVal PBIds() As Object, ByVal cert As String)
            Me.SetRoleForPerformanceBooksAsync(RoleId, PBIds, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy-callback rule as every other async overload; the delegate is created once and
        ''' kept for later calls.
        ''' </summary>
        Public Overloads Sub SetRoleForPerformanceBooksAsync(ByVal RoleId As Integer, ByVal PBIds() As Object, ByVal cert As String, ByVal userState As Object)
            If (Me.SetRoleForPerformanceBooksOperationCompleted Is Nothing) Then
                Me.SetRoleForPerformanceBooksOperationCompleted = AddressOf Me.OnSetRoleForPerformanceBooksOperationCompleted
            End If
            Me.InvokeAsync("SetRoleForPerformanceBooks", New Object() {RoleId, PBIds, cert}, Me.SetRoleForPerformanceBooksOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetRoleForPerformanceBooksOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetRoleForPerformanceBooksCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetRoleForPerformanceBooksCompleted(Me, New SetRoleForPerformanceBooksCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only operation here with no id argument; cert alone forms the request body.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfiles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfiles(ByVal cert As String) As System.Data.DataSet
            ' A one-element argument array still has to be passed, since Invoke always expects one
            ' slot per declared parameter.
            Dim results() As Object = Me.Invoke("GetProfiles", New Object() {cert})
            ' Returns Nothing if the reply has no DataSet, which callers must handle before
            ' reading profile tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetProfilesAsync(ByVal cert As String)
            Me.GetProfilesAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Two or more pending GetProfiles calls need distinct userState values to be matched to
        ''' their events or cancelled one by one.
        ''' </summary>
        Public Overloads Sub GetProfilesAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetProfilesOperationCompleted Is Nothing) Then
                Me.GetProfilesOperationCompleted = AddressOf Me.OnGetProfilesOperationCompleted
            End If
            ' The call is queued and this Sub returns immediately; the profiles arrive only
            ' through GetProfilesCompleted.
            Me.InvokeAsync("GetProfiles", New Object() {cert}, Me.GetProfilesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetProfilesOperationCompleted(ByVal arg As Object)
            ' As in the other handlers, a missing subscriber means the fetched profiles and any
            ' error are discarded.
            If (Not (Me.GetProfilesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied straight from the library's
                ' completion data; no result is read or checked here.
                RaiseEvent GetProfilesCompleted(Me, New GetProfilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
