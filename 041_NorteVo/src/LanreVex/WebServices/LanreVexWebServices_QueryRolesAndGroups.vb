' Client-side SOAP proxy calls that read and change links between queries and roles, groups and
' users on a remote web service. Each operation has a blocking method and a pair of Async
' overloads. The blocking method packs its arguments into an object array, sends it through the
' inherited Invoke and casts the first result. The Async overloads hand the same array to
' InvokeAsync with a completion callback that is cached per operation. That callback turns the
' base class's completion data into a typed event, raised only when a handler is attached.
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
        
        ''' <summary>
        ''' The action string, the two namespaces, literal use and wrapped style must match what the
        ''' server publishes. In wrapped style each parameter becomes a child element named after
        ''' the VB parameter, so renaming QueryId or cert here changes the XML sent and the server
        ''' may no longer bind it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRolesForQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRolesForQuery(ByVal QueryId As Integer, ByVal cert As String) As System.Data.DataSet
            ' The array order is the order the values are written into the request, so it has to
            ' follow the parameter list above. Invoke blocks until the reply arrives, and a server
            ' fault surfaces here as an exception instead of a return value.
            Dim results() As Object = Me.Invoke("GetRolesForQuery", New Object() {QueryId, cert})
            ' Invoke returns the reply's out values, with the return value in slot 0. A missing
            ' result comes back as Nothing, and CType passes Nothing through, so callers must
            ' check for it.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' This overload only forwards with a Nothing userState. A caller that needs to tell
        ''' several outstanding GetRolesForQuery calls apart, or cancel one through the inherited
        ''' CancelAsync, should use the overload that takes userState.
        ''' </summary>
        Public Overloads Sub GetRolesForQueryAsync(ByVal QueryId As Integer, ByVal cert As String)
            Me.GetRolesForQueryAsync(QueryId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' This method returns at once and the reply is delivered later through the
        ''' GetRolesForQueryCompleted event. userState is passed through untouched and comes back on
        ''' the event arguments.
        ''' </summary>
        Public Overloads Sub GetRolesForQueryAsync(ByVal QueryId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created on first use and kept in the field, so later calls on the
            ' same proxy reuse one callback instead of allocating a new one each time.
            If (Me.GetRolesForQueryOperationCompleted Is Nothing) Then
                Me.GetRolesForQueryOperationCompleted = AddressOf Me.OnGetRolesForQueryOperationCompleted
            End If
            ' The argument array is built the same way as in the blocking method. The framework
            ' later invokes the cached callback with an InvokeCompletedEventArgs holding the
            ' results, any error, the cancelled flag and the userState.
            Me.InvokeAsync("GetRolesForQuery", New Object() {QueryId, cert}, Me.GetRolesForQueryOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The argument is typed Object because the base class delivers completions through a
        ''' general-purpose callback. It is always cast to InvokeCompletedEventArgs before use.
        ''' </summary>
        Private Sub OnGetRolesForQueryOperationCompleted(ByVal arg As Object)
            ' GetRolesForQueryCompletedEvent is the hidden delegate field VB creates for the
            ' GetRolesForQueryCompleted event. If nothing has subscribed, the reply is dropped
            ' here, including any error it carries, so an unsubscribed async call fails silently.
            If (Not (Me.GetRolesForQueryCompletedEvent) Is Nothing) Then
                ' Option Strict Off would allow an implicit conversion, but the explicit CType
                ' makes the expected runtime type clear and fails fast if a different type
                ' arrives.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results array, error, cancelled flag and userState are repackaged into
                ' the operation-specific args type. That type is what gives handlers a typed view
                ' of the DataSet, and that view is only meaningful when Error is Nothing and
                ' Cancelled is False.
                RaiseEvent GetRolesForQueryCompleted(Me, New GetRolesForQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This uses the same binding settings as the other operations. Only the action name and
        ''' the wrapped element name differ, and the single integer is sent as a RoleId element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQueriesInRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQueriesInRole(ByVal RoleId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Here the integer is a role id rather than a query id, so swapping the two in a
            ' caller compiles fine but asks the server a different question.
            Dim results() As Object = Me.Invoke("GetQueriesInRole", New Object() {RoleId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' This forwards with no userState, so the completion event cannot tell this call apart
        ''' from another GetQueriesInRole call made at the same time.
        ''' </summary>
        Public Overloads Sub GetQueriesInRoleAsync(ByVal RoleId As Integer, ByVal cert As String)
            Me.GetQueriesInRoleAsync(RoleId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback for GetQueriesInRole is cached separately from the other operations. Each
        ''' operation's completion therefore raises only its own event.
        ''' </summary>
        Public Overloads Sub GetQueriesInRoleAsync(ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetQueriesInRoleOperationCompleted Is Nothing) Then
                Me.GetQueriesInRoleOperationCompleted = AddressOf Me.OnGetQueriesInRoleOperationCompleted
            End If
            Me.InvokeAsync("GetQueriesInRole", New Object() {RoleId, cert}, Me.GetQueriesInRoleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' When no handler is attached, completion does nothing; otherwise
        ''' GetQueriesInRoleCompleted is raised with the repackaged results.
        ''' </summary>
        Private Sub OnGetQueriesInRoleOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetQueriesInRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetQueriesInRoleCompleted(Me, New GetQueriesInRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' RoleIds is declared as an Object array, so each element is written with its own runtime
        ''' type marker. For example, SetQueryRoles(7, New Object() {1, 2}, cert) sends the integer
        ''' 7, a two-item array and the cert string, in that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetQueryRoles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetQueryRoles(ByVal QueryId As Integer, ByVal RoleIds() As Object, ByVal cert As String) As System.Data.DataSet
            ' The RoleIds array is sent as a single value in the middle slot, not spread across
            ' slots, so the outer array still has exactly three entries matching the three
            ' parameters.
            Dim results() As Object = Me.Invoke("SetQueryRoles", New Object() {QueryId, RoleIds, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' This forwards to the four-argument overload with Nothing as userState, keeping QueryId,
        ''' RoleIds and cert in the same order.
        ''' </summary>
        Public Overloads Sub SetQueryRolesAsync(ByVal QueryId As Integer, ByVal RoleIds() As Object, ByVal cert As String)
            Me.SetQueryRolesAsync(QueryId, RoleIds, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The RoleIds array is held by reference until the request is written, so changing its
        ''' contents right after this call returns can affect what is sent.
        ''' </summary>
        Public Overloads Sub SetQueryRolesAsync(ByVal QueryId As Integer, ByVal RoleIds() As Object, ByVal cert As String, ByVal userState As Object)
            If (Me.SetQueryRolesOperationCompleted Is Nothing) Then
                Me.SetQueryRolesOperationCompleted = AddressOf Me.OnSetQueryRolesOperationCompleted
            End If
            Me.InvokeAsync("SetQueryRoles", New Object() {QueryId, RoleIds, cert}, Me.SetQueryRolesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This raises SetQueryRolesCompleted only when a handler exists. A cancelled or failed
        ''' call reaches the handler the same way as a successful one, differing only in the Error
        ''' and Cancelled values.
        ''' </summary>
        Private Sub OnSetQueryRolesOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetQueryRolesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetQueryRolesCompleted(Me, New SetQueryRolesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This mirrors SetQueryRoles with the roles of the two ids reversed: one RoleId and an
        ''' Object array of QueryIds, bound under the SetRoleForQueries action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetRoleForQueries", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetRoleForQueries(ByVal RoleId As Integer, ByVal QueryIds() As Object, ByVal cert As String) As System.Data.DataSet
            ' Argument order is RoleId, then QueryIds, then cert. Reordering this array without
            ' reordering the parameters would put values under the wrong element names.
            Dim results() As Object = Me.Invoke("SetRoleForQueries", New Object() {RoleId, QueryIds, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub SetRoleForQueriesAsync(ByVal RoleId As Integer, ByVal QueryIds() As Object, ByVal cert As String)
            Me.SetRoleForQueriesAsync(RoleId, QueryIds, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The lazy creation of the callback only works because the field stays set for the proxy's
        ''' lifetime. Clearing it elsewhere just causes it to be recreated on the next call.
        ''' </summary>
        Public Overloads Sub SetRoleForQueriesAsync(ByVal RoleId As Integer, ByVal QueryIds() As Object, ByVal cert As String, ByVal userState As Object)
            If (Me.SetRoleForQueriesOperationCompleted Is Nothing) Then
                Me.SetRoleForQueriesOperationCompleted = AddressOf Me.OnSetRoleForQueriesOperationCompleted
            End If
            Me.InvokeAsync("SetRoleForQueries", New Object() {RoleId, QueryIds, cert}, Me.SetRoleForQueriesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This unwraps the base class's completion data and raises SetRoleForQueriesCompleted when
        ''' subscribed; otherwise the outcome is discarded.
        ''' </summary>
        Private Sub OnSetRoleForQueriesOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetRoleForQueriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetRoleForQueriesCompleted(Me, New SetRoleForQueriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The request carries a UserId element instead of a query or role id. The reply is read as
        ''' a DataSet, like the other Get operations that return tables.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQueriesUserHasAccessTo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQueriesUserHasAccessTo(ByVal UserId As Integer, ByVal cert As String) As System.Data.DataSet
            ' The two-slot array holds UserId then cert, matching the wrapped element order the
            ' server expects.
            Dim results() As Object = Me.Invoke("GetQueriesUserHasAccessTo", New Object() {UserId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetQueriesUserHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String)
            Me.GetQueriesUserHasAccessToAsync(UserId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is not inspected here; it is returned unchanged on
        ''' GetQueriesUserHasAccessToCompletedEventArgs so the handler can match the reply to its
        ''' request.
        ''' </summary>
        Public Overloads Sub GetQueriesUserHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetQueriesUserHasAccessToOperationCompleted Is Nothing) Then
                Me.GetQueriesUserHasAccessToOperationCompleted = AddressOf Me.OnGetQueriesUserHasAccessToOperationCompleted
            End If
            Me.InvokeAsync("GetQueriesUserHasAccessTo", New Object() {UserId, cert}, Me.GetQueriesUserHasAccessToOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The delegate check and the cast follow the same steps as every other completion handler
        ''' in this class; only the raised event and args type differ.
        ''' </summary>
        Private Sub OnGetQueriesUserHasAccessToOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetQueriesUserHasAccessToCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetQueriesUserHasAccessToCompleted(Me, New GetQueriesUserHasAccessToCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike the DataSet operations, the reply here is deserialized as an Object array. Each
        ''' element's runtime type comes from the type markers in the XML, so callers should not
        ''' assume the elements are Integer without checking.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQueryIDsUserHasAccessTo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQueryIDsUserHasAccessTo(ByVal UserId As Integer, ByVal cert As String) As Object()
            Dim results() As Object = Me.Invoke("GetQueryIDsUserHasAccessTo", New Object() {UserId, cert})
            ' The cast requires slot 0 to hold an Object array or Nothing. An empty server list
            ' gives a zero-length array or Nothing depending on how the reply is encoded, so
            ' callers should handle both.
            Return CType(results(0),Object())
        End Function
        
        Public Overloads Sub GetQueryIDsUserHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String)
            Me.GetQueryIDsUserHasAccessToAsync(UserId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' This is the asynchronous form of GetQueryIDsUserHasAccessTo. Its callback is cached once
        ''' in its own field and reused for every later call.
        ''' </summary>
        Public Overloads Sub GetQueryIDsUserHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetQueryIDsUserHasAccessToOperationCompleted Is Nothing) Then
                Me.GetQueryIDsUserHasAccessToOperationCompleted = AddressOf Me.OnGetQueryIDsUserHasAccessToOperationCompleted
            End If
            Me.InvokeAsync("GetQueryIDsUserHasAccessTo", New Object() {UserId, cert}, Me.GetQueryIDsUserHasAccessToOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' When GetQueryIDsUserHasAccessToCompleted has handlers, the Object-array result reaches
        ''' them through the typed args built here.
        ''' </summary>
        Private Sub OnGetQueryIDsUserHasAccessToOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetQueryIDsUserHasAccessToCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetQueryIDsUserHasAccessToCompleted(Me, New GetQueryIDsUserHasAccessToCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This has the same parameter shape and Object-array result as GetQueryIDsUserHasAccessTo
        ''' but is bound to a different action, so the two calls reach distinct server operations
        ''' even though their signatures are identical.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQueryIDsDesignerHasAccessTo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQueryIDsDesignerHasAccessTo(ByVal UserId As Integer, ByVal cert As String) As Object()
            Dim results() As Object = Me.Invoke("GetQueryIDsDesignerHasAccessTo", New Object() {UserId, cert})
            ' As in the sibling operation, slot 0 is cast to an Object array and a null result
            ' passes through as Nothing.
            Return CType(results(0),Object())
        End Function
        
        Public Overloads Sub GetQueryIDsDesignerHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String)
            Me.GetQueryIDsDesignerHasAccessToAsync(UserId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState travels with the request only on the client side; it is never sent to the
        ''' server and is handed back on completion.
        ''' </summary>
        Public Overloads Sub GetQueryIDsDesignerHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetQueryIDsDesignerHasAccessToOperationCompleted Is Nothing) Then
                Me.GetQueryIDsDesignerHasAccessToOperationCompleted = AddressOf Me.OnGetQueryIDsDesignerHasAccessToOperationCompleted
            End If
            Me.InvokeAsync("GetQueryIDsDesignerHasAccessTo", New Object() {UserId, cert}, Me.GetQueryIDsDesignerHasAccessToOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' With no subscriber, completion is a no-op; otherwise it raises
        ''' GetQueryIDsDesignerHasAccessToCompleted with the unwrapped results.
        ''' </summary>
        Private Sub OnGetQueryIDsDesignerHasAccessToOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetQueryIDsDesignerHasAccessToCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetQueryIDsDesignerHasAccessToCompleted(Me, New GetQueryIDsDesignerHasAccessToCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The request is bound to the GetQueryLocationsDesignerHasAccessTo action and the reply is
        ''' read as an untyped Object array. The element types depend entirely on the server's
        ''' reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQueryLocationsDesignerHasAccessTo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQueryLocationsDesignerHasAccessTo(ByVal UserId As Integer, ByVal cert As String) As Object()
            Dim results() As Object = Me.Invoke("GetQueryLocationsDesignerHasAccessTo", New Object() {UserId, cert})
            ' Slot 0 is cast to an Object array, so a reply of any other type fails with an
            ' InvalidCastException here rather than later.
            Return CType(results(0),Object())
        End Function
        
        Public Overloads Sub GetQueryLocationsDesignerHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String)
            Me.GetQueryLocationsDesignerHasAccessToAsync(UserId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Calls on this proxy with different operations can be outstanding at once, because each
        ''' has its own cached callback and event.
        ''' </summary>
        Public Overloads Sub GetQueryLocationsDesignerHasAccessToAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetQueryLocationsDesignerHasAccessToOperationCompleted Is Nothing) Then
                Me.GetQueryLocationsDesignerHasAccessToOperationCompleted = AddressOf Me.OnGetQueryLocationsDesignerHasAccessToOperationCompleted
            End If
            Me.InvokeAsync("GetQueryLocationsDesignerHasAccessTo", New Object() {UserId, cert}, Me.GetQueryLocationsDesignerHasAccessToOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This converts the completion data and raises
        ''' GetQueryLocationsDesignerHasAccessToCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnGetQueryLocationsDesignerHasAccessToOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetQueryLocationsDesignerHasAccessToCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetQueryLocationsDesignerHasAccessToCompleted(Me, New GetQueryLocationsDesignerHasAccessToCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GroupId is a String here, while query and role ids are Integers, so a group is
        ''' identified by text on the wire. The reply is a single string rather than a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddQueryToGroup", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddQueryToGroup(ByVal QueryId As Integer, ByVal GroupId As String, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("AddQueryToGroup", New Object() {QueryId, GroupId, cert})
            ' The reply is cast to String, so a missing value yields Nothing, which is not the
            ' same as an empty string; callers must check for both if they test the reply.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub AddQueryToGroupAsync(ByVal QueryId As Integer, ByVal GroupId As String, ByVal cert As String)
            Me.AddQueryToGroupAsync(QueryId, GroupId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The argument array and its order (QueryId, GroupId, cert) are the same as in the
        ''' blocking AddQueryToGroup.
        ''' </summary>
        Public Overloads Sub AddQueryToGroupAsync(ByVal QueryId As Integer, ByVal GroupId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.AddQueryToGroupOperationCompleted Is Nothing) Then
                Me.AddQueryToGroupOperationCompleted = AddressOf Me.OnAddQueryToGroupOperationCompleted
            End If
            Me.InvokeAsync("AddQueryToGroup", New Object() {QueryId, GroupId, cert}, Me.AddQueryToGroupOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This raises AddQueryToGroupCompleted with the string result wrapped in typed args, or
        ''' does nothing when unsubscribed.
        ''' </summary>
        Private Sub OnAddQueryToGroupOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddQueryToGroupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddQueryToGroupCompleted(Me, New AddQueryToGroupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This takes the same parameters as AddQueryToGroup and returns a String, but it is bound
        ''' to the RemoveQueryFromGroup action, so only the action string and element name separate
        ''' adding from removing.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveQueryFromGroup", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveQueryFromGroup(ByVal QueryId As Integer, ByVal GroupId As String, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("RemoveQueryFromGroup", New Object() {QueryId, GroupId, cert})
            ' The String reply is returned as is; this method attaches no meaning to its content.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RemoveQueryFromGroupAsync(ByVal QueryId As Integer, ByVal GroupId As String, ByVal cert As String)
            Me.RemoveQueryFromGroupAsync(QueryId, GroupId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback is cached per operation, so changing the handler method here affects only
        ''' RemoveQueryFromGroup completions.
        ''' </summary>
        Public Overloads Sub RemoveQueryFromGroupAsync(ByVal QueryId As Integer, ByVal GroupId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.RemoveQueryFromGroupOperationCompleted Is Nothing) Then
                Me.RemoveQueryFromGroupOperationCompleted = AddressOf Me.OnRemoveQueryFromGroupOperationCompleted
            End If
            Me.InvokeAsync("RemoveQueryFromGroup", New Object() {QueryId, GroupId, cert}, Me.RemoveQueryFromGroupOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The outcome reaches callers only through RemoveQueryFromGroupCompleted; without a
        ''' subscriber, even a server error is lost.
        ''' </summary>
        Private Sub OnRemoveQueryFromGroupOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveQueryFromGroupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveQueryFromGroupCompleted(Me, New RemoveQueryFromGroupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Only a QueryId and cert are sent, with no group. This is the two-slot counterpart of
        ''' RemoveQueryFromGroup, bound to its own action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveQueryFromAllGroups", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveQueryFromAllGroups(ByVal QueryId As Integer, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("RemoveQueryFromAllGroups", New Object() {QueryId, cert})
            ' Slot 0 is cast to String, and Nothing passes through unchanged.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RemoveQueryFromAllGroupsAsync(ByVal QueryId As Integer, ByVal cert As String)
            Me.RemoveQueryFromAllGroupsAsync(QueryId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The async form sends QueryId and cert in the same two-slot order as the blocking call.
        ''' </summary>
        Public Overloads Sub RemoveQueryFromAllGroupsAsync(ByVal QueryId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.RemoveQueryFromAllGroupsOperationCompleted Is Nothing) Then
                Me.RemoveQueryFromAllGroupsOperationCompleted = AddressOf Me.OnRemoveQueryFromAllGroupsOperationCompleted
            End If
            Me.InvokeAsync("RemoveQueryFromAllGroups", New Object() {QueryId, cert}, Me.RemoveQueryFromAllGroupsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This unwraps the completion and raises RemoveQueryFromAllGroupsCompleted when handlers
        ''' exist.
        ''' </summary>
        Private Sub OnRemoveQueryFromAllGroupsOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveQueryFromAllGroupsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveQueryFromAllGroupsCompleted(Me, New RemoveQueryFromAllGroupsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The single key sent is the String GroupId, the reverse of RemoveQueryFromAllGroups. A
        ''' String reply comes back.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveGroupFromAllQueries", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveGroupFromAllQueries(ByVal GroupId As String, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("RemoveGroupFromAllQueries", New Object() {GroupId, cert})
            ' As with the other String operations, a null reply gives Nothing to the caller.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RemoveGroupFromAllQueriesAsync(ByVal GroupId As String, ByVal cert As String)
            Me.RemoveGroupFromAllQueriesAsync(GroupId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' This method returns at once; the result, any error and the userState reach
        ''' RemoveGroupFromAllQueriesCompleted later.
        ''' </summary>
        Public Overloads Sub RemoveGroupFromAllQueriesAsync(ByVal GroupId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.RemoveGroupFromAllQueriesOperationCompleted Is Nothing) Then
                Me.RemoveGroupFromAllQueriesOperationCompleted = AddressOf Me.OnRemoveGroupFromAllQueriesOperationCompleted
            End If
            Me.InvokeAsync("RemoveGroupFromAllQueries", New Object() {GroupId, cert}, Me.RemoveGroupFromAllQueriesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The completion is dropped unless RemoveGroupFromAllQueriesCompleted has a subscriber;
        ''' otherwise typed args are built from the base class data.
        ''' </summary>
        Private Sub OnRemoveGroupFromAllQueriesOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveGroupFromAllQueriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveGroupFromAllQueriesCompleted(Me, New RemoveGroupFromAllQueriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The String GroupId is sent and a DataSet comes back. This is the group counterpart of
        ''' GetQueriesInRole, which is keyed by an integer role id.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQueriesInGroup", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQueriesInGroup(ByVal GroupId As String, ByVal cert As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetQueriesInGroup", New Object() {GroupId, cert})
            ' A reply without a DataSet in slot 0 gives Nothing, so callers must check before
            ' reading tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetQueriesInGroupAsync(ByVal GroupId As String, ByVal cert As String)
            Me.GetQueriesInGroupAsync(GroupId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState may be any object, including Nothing; it is returned on
        ''' GetQueriesInGroupCompletedEventArgs without being examined.
        ''' </summary>
        Public Overloads Sub GetQueriesInGroupAsync(ByVal GroupId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetQueriesInGroupOperationCompleted Is Nothing) Then
                Me.GetQueriesInGroupOperationCompleted = AddressOf Me.OnGetQueriesInGroupOperationCompleted
            End If
            Me.InvokeAsync("GetQueriesInGroup", New Object() {GroupId, cert}, Me.GetQueriesInGroupOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' This raises GetQueriesInGroupCompleted only when subscribed; the DataSet result is
        ''' exposed through the typed args.
        ''' </summary>
        Private Sub OnGetQueriesInGroupOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetQueriesInGroupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetQueriesInGroupCompleted(Me, New GetQueriesInGroupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This follows the shape of SetRoleForQueries but with a String GroupId. QueryIds is an
        ''' Object array whose elements are written with their own runtime type markers, and the
        ''' reply is read as a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetGroupForQueries", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetGroupForQueries(ByVal GroupId As String, ByVal QueryIds() As Object, ByVal cert As String) As System.Data.DataSet
            ' The three slots are GroupId, the QueryIds array as one value, and cert, so the array
            ' is not flattened into separate elements.
            Dim results() As Object = Me.Invoke("SetGroupForQueries", New Object() {GroupId, QueryIds, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub SetGroupForQueriesAsync(ByVal GroupId As String, ByVal QueryIds() As Object, ByVal cert As String)
            Me.SetGroupForQueriesAsync(GroupId, QueryIds, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback is created on first use and stored in its field, as for every other
        ''' operation, so repeated calls share one delegate instance.
        ''' </summary>
        Public Overloads Sub SetGroupForQueriesAsync(ByVal GroupId As String, ByVal QueryIds() As Object, ByVal cert As String, ByVal userState As Object)
            If (Me.SetGroupForQueriesOperationCompleted Is Nothing) Then
                Me.SetGroupForQueriesOperationCompleted = AddressOf Me.OnSetGroupForQueriesOperationCompleted
            End If
            ' The argument array matches the blocking SetGroupForQueries. The cached callback is
            ' run by the framework when the reply arrives, carrying userState back to it.
            Me.InvokeAsync("SetGroupForQueries", New Object() {GroupId, QueryIds, cert}, Me.SetGroupForQueriesOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
