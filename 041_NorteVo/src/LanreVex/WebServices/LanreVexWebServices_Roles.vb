' Provides the role-related half of a SOAP client proxy. It covers role lookup, creation, update
' and deletion, user membership in roles, and sharing roles with reports. A remote operation is
' reached through a blocking method, two async-start overloads and a private callback that raises
' a typed completion event. The blocking methods pack arguments into an object array in signature
' order, pass it to the inherited Invoke under the operation name, and cast the first reply
' element. The async overloads lazily cache a callback delegate in a per-operation field and pass
' it to InvokeAsync, which calls it back when the reply or error arrives. Every operation here
' takes a cert string as its last argument and forwards it unchanged.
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
        ''' Runs when an asynchronous GetUsersSharedWithOlapReport call finishes. It converts the
        ''' framework's untyped completion argument into the operation's typed event, so subscribers
        ''' receive the result, error, cancel flag and their own userState in one object.
        ''' </summary>
        Private Sub OnGetUsersSharedWithOlapReportOperationCompleted(ByVal arg As Object)
            ' GetUsersSharedWithOlapReportCompletedEvent is the event's hidden backing delegate.
            ' It is Nothing when no handler is attached, and in that case the method returns
            ' without building an event-args object.
            If (Not (Me.GetUsersSharedWithOlapReportCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback an InvokeCompletedEventArgs, so this cast is
                ' expected to succeed. Any other argument type would throw InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState pass straight through, so a failed call shows up
                ' in the event's Error property rather than as an exception thrown on this thread.
                RaiseEvent GetUsersSharedWithOlapReportCompleted(Me, New GetUsersSharedWithOlapReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRoles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetRoles(ByVal cert As String) As System.Data.DataSet
            ' Invoke locates this method's SOAP attribute by the name given and serializes the
            ' array elements as the wrapped request's children. It blocks until the reply arrives
            ' and throws if the server returns a SOAP fault or the transport fails.
            Dim results() As Object = Me.Invoke("GetRoles", New Object() {cert})
            ' Element 0 holds the deserialized return value. If the reply carries no DataSet,
            ' CType yields Nothing instead of throwing, so callers should test for Nothing before
            ' reading tables.
            Return CType(results(0), System.Data.DataSet)
        End Function

        '''<remarks/>
        Public Overloads Sub GetRolesAsync(ByVal cert As String)
            ' Passes Nothing as userState. Use the four-argument form when several GetRoles calls
            ' may be pending at once and their completions must be told apart.
            Me.GetRolesAsync(cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetRolesAsync(ByVal cert As String, ByVal userState As Object)
            ' The callback delegate is built on first use and kept in this field, so later async
            ' calls reuse the same instance instead of allocating one per request.
            If (Me.GetRolesOperationCompleted Is Nothing) Then
                Me.GetRolesOperationCompleted = AddressOf Me.OnGetRolesOperationCompleted
            End If
            ' Returns immediately without waiting for the server. The outcome arrives later in
            ' OnGetRolesOperationCompleted, and userState is handed back unchanged there so the
            ' caller can match results to requests.
            Me.InvokeAsync("GetRoles", New Object() {cert}, Me.GetRolesOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion target registered by GetRolesAsync. It raises GetRolesCompleted only when at
        ''' least one handler is attached.
        ''' </summary>
        Private Sub OnGetRolesOperationCompleted(ByVal arg As Object)
            ' RaiseEvent would already do nothing without handlers; this test only avoids
            ' allocating the args object in that case.
            If (Not (Me.GetRolesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args receive the whole Results array, whose element 0 is the DataSet
                ' that the blocking GetRoles would have returned.
                RaiseEvent GetRolesCompleted(Me, New GetRolesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRoleByName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetRoleByName(ByVal RoleName As String, ByVal cert As String) As System.Data.DataSet
            ' Invoke matches array elements to the method's parameters by position, so RoleName
            ' must come before cert. Swapping them would send cert as the role name, and no error
            ' would occur here because both are strings.
            Dim results() As Object = Me.Invoke("GetRoleByName", New Object() {RoleName, cert})
            ' As with GetRoles, a reply with no DataSet casts to Nothing rather than failing.
            Return CType(results(0), System.Data.DataSet)
        End Function

        '''<remarks/>
        Public Overloads Sub GetRoleByNameAsync(ByVal RoleName As String, ByVal cert As String)
            ' Forwards with a Nothing userState.
            Me.GetRoleByNameAsync(RoleName, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetRoleByNameAsync(ByVal RoleName As String, ByVal cert As String, ByVal userState As Object)
            ' Lazily creates and caches the callback so every GetRoleByName async call shares one
            ' delegate.
            If (Me.GetRoleByNameOperationCompleted Is Nothing) Then
                Me.GetRoleByNameOperationCompleted = AddressOf Me.OnGetRoleByNameOperationCompleted
            End If
            ' RoleName and cert are sent in the same order as the blocking form. Errors are not
            ' thrown here but reported through GetRoleByNameCompleted.
            Me.InvokeAsync("GetRoleByName", New Object() {RoleName, cert}, Me.GetRoleByNameOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Bridges the InvokeAsync completion for GetRoleByName to its public typed event.
        ''' </summary>
        Private Sub OnGetRoleByNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRoleByNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is true only if the call was cancelled before finishing. In that case
                ' subscribers should not read the result.
                RaiseEvent GetRoleByNameCompleted(Me, New GetRoleByNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRoleById", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetRoleById(ByVal RoleId As Integer, ByVal cert As String) As System.Data.DataSet
            ' RoleId is boxed into the Object array and serialized as an integer element. No range
            ' check is made here, so zero or negative ids go to the server as given.
            Dim results() As Object = Me.Invoke("GetRoleById", New Object() {RoleId, cert})
            ' Element 0 is cast to DataSet; a reply without one gives Nothing.
            Return CType(results(0), System.Data.DataSet)
        End Function

        '''<remarks/>
        Public Overloads Sub GetRoleByIdAsync(ByVal RoleId As Integer, ByVal cert As String)
            ' Forwards with a Nothing userState.
            Me.GetRoleByIdAsync(RoleId, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetRoleByIdAsync(ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Caches the completion delegate on the first async GetRoleById call.
            If (Me.GetRoleByIdOperationCompleted Is Nothing) Then
                Me.GetRoleByIdOperationCompleted = AddressOf Me.OnGetRoleByIdOperationCompleted
            End If
            ' The same two-element argument order as the blocking call is required here, because
            ' the request layout comes from GetRoleById's signature.
            Me.InvokeAsync("GetRoleById", New Object() {RoleId, cert}, Me.GetRoleByIdOperationCompleted, userState)
        End Sub

        Private Sub OnGetRoleByIdOperationCompleted(ByVal arg As Object)
            ' Skips building event args when nobody subscribes to GetRoleByIdCompleted.
            If (Not (Me.GetRoleByIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the server's result, error, cancel flag and caller state through
                ' unchanged to the typed event.
                RaiseEvent GetRoleByIdCompleted(Me, New GetRoleByIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function CreateRole(ByVal RoleName As String, ByVal Description As String, ByVal SystemAdmin As Integer, ByVal ObjectAdmin As Integer, ByVal ObjectDesigner As Integer, ByVal ObjectUser As Integer, ByVal cert As String) As String
            ' The seven values must stay in declared order. The four Integer arguments
            ' SystemAdmin, ObjectAdmin, ObjectDesigner and ObjectUser sit between Description and
            ' cert, and a swap among them would go unnoticed because they share a type.
            Dim results() As Object = Me.Invoke("CreateRole", New Object() {RoleName, Description, SystemAdmin, ObjectAdmin, ObjectDesigner, ObjectUser, cert})
            ' Whatever text the server puts in the response is returned as is. This method does no
            ' parsing or checking of it.
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub CreateRoleAsync(ByVal RoleName As String, ByVal Description As String, ByVal SystemAdmin As Integer, ByVal ObjectAdmin As Integer, ByVal ObjectDesigner As Integer, ByVal ObjectUser As Integer, ByVal cert As String)
            ' Forwards all seven values with a Nothing userState.
            Me.CreateRoleAsync(RoleName, Description, SystemAdmin, ObjectAdmin, ObjectDesigner, ObjectUser, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub CreateRoleAsync(ByVal RoleName As String, ByVal Description As String, ByVal SystemAdmin As Integer, ByVal ObjectAdmin As Integer, ByVal ObjectDesigner As Integer, ByVal ObjectUser As Integer, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created once and stored so repeated CreateRole async calls reuse it.
            If (Me.CreateRoleOperationCompleted Is Nothing) Then
                Me.CreateRoleOperationCompleted = AddressOf Me.OnCreateRoleOperationCompleted
            End If
            ' The array must mirror the blocking CreateRole's order exactly, since the request is
            ' built from that method's parameter list.
            Me.InvokeAsync("CreateRole", New Object() {RoleName, Description, SystemAdmin, ObjectAdmin, ObjectDesigner, ObjectUser, cert}, Me.CreateRoleOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion bridge for async CreateRole calls.
        ''' </summary>
        Private Sub OnCreateRoleOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The String reply sits in Results and reaches subscribers through the typed args,
                ' just as the blocking call would return it.
                RaiseEvent CreateRoleCompleted(Me, New CreateRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UpdateRole(ByVal RoleId As Integer, ByVal RoleName As String, ByVal Description As String, ByVal SystemAdmin As Integer, ByVal ObjectAdmin As Integer, ByVal ObjectDesigner As Integer, ByVal ObjectUser As Integer, ByVal cert As String) As String
            ' Sends eight values: RoleId first, then the same six fields as CreateRole in the same
            ' order, then cert. Keeping this order in step with CreateRole avoids shifting flags
            ' when one call is edited.
            Dim results() As Object = Me.Invoke("UpdateRole", New Object() {RoleId, RoleName, Description, SystemAdmin, ObjectAdmin, ObjectDesigner, ObjectUser, cert})
            ' As with CreateRole, the String reply is returned without interpretation.
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub UpdateRoleAsync(ByVal RoleId As Integer, ByVal RoleName As String, ByVal Description As String, ByVal SystemAdmin As Integer, ByVal ObjectAdmin As Integer, ByVal ObjectDesigner As Integer, ByVal ObjectUser As Integer, ByVal cert As String)
            ' Forwards the eight values with a Nothing userState.
            Me.UpdateRoleAsync(RoleId, RoleName, Description, SystemAdmin, ObjectAdmin, ObjectDesigner, ObjectUser, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub UpdateRoleAsync(ByVal RoleId As Integer, ByVal RoleName As String, ByVal Description As String, ByVal SystemAdmin As Integer, ByVal ObjectAdmin As Integer, ByVal ObjectDesigner As Integer, ByVal ObjectUser As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazily stores the UpdateRole completion delegate.
            If (Me.UpdateRoleOperationCompleted Is Nothing) Then
                Me.UpdateRoleOperationCompleted = AddressOf Me.OnUpdateRoleOperationCompleted
            End If
            ' The argument array matches the blocking UpdateRole's order element for element.
            Me.InvokeAsync("UpdateRole", New Object() {RoleId, RoleName, Description, SystemAdmin, ObjectAdmin, ObjectDesigner, ObjectUser, cert}, Me.UpdateRoleOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Raises UpdateRoleCompleted when an async UpdateRole call ends, whether it succeeded,
        ''' failed or was cancelled.
        ''' </summary>
        Private Sub OnUpdateRoleOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A server fault is placed in Error instead of being thrown, so handlers must
                ' check it before using the result.
                RaiseEvent UpdateRoleCompleted(Me, New UpdateRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DeleteRole(ByVal RoleId As Integer, ByVal cert As String) As String
            ' Sends RoleId then cert. The String reply is the only sign of the outcome, since the
            ' method does not throw for a role that may not exist; that is left to the server.
            Dim results() As Object = Me.Invoke("DeleteRole", New Object() {RoleId, cert})
            ' Returns the reply text unchanged.
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub DeleteRoleAsync(ByVal RoleId As Integer, ByVal cert As String)
            ' Forwards with a Nothing userState.
            Me.DeleteRoleAsync(RoleId, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub DeleteRoleAsync(ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Caches the DeleteRole completion delegate on first use.
            If (Me.DeleteRoleOperationCompleted Is Nothing) Then
                Me.DeleteRoleOperationCompleted = AddressOf Me.OnDeleteRoleOperationCompleted
            End If
            ' Starts the delete without waiting; the outcome is reported through
            ' DeleteRoleCompleted.
            Me.InvokeAsync("DeleteRole", New Object() {RoleId, cert}, Me.DeleteRoleOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion bridge for async DeleteRole calls.
        ''' </summary>
        Private Sub OnDeleteRoleOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the results and caller state through to the typed event.
                RaiseEvent DeleteRoleCompleted(Me, New DeleteRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesRoleExistById", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DoesRoleExistById(ByVal RoleId As Integer, ByVal cert As String) As String
            ' The answer comes back as a String, not a Boolean. Callers compare the text
            ' themselves, because no conversion happens here.
            Dim results() As Object = Me.Invoke("DoesRoleExistById", New Object() {RoleId, cert})
            ' Returns the reply text as is.
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub DoesRoleExistByIdAsync(ByVal RoleId As Integer, ByVal cert As String)
            ' Forwards with a Nothing userState.
            Me.DoesRoleExistByIdAsync(RoleId, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub DoesRoleExistByIdAsync(ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazily caches the completion delegate for this operation.
            If (Me.DoesRoleExistByIdOperationCompleted Is Nothing) Then
                Me.DoesRoleExistByIdOperationCompleted = AddressOf Me.OnDoesRoleExistByIdOperationCompleted
            End If
            ' Uses the same RoleId-then-cert order as the blocking call.
            Me.InvokeAsync("DoesRoleExistById", New Object() {RoleId, cert}, Me.DoesRoleExistByIdOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion bridge for async DoesRoleExistById calls.
        ''' </summary>
        Private Sub OnDoesRoleExistByIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.DoesRoleExistByIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The String answer travels inside Results to the typed event unchanged.
                RaiseEvent DoesRoleExistByIdCompleted(Me, New DoesRoleExistByIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesRoleExistByName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DoesRoleExistByName(ByVal RoleName As String, ByVal cert As String) As String
            ' Name-based counterpart of DoesRoleExistById. It also yields a String that the caller
            ' must interpret.
            Dim results() As Object = Me.Invoke("DoesRoleExistByName", New Object() {RoleName, cert})
            ' Returns the reply text unchanged.
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub DoesRoleExistByNameAsync(ByVal RoleName As String, ByVal cert As String)
            ' Forwards with a Nothing userState.
            Me.DoesRoleExistByNameAsync(RoleName, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub DoesRoleExistByNameAsync(ByVal RoleName As String, ByVal cert As String, ByVal userState As Object)
            ' Caches the completion delegate the first time it is needed.
            If (Me.DoesRoleExistByNameOperationCompleted Is Nothing) Then
                Me.DoesRoleExistByNameOperationCompleted = AddressOf Me.OnDoesRoleExistByNameOperationCompleted
            End If
            ' Sends RoleName before cert, in the same order as the blocking form.
            Me.InvokeAsync("DoesRoleExistByName", New Object() {RoleName, cert}, Me.DoesRoleExistByNameOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion bridge for async DoesRoleExistByName calls.
        ''' </summary>
        Private Sub OnDoesRoleExistByNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.DoesRoleExistByNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DoesRoleExistByNameCompleted(Me, New DoesRoleExistByNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRoleId", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetRoleId(ByVal RoleName As String, ByVal cert As String) As String
            ' Returns the id as a String, although GetRoleById, UpdateRole and DeleteRole take
            ' RoleId as Integer. A caller chaining them must convert, for example with
            ' Integer.TryParse, and handle text that is not a number.
            Dim results() As Object = Me.Invoke("GetRoleId", New Object() {RoleName, cert})
            ' The reply is returned as text; no numeric conversion is attempted here.
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub GetRoleIdAsync(ByVal RoleName As String, ByVal cert As String)
            ' Forwards with a Nothing userState.
            Me.GetRoleIdAsync(RoleName, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetRoleIdAsync(ByVal RoleName As String, ByVal cert As String, ByVal userState As Object)
            ' Caches the GetRoleId completion delegate on first use.
            If (Me.GetRoleIdOperationCompleted Is Nothing) Then
                Me.GetRoleIdOperationCompleted = AddressOf Me.OnGetRoleIdOperationCompleted
            End If
            ' Sends RoleName before cert, in the same order as the blocking form.
            Me.InvokeAsync("GetRoleId", New Object() {RoleName, cert}, Me.GetRoleIdOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion bridge for async GetRoleId calls; the String id reaches handlers through
        ''' Results.
        ''' </summary>
        Private Sub OnGetRoleIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRoleIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRoleIdCompleted(Me, New GetRoleIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRolesSharedWithOlapReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetRolesSharedWithOlapReport(ByVal ReportId As Integer, ByVal cert As String) As System.Data.DataSet
            ' ReportId is an Integer sent before cert. The reply is a DataSet, as with the other
            ' multi-row lookups in this class.
            Dim results() As Object = Me.Invoke("GetRolesSharedWithOlapReport", New Object() {ReportId, cert})
            ' A reply with no DataSet casts to Nothing.
            Return CType(results(0), System.Data.DataSet)
        End Function

        '''<remarks/>
        Public Overloads Sub GetRolesSharedWithOlapReportAsync(ByVal ReportId As Integer, ByVal cert As String)
            ' Forwards with a Nothing userState.
            Me.GetRolesSharedWithOlapReportAsync(ReportId, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetRolesSharedWithOlapReportAsync(ByVal ReportId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazily caches this operation's completion delegate.
            If (Me.GetRolesSharedWithOlapReportOperationCompleted Is Nothing) Then
                Me.GetRolesSharedWithOlapReportOperationCompleted = AddressOf Me.OnGetRolesSharedWithOlapReportOperationCompleted
            End If
            ' Sends ReportId before cert, in the same order as the blocking form.
            Me.InvokeAsync("GetRolesSharedWithOlapReport", New Object() {ReportId, cert}, Me.GetRolesSharedWithOlapReportOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion bridge for async GetRolesSharedWithOlapReport calls.
        ''' </summary>
        Private Sub OnGetRolesSharedWithOlapReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRolesSharedWithOlapReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRolesSharedWithOlapReportCompleted(Me, New GetRolesSharedWithOlapReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddUserToRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function AddUserToRole(ByVal UserId As Integer, ByVal RoleId As Integer, ByVal cert As String) As String
            ' UserId precedes RoleId. Both are Integer, so passing them in the wrong order
            ' compiles and silently targets the wrong user and role.
            Dim results() As Object = Me.Invoke("AddUserToRole", New Object() {UserId, RoleId, cert})
            ' Returns the server's reply text without checking it.
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub AddUserToRoleAsync(ByVal UserId As Integer, ByVal RoleId As Integer, ByVal cert As String)
            ' Forwards with a Nothing userState.
            Me.AddUserToRoleAsync(UserId, RoleId, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub AddUserToRoleAsync(ByVal UserId As Integer, ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Caches the completion delegate for async AddUserToRole calls.
            If (Me.AddUserToRoleOperationCompleted Is Nothing) Then
                Me.AddUserToRoleOperationCompleted = AddressOf Me.OnAddUserToRoleOperationCompleted
            End If
            ' Keeps the UserId, RoleId, cert order of the blocking method.
            Me.InvokeAsync("AddUserToRole", New Object() {UserId, RoleId, cert}, Me.AddUserToRoleOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion bridge for async AddUserToRole calls.
        ''' </summary>
        Private Sub OnAddUserToRoleOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddUserToRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddUserToRoleCompleted(Me, New AddUserToRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsUserInRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function IsUserInRole(ByVal UserId As Integer, ByVal RoleId As Integer, ByVal cert As String) As String
            ' Takes the same UserId, RoleId order as AddUserToRole. The answer is a String that
            ' callers must interpret, not a Boolean.
            Dim results() As Object = Me.Invoke("IsUserInRole", New Object() {UserId, RoleId, cert})
            ' Returns the reply text unchanged.
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub IsUserInRoleAsync(ByVal UserId As Integer, ByVal RoleId As Integer, ByVal cert As String)
            ' Forwards with a Nothing userState.
            Me.IsUserInRoleAsync(UserId, RoleId, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub IsUserInRoleAsync(ByVal UserId As Integer, ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Caches the completion delegate on first use.
            If (Me.IsUserInRoleOperationCompleted Is Nothing) Then
                Me.IsUserInRoleOperationCompleted = AddressOf Me.OnIsUserInRoleOperationCompleted
            End If
            ' Sends UserId, RoleId and cert in declared order.
            Me.InvokeAsync("IsUserInRole", New Object() {UserId, RoleId, cert}, Me.IsUserInRoleOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion bridge for async IsUserInRole calls.
        ''' </summary>
        Private Sub OnIsUserInRoleOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsUserInRoleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent IsUserInRoleCompleted(Me, New IsUserInRoleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRoleAssignmentCountTable", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetRoleAssignmentCountTable(ByVal cert As String) As System.Data.DataSet
            ' Only cert is sent. The server returns a DataSet that is passed to the caller as is.
            Dim results() As Object = Me.Invoke("GetRoleAssignmentCountTable", New Object() {cert})
            ' A reply with no DataSet casts to Nothing.
            Return CType(results(0), System.Data.DataSet)
        End Function

        '''<remarks/>
        Public Overloads Sub GetRoleAssignmentCountTableAsync(ByVal cert As String)
            ' Forwards with a Nothing userState.
            Me.GetRoleAssignmentCountTableAsync(cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetRoleAssignmentCountTableAsync(ByVal cert As String, ByVal userState As Object)
            ' Caches this operation's completion delegate the first time it is needed.
            If (Me.GetRoleAssignmentCountTableOperationCompleted Is Nothing) Then
                Me.GetRoleAssignmentCountTableOperationCompleted = AddressOf Me.OnGetRoleAssignmentCountTableOperationCompleted
            End If
            ' The one-element array matches the blocking method's single parameter.
            Me.InvokeAsync("GetRoleAssignmentCountTable", New Object() {cert}, Me.GetRoleAssignmentCountTableOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Completion bridge for async GetRoleAssignmentCountTable calls.
        ''' </summary>
        Private Sub OnGetRoleAssignmentCountTableOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetRoleAssignmentCountTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRoleAssignmentCountTableCompleted(Me, New GetRoleAssignmentCountTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveUserFromRole", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function RemoveUserFromRole(ByVal UserId As Integer, ByVal RoleId As Integer, ByVal cert As String) As String
            ' Uses the same UserId, RoleId order as AddUserToRole, so the two can be paired to
            ' undo a membership. Both ids are Integer, so an order mistake is not caught.
            Dim results() As Object = Me.Invoke("RemoveUserFromRole", New Object() {UserId, RoleId, cert})
            ' Returns the reply text without interpretation.
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub RemoveUserFromRoleAsync(ByVal UserId As Integer, ByVal RoleId As Integer, ByVal cert As String)
            ' Forwards with a Nothing userState.
            Me.RemoveUserFromRoleAsync(UserId, RoleId, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub RemoveUserFromRoleAsync(ByVal UserId As Integer, ByVal RoleId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazily stores the callback delegate so repeated RemoveUserFromRole async calls share
            ' it.
            If (Me.RemoveUserFromRoleOperationCompleted Is Nothing) Then
                Me.RemoveUserFromRoleOperationCompleted = AddressOf Me.OnRemoveUserFromRoleOperationCompleted
            End If
            ' Returns immediately; the result, error and userState come back through the stored
            ' callback when the server replies.
            Me.InvokeAsync("RemoveUserFromRole", New Object() {UserId, RoleId, cert}, Me.RemoveUserFromRoleOperationCompleted, userState)
        End Sub

    End Class

End Namespace
