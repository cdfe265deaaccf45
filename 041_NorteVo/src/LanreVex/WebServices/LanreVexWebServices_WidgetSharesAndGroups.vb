' Sends widget-share, group, metadata and directory-tree requests to a SOAP web service, with one
' blocking function and two async overloads for each remote operation. The blocking function packs
' its arguments into an object array in declaration order, calls Invoke, and casts element 0 of
' the reply to its return type. The short async overload passes Nothing as userState to the long
' one. The long one caches a SendOrPostCallback in a per-operation field on first use and hands it
' to InvokeAsync, which later calls the matching On...OperationCompleted handler. That handler
' raises the operation's Completed event only when a subscriber is attached, and each request
' passes its cert string as the last SOAP argument without changing it.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' InvokeAsync calls this when a GetAllUsersWhoHaveAccessToWidget request finishes; arg is
        ''' the InvokeCompletedEventArgs the base class builds for that request.
        ''' </summary>
        Private Sub OnGetAllUsersWhoHaveAccessToWidgetOperationCompleted(ByVal arg As Object)
            ' GetAllUsersWhoHaveAccessToWidgetCompletedEvent is the hidden backing delegate Visual
            ' Basic creates for the event. It is Nothing when no handler is attached, and then the
            ' reply is dropped, including any error the call produced.
            If (Not (Me.GetAllUsersWhoHaveAccessToWidgetCompletedEvent) Is Nothing) Then
                ' The cast exposes Results, Error, Cancelled and UserState, which are copied one
                ' for one into the typed args below.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' InvokeAsync posts this callback through the synchronization context captured
                ' when the call started. In a UI application the handlers therefore run on the
                ' thread that began the request.
                RaiseEvent GetAllUsersWhoHaveAccessToWidgetCompleted(Me, New GetAllUsersWhoHaveAccessToWidgetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWidgetShareRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetWidgetShareRecord(ByVal WidgetId As Integer, ByVal UserRoleId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Invoke sends the request and blocks until the reply arrives. The array order must
            ' match this function's parameter order, because the base class matches array elements
            ' to the declared parameters by position. A SOAP fault comes back as a SoapException
            ' thrown from this line.
            Dim results() As Object = Me.Invoke("GetWidgetShareRecord", New Object() {WidgetId, UserRoleId, cert})
            ' results(0) holds the SOAP return value. CType yields Nothing when the reply carries
            ' no dataset, so callers must check for Nothing before reading tables.
            Return CType(results(0), System.Data.DataSet)
        End Function

        '''<remarks/>
        Public Overloads Sub GetWidgetShareRecordAsync(ByVal WidgetId As Integer, ByVal UserRoleId As Integer, ByVal cert As String)
            ' Passing Nothing as userState means a Completed handler cannot tell this call apart
            ' from other calls started through this overload.
            Me.GetWidgetShareRecordAsync(WidgetId, UserRoleId, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetWidgetShareRecordAsync(ByVal WidgetId As Integer, ByVal UserRoleId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created on the first async call and cached in this field, so later
            ' calls reuse the same callback instead of building a new one.
            If (Me.GetWidgetShareRecordOperationCompleted Is Nothing) Then
                Me.GetWidgetShareRecordOperationCompleted = AddressOf Me.OnGetWidgetShareRecordOperationCompleted
            End If
            ' InvokeAsync returns at once; the outcome arrives only through
            ' OnGetWidgetShareRecordOperationCompleted. userState is handed back unchanged in the
            ' event args, which lets a caller match replies to the requests that caused them.
            Me.InvokeAsync("GetWidgetShareRecord", New Object() {WidgetId, UserRoleId, cert}, Me.GetWidgetShareRecordOperationCompleted, userState)
        End Sub

        Private Sub OnGetWidgetShareRecordOperationCompleted(ByVal arg As Object)
            ' With no subscriber attached, the fetched DataSet is discarded and nothing else
            ' observes it.
            If (Not (Me.GetWidgetShareRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results still holds the raw reply array; the typed args object receives it as
                ' is, along with the error and cancellation flag.
                RaiseEvent GetWidgetShareRecordCompleted(Me, New GetWidgetShareRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteWidgetShareRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DeleteWidgetShareRecords(ByVal WidgetId As Integer, ByVal cert As String) As String
            ' Only the widget id and cert are sent, so the caller has no say here over which share
            ' records the service removes. The reply string is returned without being checked.
            Dim results() As Object = Me.Invoke("DeleteWidgetShareRecords", New Object() {WidgetId, cert})
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub DeleteWidgetShareRecordsAsync(ByVal WidgetId As Integer, ByVal cert As String)
            ' Forwards with a Nothing userState, so concurrent deletes started this way all reach
            ' the handler with the same state value.
            Me.DeleteWidgetShareRecordsAsync(WidgetId, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub DeleteWidgetShareRecordsAsync(ByVal WidgetId As Integer, ByVal cert As String, ByVal userState As Object)
            ' This block runs only on the first async delete for this proxy instance; later calls
            ' find the field set and skip it.
            If (Me.DeleteWidgetShareRecordsOperationCompleted Is Nothing) Then
                Me.DeleteWidgetShareRecordsOperationCompleted = AddressOf Me.OnDeleteWidgetShareRecordsOperationCompleted
            End If
            ' The argument array mirrors the blocking call exactly, so both forms send the same
            ' SOAP message.
            Me.InvokeAsync("DeleteWidgetShareRecords", New Object() {WidgetId, cert}, Me.DeleteWidgetShareRecordsOperationCompleted, userState)
        End Sub

        Private Sub OnDeleteWidgetShareRecordsOperationCompleted(ByVal arg As Object)
            ' If the request failed, Error carries the exception, and it reaches callers only
            ' through this event; without a handler the failure goes unnoticed.
            If (Not (Me.DeleteWidgetShareRecordsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteWidgetShareRecordsCompleted(Me, New DeleteWidgetShareRecordsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateWidgetShareField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UpdateWidgetShareField(ByVal WidgetId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String) As String
            ' The five arguments go in the order widget, user role, field name, new value, cert.
            ' Swapping FieldName and Value would still compile, since both are String, but the
            ' service would get the name in the value slot, so the order must be kept.
            Dim results() As Object = Me.Invoke("UpdateWidgetShareField", New Object() {WidgetId, UserRoleId, FieldName, Value, cert})
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub UpdateWidgetShareFieldAsync(ByVal WidgetId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String)
            ' Supplies Nothing for userState and reuses the full overload, so both async forms
            ' share one code path.
            Me.UpdateWidgetShareFieldAsync(WidgetId, UserRoleId, FieldName, Value, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub UpdateWidgetShareFieldAsync(ByVal WidgetId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String, ByVal userState As Object)
            ' The callback is cached per operation, so an update callback is never confused with
            ' the callbacks of the other operations here.
            If (Me.UpdateWidgetShareFieldOperationCompleted Is Nothing) Then
                Me.UpdateWidgetShareFieldOperationCompleted = AddressOf Me.OnUpdateWidgetShareFieldOperationCompleted
            End If
            ' The array here must stay in step with the blocking UpdateWidgetShareField array; if
            ' one is reordered and the other is not, the two forms would send different messages.
            Me.InvokeAsync("UpdateWidgetShareField", New Object() {WidgetId, UserRoleId, FieldName, Value, cert}, Me.UpdateWidgetShareFieldOperationCompleted, userState)
        End Sub

        Private Sub OnUpdateWidgetShareFieldOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateWidgetShareFieldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args are built only when a handler exists, so an update with no
                ' subscriber allocates no event args.
                RaiseEvent UpdateWidgetShareFieldCompleted(Me, New UpdateWidgetShareFieldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWidgetShareFieldValueAsString", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetWidgetShareFieldValueAsString(ByVal WidgetId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String) As String
            ' Same lookup key as UpdateWidgetShareField minus the Value argument. Whatever the
            ' service stores, the reply is read as a String.
            Dim results() As Object = Me.Invoke("GetWidgetShareFieldValueAsString", New Object() {WidgetId, UserRoleId, FieldName, cert})
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub GetWidgetShareFieldValueAsStringAsync(ByVal WidgetId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String)
            ' Forwards with Nothing as userState, like the other short overloads in this class.
            Me.GetWidgetShareFieldValueAsStringAsync(WidgetId, UserRoleId, FieldName, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetWidgetShareFieldValueAsStringAsync(ByVal WidgetId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String, ByVal userState As Object)
            ' The field is checked for Nothing rather than assigned up front, so the delegate is
            ' built only if this operation is ever called asynchronously.
            If (Me.GetWidgetShareFieldValueAsStringOperationCompleted Is Nothing) Then
                Me.GetWidgetShareFieldValueAsStringOperationCompleted = AddressOf Me.OnGetWidgetShareFieldValueAsStringOperationCompleted
            End If
            ' The arguments WidgetId, UserRoleId, FieldName and cert go in the same order as in
            ' the blocking form.
            Me.InvokeAsync("GetWidgetShareFieldValueAsString", New Object() {WidgetId, UserRoleId, FieldName, cert}, Me.GetWidgetShareFieldValueAsStringOperationCompleted, userState)
        End Sub

        Private Sub OnGetWidgetShareFieldValueAsStringOperationCompleted(ByVal arg As Object)
            ' Handlers attached after the request completes miss its result, because the check
            ' happens only at completion time.
            If (Not (Me.GetWidgetShareFieldValueAsStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetWidgetShareFieldValueAsStringCompleted(Me, New GetWidgetShareFieldValueAsStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetWidgetSharesForUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SetWidgetSharesForUsers(ByVal WidgetId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String) As String
            ' UserRoleIds goes into the argument array as a single element, not spread out, so the
            ' service receives one array parameter. For example, role ids {5, 7} travel as one
            ' array of two items between WidgetId and cert. Each item is serialized by its runtime
            ' type, because the array is typed Object.
            Dim results() As Object = Me.Invoke("SetWidgetSharesForUsers", New Object() {WidgetId, UserRoleIds, cert})
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub SetWidgetSharesForUsersAsync(ByVal WidgetId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String)
            ' The same array reference is passed on, so changing UserRoleIds before the request is
            ' written could change what is sent.
            Me.SetWidgetSharesForUsersAsync(WidgetId, UserRoleIds, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub SetWidgetSharesForUsersAsync(ByVal WidgetId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String, ByVal userState As Object)
            ' Lazily wires the completion callback once per proxy instance.
            If (Me.SetWidgetSharesForUsersOperationCompleted Is Nothing) Then
                Me.SetWidgetSharesForUsersOperationCompleted = AddressOf Me.OnSetWidgetSharesForUsersOperationCompleted
            End If
            ' UserRoleIds stays nested as the second element, exactly as in the blocking call.
            Me.InvokeAsync("SetWidgetSharesForUsers", New Object() {WidgetId, UserRoleIds, cert}, Me.SetWidgetSharesForUsersOperationCompleted, userState)
        End Sub

        Private Sub OnSetWidgetSharesForUsersOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetWidgetSharesForUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The reply string is handed over unparsed; any meaning in its text is left to the
                ' handler.
                RaiseEvent SetWidgetSharesForUsersCompleted(Me, New SetWidgetSharesForUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveBlueSkyGroup", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SaveBlueSkyGroup(ByVal GroupDS As System.Data.DataSet, ByVal cert As String) As String
            ' GroupDS is sent as a whole DataSet argument. The reply is a String, which this proxy
            ' passes back without checking.
            Dim results() As Object = Me.Invoke("SaveBlueSkyGroup", New Object() {GroupDS, cert})
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub SaveBlueSkyGroupAsync(ByVal GroupDS As System.Data.DataSet, ByVal cert As String)
            ' Forwards to the overload that takes userState, using Nothing.
            Me.SaveBlueSkyGroupAsync(GroupDS, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub SaveBlueSkyGroupAsync(ByVal GroupDS As System.Data.DataSet, ByVal cert As String, ByVal userState As Object)
            ' The delegate assignment happens only once, however many saves are started.
            If (Me.SaveBlueSkyGroupOperationCompleted Is Nothing) Then
                Me.SaveBlueSkyGroupOperationCompleted = AddressOf Me.OnSaveBlueSkyGroupOperationCompleted
            End If
            ' Two arguments, the DataSet then cert, the same pair the blocking SaveBlueSkyGroup
            ' sends.
            Me.InvokeAsync("SaveBlueSkyGroup", New Object() {GroupDS, cert}, Me.SaveBlueSkyGroupOperationCompleted, userState)
        End Sub

        Private Sub OnSaveBlueSkyGroupOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveBlueSkyGroupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is set when the call was cancelled through the base class before it
                ' finished; handlers should check it before trusting Results.
                RaiseEvent SaveBlueSkyGroupCompleted(Me, New SaveBlueSkyGroupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesBlueSkyGroupExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DoesBlueSkyGroupExist(ByVal GroupId As Integer, ByVal cert As String) As String
            ' The existence answer comes back as a String, not a Boolean, so callers must compare
            ' its text themselves; this proxy does no parsing.
            Dim results() As Object = Me.Invoke("DoesBlueSkyGroupExist", New Object() {GroupId, cert})
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub DoesBlueSkyGroupExistAsync(ByVal GroupId As Integer, ByVal cert As String)
            ' Nothing as userState keeps this overload's signature to the two SOAP arguments.
            Me.DoesBlueSkyGroupExistAsync(GroupId, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub DoesBlueSkyGroupExistAsync(ByVal GroupId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The cached callback routes every async existence check to one handler, which tells
            ' requests apart only by userState.
            If (Me.DoesBlueSkyGroupExistOperationCompleted Is Nothing) Then
                Me.DoesBlueSkyGroupExistOperationCompleted = AddressOf Me.OnDoesBlueSkyGroupExistOperationCompleted
            End If
            ' GroupId first, then cert, matching the order the blocking form uses.
            Me.InvokeAsync("DoesBlueSkyGroupExist", New Object() {GroupId, cert}, Me.DoesBlueSkyGroupExistOperationCompleted, userState)
        End Sub

        Private Sub OnDoesBlueSkyGroupExistOperationCompleted(ByVal arg As Object)
            If (Not (Me.DoesBlueSkyGroupExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event fires once per completed request, and only if a subscriber exists at
                ' that moment.
                RaiseEvent DoesBlueSkyGroupExistCompleted(Me, New DoesBlueSkyGroupExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteBlueSkyGroup", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DeleteBlueSkyGroup(ByVal GroupId As Integer, ByVal cert As String) As String
            ' The group id is the only selector sent; the reply string comes back unchecked, so
            ' callers must interpret it to tell whether the delete happened.
            Dim results() As Object = Me.Invoke("DeleteBlueSkyGroup", New Object() {GroupId, cert})
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub DeleteBlueSkyGroupAsync(ByVal GroupId As Integer, ByVal cert As String)
            ' Forwards with a Nothing userState.
            Me.DeleteBlueSkyGroupAsync(GroupId, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub DeleteBlueSkyGroupAsync(ByVal GroupId As Integer, ByVal cert As String, ByVal userState As Object)
            ' First use creates the delete callback; later calls reuse it.
            If (Me.DeleteBlueSkyGroupOperationCompleted Is Nothing) Then
                Me.DeleteBlueSkyGroupOperationCompleted = AddressOf Me.OnDeleteBlueSkyGroupOperationCompleted
            End If
            ' Sends GroupId and cert in the same order as the blocking delete.
            Me.InvokeAsync("DeleteBlueSkyGroup", New Object() {GroupId, cert}, Me.DeleteBlueSkyGroupOperationCompleted, userState)
        End Sub

        Private Sub OnDeleteBlueSkyGroupOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteBlueSkyGroupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Any error from the delete reaches callers only through the Error value carried
                ' in this event.
                RaiseEvent DeleteBlueSkyGroupCompleted(Me, New DeleteBlueSkyGroupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetBlueSkyGroupList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetBlueSkyGroupList(ByVal OwnerId As Integer, ByVal Type As String, ByVal cert As String) As System.Data.DataSet
            ' Type is sent as plain text with no checking here, and OwnerId goes first, matching
            ' the declared order.
            Dim results() As Object = Me.Invoke("GetBlueSkyGroupList", New Object() {OwnerId, Type, cert})
            Return CType(results(0), System.Data.DataSet)
        End Function

        '''<remarks/>
        Public Overloads Sub GetBlueSkyGroupListAsync(ByVal OwnerId As Integer, ByVal Type As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.GetBlueSkyGroupListAsync(OwnerId, Type, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetBlueSkyGroupListAsync(ByVal OwnerId As Integer, ByVal Type As String, ByVal cert As String, ByVal userState As Object)
            ' Same lazy wiring as the other operations, using this operation's own field.
            If (Me.GetBlueSkyGroupListOperationCompleted Is Nothing) Then
                Me.GetBlueSkyGroupListOperationCompleted = AddressOf Me.OnGetBlueSkyGroupListOperationCompleted
            End If
            ' The three arguments keep the order OwnerId, Type, cert, as the SOAP method's
            ' parameters expect.
            Me.InvokeAsync("GetBlueSkyGroupList", New Object() {OwnerId, Type, cert}, Me.GetBlueSkyGroupListOperationCompleted, userState)
        End Sub

        Private Sub OnGetBlueSkyGroupListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBlueSkyGroupListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet, or Nothing, is available to the handler through the typed args.
                RaiseEvent GetBlueSkyGroupListCompleted(Me, New GetBlueSkyGroupListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetBlueSkyGroup", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetBlueSkyGroup(ByVal GroupId As Integer, ByVal cert As String) As System.Data.DataSet
            ' A single group is fetched by id. As with the list call, an empty reply becomes
            ' Nothing after the cast.
            Dim results() As Object = Me.Invoke("GetBlueSkyGroup", New Object() {GroupId, cert})
            Return CType(results(0), System.Data.DataSet)
        End Function

        '''<remarks/>
        Public Overloads Sub GetBlueSkyGroupAsync(ByVal GroupId As Integer, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.GetBlueSkyGroupAsync(GroupId, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetBlueSkyGroupAsync(ByVal GroupId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Creates the fetch callback only once per proxy instance.
            If (Me.GetBlueSkyGroupOperationCompleted Is Nothing) Then
                Me.GetBlueSkyGroupOperationCompleted = AddressOf Me.OnGetBlueSkyGroupOperationCompleted
            End If
            ' GroupId and cert are sent, the same pair as in the blocking call.
            Me.InvokeAsync("GetBlueSkyGroup", New Object() {GroupId, cert}, Me.GetBlueSkyGroupOperationCompleted, userState)
        End Sub

        Private Sub OnGetBlueSkyGroupOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBlueSkyGroupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The group DataSet reaches the handler inside the typed args built from Results.
                RaiseEvent GetBlueSkyGroupCompleted(Me, New GetBlueSkyGroupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CopyBlueSkyGroup", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function CopyBlueSkyGroup(ByVal CopyFromGroupId As Integer, ByVal CopyToGroupId As Integer, ByVal NewGroupName As String, ByVal NewGroupDesc As String, ByVal NewGroupCategory As String, ByVal cert As String) As String
            ' Six arguments are sent. The three new-group strings must stay in name, description,
            ' category order, because they share a type and a swap would not be caught when
            ' compiling. Both the source and target group ids are sent, so the caller chooses the
            ' target.
            Dim results() As Object = Me.Invoke("CopyBlueSkyGroup", New Object() {CopyFromGroupId, CopyToGroupId, NewGroupName, NewGroupDesc, NewGroupCategory, cert})
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub CopyBlueSkyGroupAsync(ByVal CopyFromGroupId As Integer, ByVal CopyToGroupId As Integer, ByVal NewGroupName As String, ByVal NewGroupDesc As String, ByVal NewGroupCategory As String, ByVal cert As String)
            ' Forwards all six values plus a Nothing userState to the full overload.
            Me.CopyBlueSkyGroupAsync(CopyFromGroupId, CopyToGroupId, NewGroupName, NewGroupDesc, NewGroupCategory, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub CopyBlueSkyGroupAsync(ByVal CopyFromGroupId As Integer, ByVal CopyToGroupId As Integer, ByVal NewGroupName As String, ByVal NewGroupDesc As String, ByVal NewGroupCategory As String, ByVal cert As String, ByVal userState As Object)
            ' The copy callback is created on the first async copy only.
            If (Me.CopyBlueSkyGroupOperationCompleted Is Nothing) Then
                Me.CopyBlueSkyGroupOperationCompleted = AddressOf Me.OnCopyBlueSkyGroupOperationCompleted
            End If
            ' The array order must match the blocking CopyBlueSkyGroup call, or the two forms
            ' would send different messages.
            Me.InvokeAsync("CopyBlueSkyGroup", New Object() {CopyFromGroupId, CopyToGroupId, NewGroupName, NewGroupDesc, NewGroupCategory, cert}, Me.CopyBlueSkyGroupOperationCompleted, userState)
        End Sub

        Private Sub OnCopyBlueSkyGroupOperationCompleted(ByVal arg As Object)
            If (Not (Me.CopyBlueSkyGroupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copy results, errors and cancellation all reach callers only through this event.
                RaiseEvent CopyBlueSkyGroupCompleted(Me, New CopyBlueSkyGroupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMetadataDescriptions", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetMetadataDescriptions(ByVal Area As String, ByVal Owner As String, ByVal cert As String) As System.Data.DataSet
            ' Area and Owner are both strings, so their position in the array is the only thing
            ' keeping them apart in the SOAP request.
            Dim results() As Object = Me.Invoke("GetMetadataDescriptions", New Object() {Area, Owner, cert})
            Return CType(results(0), System.Data.DataSet)
        End Function

        '''<remarks/>
        Public Overloads Sub GetMetadataDescriptionsAsync(ByVal Area As String, ByVal Owner As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.GetMetadataDescriptionsAsync(Area, Owner, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetMetadataDescriptionsAsync(ByVal Area As String, ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
            ' The callback is cached in this operation's own field, set once.
            If (Me.GetMetadataDescriptionsOperationCompleted Is Nothing) Then
                Me.GetMetadataDescriptionsOperationCompleted = AddressOf Me.OnGetMetadataDescriptionsOperationCompleted
            End If
            ' Sends Area, Owner and cert in the same order as the blocking call.
            Me.InvokeAsync("GetMetadataDescriptions", New Object() {Area, Owner, cert}, Me.GetMetadataDescriptionsOperationCompleted, userState)
        End Sub

        Private Sub OnGetMetadataDescriptionsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMetadataDescriptionsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The metadata DataSet, or Nothing, is carried to the handler inside the typed
                ' args.
                RaiseEvent GetMetadataDescriptionsCompleted(Me, New GetMetadataDescriptionsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDirectoryTree", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetDirectoryTree(ByVal Type As String, ByVal Compressed As Boolean, ByVal cert As String) As String
            ' Compressed is sent as a Boolean beside Type. Whatever form the tree takes, the reply
            ' arrives here as one String and is returned as is.
            Dim results() As Object = Me.Invoke("GetDirectoryTree", New Object() {Type, Compressed, cert})
            Return CType(results(0), String)
        End Function

        '''<remarks/>
        Public Overloads Sub GetDirectoryTreeAsync(ByVal Type As String, ByVal Compressed As Boolean, ByVal cert As String)
            ' Forwards with a Nothing userState, like the other short overloads.
            Me.GetDirectoryTreeAsync(Type, Compressed, cert, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub GetDirectoryTreeAsync(ByVal Type As String, ByVal Compressed As Boolean, ByVal cert As String, ByVal userState As Object)
            ' Binds the field to OnGetDirectoryTreeOperationCompleted on first use, so later async
            ' calls reuse that delegate.
            If (Me.GetDirectoryTreeOperationCompleted Is Nothing) Then
                Me.GetDirectoryTreeOperationCompleted = AddressOf Me.OnGetDirectoryTreeOperationCompleted
            End If
            ' When the request finishes, the base class calls the cached callback and passes
            ' userState back with the result.
            Me.InvokeAsync("GetDirectoryTree", New Object() {Type, Compressed, cert}, Me.GetDirectoryTreeOperationCompleted, userState)
        End Sub

    End Class
End Namespace
