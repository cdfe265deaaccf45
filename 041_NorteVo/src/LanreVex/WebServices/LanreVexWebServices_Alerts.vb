' Gives the program client-side access to remote SOAP operations that save and delete alert
' records, read and change how an alert is shared with user roles, clear a per-user suppress date
' and fetch alert detail as DataSets. Each operation comes in three forms that all end in the base
' protocol class. A blocking function calls Invoke and casts the first returned element. An
' overload without userState forwards Nothing, and the full overload lazily creates a callback
' delegate and calls InvokeAsync. When a background call finishes, a private handler repackages
' the InvokeCompletedEventArgs into an operation-specific args object and raises the matching
' completed event, but only when a handler is attached.
Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveAlert", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveAlert(ByVal ReportId As Integer, ByVal AlertName As String, ByVal AlertText As String, ByVal EmailFlag As String, ByVal ShowOnStartPage As String, ByVal Enabled As String, ByVal Category As Integer, ByVal CategoryName As String, ByVal cert As String) As String
            ' Invoke finds the proxy method by this name string and reads its SoapDocumentMethod
            ' attribute, so the string must equal the method's own name. The array elements are
            ' serialized by position as the wrapped request's child elements, so their order must
            ' match the parameter list. A SOAP fault or transport failure is thrown as an
            ' exception from Invoke, and no result is returned.
            Dim results() As Object = Me.Invoke("SaveAlert", New Object() {ReportId, AlertName, AlertText, EmailFlag, ShowOnStartPage, Enabled, Category, CategoryName, cert})
            ' Element zero of the result array holds the service's return value. A null response
            ' comes back as Nothing, while a value of any other type would throw
            ' InvalidCastException here.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveAlertAsync(ByVal ReportId As Integer, ByVal AlertName As String, ByVal AlertText As String, ByVal EmailFlag As String, ByVal ShowOnStartPage As String, ByVal Enabled As String, ByVal Category As Integer, ByVal CategoryName As String, ByVal cert As String)
            ' Forwards Nothing as the user state, so the completed event args carry a UserState of
            ' Nothing. Two overlapping calls made through this form cannot be told apart in the
            ' handler.
            Me.SaveAlertAsync(ReportId, AlertName, AlertText, EmailFlag, ShowOnStartPage, Enabled, Category, CategoryName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveAlertAsync(ByVal ReportId As Integer, ByVal AlertName As String, ByVal AlertText As String, ByVal EmailFlag As String, ByVal ShowOnStartPage As String, ByVal Enabled As String, ByVal Category As Integer, ByVal CategoryName As String, ByVal cert As String, ByVal userState As Object)
            ' The callback delegate is created on first use and then kept, so every later
            ' asynchronous SaveAlert call on this instance reuses the same callback instead of
            ' allocating a new one.
            If (Me.SaveAlertOperationCompleted Is Nothing) Then
                Me.SaveAlertOperationCompleted = AddressOf Me.OnSaveAlertOperationCompleted
            End If
            ' Returns at once while the base class sends the request in the background. The
            ' callback is posted to the synchronization context that was current at this call,
            ' which for a UI thread means the completed event fires back on that thread. userState
            ' is carried through untouched and also identifies this call to CancelAsync.
            Me.InvokeAsync("SaveAlert", New Object() {ReportId, AlertName, AlertText, EmailFlag, ShowOnStartPage, Enabled, Category, CategoryName, cert}, Me.SaveAlertOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The cast below relies on the base class always handing InvokeAsync's callback an
        ''' InvokeCompletedEventArgs. That happens on success, failure and cancellation alike.
        ''' </summary>
        Private Sub OnSaveAlertOperationCompleted(ByVal arg As Object)
            ' SaveAlertCompletedEvent is the hidden delegate field the language creates for the
            ' SaveAlertCompleted event. Testing it skips the cast and the args allocation when
            ' nobody listens, so with no handler the outcome, including any error, is dropped
            ' silently.
            If (Not (Me.SaveAlertCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged. A failed call
                ' does not throw here; it arrives in Error for the handler to inspect.
                RaiseEvent SaveAlertCompleted(Me, New SaveAlertCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteAlertRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteAlertRecord(ByVal ReportId As Integer, ByVal cert As String) As String
            ' Sends a two-element request, ReportId then cert, under the same name-match and
            ' positional rules as the SaveAlert call.
            Dim results() As Object = Me.Invoke("DeleteAlertRecord", New Object() {ReportId, cert})
            ' The string reply is returned as is; its meaning is decided entirely by the service.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteAlertRecordAsync(ByVal ReportId As Integer, ByVal cert As String)
            ' Nothing becomes the user state, exactly as in the other short overloads.
            Me.DeleteAlertRecordAsync(ReportId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteAlertRecordAsync(ByVal ReportId As Integer, ByVal cert As String, ByVal userState As Object)
            ' This delegate is shared by every asynchronous DeleteAlertRecord call on this
            ' instance and is built only once.
            If (Me.DeleteAlertRecordOperationCompleted Is Nothing) Then
                Me.DeleteAlertRecordOperationCompleted = AddressOf Me.OnDeleteAlertRecordOperationCompleted
            End If
            ' The argument array must mirror the synchronous version's array, or the background
            ' request would carry different values than the blocking one.
            Me.InvokeAsync("DeleteAlertRecord", New Object() {ReportId, cert}, Me.DeleteAlertRecordOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteAlertRecordOperationCompleted(ByVal arg As Object)
            ' With no DeleteAlertRecordCompleted subscriber, the finished call is discarded, and
            ' so is any error it carried.
            If (Not (Me.DeleteAlertRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base-class results into the operation-specific args type that the
                ' event handler receives.
                RaiseEvent DeleteAlertRecordCompleted(Me, New DeleteAlertRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserRolesSharedWithAlert", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserRolesSharedWithAlert(ByVal ReportId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Same request shape as DeleteAlertRecord, ReportId then cert, but the reply element
            ' is deserialized as a DataSet instead of a string.
            Dim results() As Object = Me.Invoke("GetUserRolesSharedWithAlert", New Object() {ReportId, cert})
            ' The cast fails with InvalidCastException if the deserialized value is not a DataSet,
            ' and Nothing passes through unchanged.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserRolesSharedWithAlertAsync(ByVal ReportId As Integer, ByVal cert As String)
            ' The short form exists so callers that never need to tell calls apart can omit the
            ' state object.
            Me.GetUserRolesSharedWithAlertAsync(ReportId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserRolesSharedWithAlertAsync(ByVal ReportId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created lazily, so the first asynchronous call pays the setup and
            ' later ones reuse it.
            If (Me.GetUserRolesSharedWithAlertOperationCompleted Is Nothing) Then
                Me.GetUserRolesSharedWithAlertOperationCompleted = AddressOf Me.OnGetUserRolesSharedWithAlertOperationCompleted
            End If
            ' The handler runs only after the response arrives, so the caller must read the
            ' DataSet from the completed event and not from this call.
            Me.InvokeAsync("GetUserRolesSharedWithAlert", New Object() {ReportId, cert}, Me.GetUserRolesSharedWithAlertOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserRolesSharedWithAlertOperationCompleted(ByVal arg As Object)
            ' The guard avoids building event args when GetUserRolesSharedWithAlertCompleted has
            ' no handler.
            If (Not (Me.GetUserRolesSharedWithAlertCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserRolesSharedWithAlertCompleted(Me, New GetUserRolesSharedWithAlertCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAllUsersToRunAlertFor", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllUsersToRunAlertFor(ByVal ReportId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Takes only ReportId and cert and returns a DataSet, following the same request and
            ' reply path as GetUserRolesSharedWithAlert.
            Dim results() As Object = Me.Invoke("GetAllUsersToRunAlertFor", New Object() {ReportId, cert})
            ' A response of any type other than DataSet or Nothing throws InvalidCastException at
            ' this cast.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAllUsersToRunAlertForAsync(ByVal ReportId As Integer, ByVal cert As String)
            Me.GetAllUsersToRunAlertForAsync(ReportId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAllUsersToRunAlertForAsync(ByVal ReportId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Without this check, each call would build a fresh delegate; keeping one avoids that
            ' and changes nothing visible to callers.
            If (Me.GetAllUsersToRunAlertForOperationCompleted Is Nothing) Then
                Me.GetAllUsersToRunAlertForOperationCompleted = AddressOf Me.OnGetAllUsersToRunAlertForOperationCompleted
            End If
            ' Element order in this array matches the synchronous GetAllUsersToRunAlertFor array,
            ' which keeps the two request paths identical on the wire.
            Me.InvokeAsync("GetAllUsersToRunAlertFor", New Object() {ReportId, cert}, Me.GetAllUsersToRunAlertForOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAllUsersToRunAlertForOperationCompleted(ByVal arg As Object)
            ' No subscriber means the DataSet is downloaded and then discarded.
            If (Not (Me.GetAllUsersToRunAlertForCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAllUsersToRunAlertForCompleted(Me, New GetAllUsersToRunAlertForCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAlertShareRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAlertShareRecord(ByVal ReportId As Integer, ByVal UserRoleId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Three positional parameters, with UserRoleId placed between ReportId and cert.
            ' Swapping the two integers would not fail at compile time or on the wire; the service
            ' would just receive the values the wrong way round.
            Dim results() As Object = Me.Invoke("GetAlertShareRecord", New Object() {ReportId, UserRoleId, cert})
            ' The returned DataSet is whatever the service produced for that report and role pair.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAlertShareRecordAsync(ByVal ReportId As Integer, ByVal UserRoleId As Integer, ByVal cert As String)
            ' Forwards to the four-argument overload with Nothing as state.
            Me.GetAlertShareRecordAsync(ReportId, UserRoleId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAlertShareRecordAsync(ByVal ReportId As Integer, ByVal UserRoleId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The lazily built delegate lives for the life of this proxy instance.
            If (Me.GetAlertShareRecordOperationCompleted Is Nothing) Then
                Me.GetAlertShareRecordOperationCompleted = AddressOf Me.OnGetAlertShareRecordOperationCompleted
            End If
            ' The array repeats the blocking version's ReportId, UserRoleId, cert order.
            Me.InvokeAsync("GetAlertShareRecord", New Object() {ReportId, UserRoleId, cert}, Me.GetAlertShareRecordOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAlertShareRecordOperationCompleted(ByVal arg As Object)
            ' The handler bails out early when GetAlertShareRecordCompleted has no listeners.
            If (Not (Me.GetAlertShareRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAlertShareRecordCompleted(Me, New GetAlertShareRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteAlertShareRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteAlertShareRecords(ByVal ReportId As Integer, ByVal cert As String) As String
            ' Shares its request shape with DeleteAlertRecord, but it names a different remote
            ' operation, so the two method-name strings must stay distinct.
            Dim results() As Object = Me.Invoke("DeleteAlertShareRecords", New Object() {ReportId, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteAlertShareRecordsAsync(ByVal ReportId As Integer, ByVal cert As String)
            ' Nothing is passed as the user state.
            Me.DeleteAlertShareRecordsAsync(ReportId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteAlertShareRecordsAsync(ByVal ReportId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created once and reused for later DeleteAlertShareRecords calls.
            If (Me.DeleteAlertShareRecordsOperationCompleted Is Nothing) Then
                Me.DeleteAlertShareRecordsOperationCompleted = AddressOf Me.OnDeleteAlertShareRecordsOperationCompleted
            End If
            ' A transport or SOAP error in this background call is not thrown here; it shows up
            ' later in the completed event's Error.
            Me.InvokeAsync("DeleteAlertShareRecords", New Object() {ReportId, cert}, Me.DeleteAlertShareRecordsOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteAlertShareRecordsOperationCompleted(ByVal arg As Object)
            ' Without a subscriber, a failed delete goes unnoticed by the caller.
            If (Not (Me.DeleteAlertShareRecordsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteAlertShareRecordsCompleted(Me, New DeleteAlertShareRecordsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateAlertShareField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateAlertShareField(ByVal ReportId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String) As String
            ' Five positional parameters. FieldName and Value are both sent as plain strings, so
            ' this proxy does no conversion of Value to the field's type and does not check that
            ' FieldName is valid.
            Dim results() As Object = Me.Invoke("UpdateAlertShareField", New Object() {ReportId, UserRoleId, FieldName, Value, cert})
            ' The reply string comes straight from the service with no parsing on the client side.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub UpdateAlertShareFieldAsync(ByVal ReportId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String)
            ' The short overload inserts Nothing as state before the full call.
            Me.UpdateAlertShareFieldAsync(ReportId, UserRoleId, FieldName, Value, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub UpdateAlertShareFieldAsync(ByVal ReportId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String, ByVal userState As Object)
            ' This delegate field backs every asynchronous UpdateAlertShareField call on this
            ' instance.
            If (Me.UpdateAlertShareFieldOperationCompleted Is Nothing) Then
                Me.UpdateAlertShareFieldOperationCompleted = AddressOf Me.OnUpdateAlertShareFieldOperationCompleted
            End If
            ' Keep this five-element order aligned with the synchronous call. For example,
            ' ReportId 7, UserRoleId 3, FieldName "X" and Value "Y" become {7, 3, "X", "Y", cert}.
            Me.InvokeAsync("UpdateAlertShareField", New Object() {ReportId, UserRoleId, FieldName, Value, cert}, Me.UpdateAlertShareFieldOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateAlertShareFieldOperationCompleted(ByVal arg As Object)
            ' An UpdateAlertShareFieldCompleted handler must be attached before the reply arrives,
            ' or the result is lost.
            If (Not (Me.UpdateAlertShareFieldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateAlertShareFieldCompleted(Me, New UpdateAlertShareFieldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAlertShareFieldValueAsString", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAlertShareFieldValueAsString(ByVal ReportId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String) As String
            ' Four positional parameters: the same key and field name as UpdateAlertShareField,
            ' but with no Value, since this call reads rather than writes.
            Dim results() As Object = Me.Invoke("GetAlertShareFieldValueAsString", New Object() {ReportId, UserRoleId, FieldName, cert})
            ' The field value arrives already as a string, and any typed interpretation is left to
            ' the caller.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAlertShareFieldValueAsStringAsync(ByVal ReportId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String)
            ' Nothing as state, same as the other short overloads.
            Me.GetAlertShareFieldValueAsStringAsync(ReportId, UserRoleId, FieldName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAlertShareFieldValueAsStringAsync(ByVal ReportId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetAlertShareFieldValueAsStringOperationCompleted Is Nothing) Then
                Me.GetAlertShareFieldValueAsStringOperationCompleted = AddressOf Me.OnGetAlertShareFieldValueAsStringOperationCompleted
            End If
            ' The request matches the blocking version element for element.
            Me.InvokeAsync("GetAlertShareFieldValueAsString", New Object() {ReportId, UserRoleId, FieldName, cert}, Me.GetAlertShareFieldValueAsStringOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAlertShareFieldValueAsStringOperationCompleted(ByVal arg As Object)
            ' When there is no handler for GetAlertShareFieldValueAsStringCompleted, the fetched
            ' value is thrown away.
            If (Not (Me.GetAlertShareFieldValueAsStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAlertShareFieldValueAsStringCompleted(Me, New GetAlertShareFieldValueAsStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetAlertSharesForUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetAlertSharesForUsers(ByVal ReportId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String) As String
            ' UserRoleIds is placed into the outer array as a single element, so the whole array
            ' travels as one parameter and is not spread into separate arguments. For ReportId 7
            ' and UserRoleIds {3, 5}, the outer array is {7, {3, 5}, cert}, which has three
            ' elements.
            Dim results() As Object = Me.Invoke("SetAlertSharesForUsers", New Object() {ReportId, UserRoleIds, cert})
            ' The service's reply string is returned unchanged.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetAlertSharesForUsersAsync(ByVal ReportId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String)
            ' Passes Nothing as the state object.
            Me.SetAlertSharesForUsersAsync(ReportId, UserRoleIds, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetAlertSharesForUsersAsync(ByVal ReportId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created once and shared by all asynchronous SetAlertSharesForUsers
            ' calls on this proxy.
            If (Me.SetAlertSharesForUsersOperationCompleted Is Nothing) Then
                Me.SetAlertSharesForUsersOperationCompleted = AddressOf Me.OnSetAlertSharesForUsersOperationCompleted
            End If
            ' The same nesting applies here: UserRoleIds remains one element of the argument
            ' array.
            Me.InvokeAsync("SetAlertSharesForUsers", New Object() {ReportId, UserRoleIds, cert}, Me.SetAlertSharesForUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetAlertSharesForUsersOperationCompleted(ByVal arg As Object)
            ' Without a SetAlertSharesForUsersCompleted subscriber, the outcome is ignored.
            If (Not (Me.SetAlertSharesForUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetAlertSharesForUsersCompleted(Me, New SetAlertSharesForUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ClearAlertSuppressDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClearAlertSuppressDate(ByVal ReportId As Integer, ByVal UserId As Integer, ByVal cert As String) As String
            ' The second element is a user id, not the role id the share methods take. Passing a
            ' role id here would still be sent without complaint.
            Dim results() As Object = Me.Invoke("ClearAlertSuppressDate", New Object() {ReportId, UserId, cert})
            ' The string reply is passed back untouched.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ClearAlertSuppressDateAsync(ByVal ReportId As Integer, ByVal UserId As Integer, ByVal cert As String)
            ' The short form supplies Nothing as state.
            Me.ClearAlertSuppressDateAsync(ReportId, UserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ClearAlertSuppressDateAsync(ByVal ReportId As Integer, ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The completion delegate is built lazily and reused across calls.
            If (Me.ClearAlertSuppressDateOperationCompleted Is Nothing) Then
                Me.ClearAlertSuppressDateOperationCompleted = AddressOf Me.OnClearAlertSuppressDateOperationCompleted
            End If
            ' Keeps the ReportId, UserId, cert order of the blocking call.
            Me.InvokeAsync("ClearAlertSuppressDate", New Object() {ReportId, UserId, cert}, Me.ClearAlertSuppressDateOperationCompleted, userState)
        End Sub
        
        Private Sub OnClearAlertSuppressDateOperationCompleted(ByVal arg As Object)
            ' The guard skips the cast and args allocation when ClearAlertSuppressDateCompleted
            ' has no handler.
            If (Not (Me.ClearAlertSuppressDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClearAlertSuppressDateCompleted(Me, New ClearAlertSuppressDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAlertUserDetailForStartPage", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAlertUserDetailForStartPage(ByVal UserId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Keyed by UserId alone, with no ReportId, so the reply covers whatever the service
            ' returns for that user across alerts.
            Dim results() As Object = Me.Invoke("GetAlertUserDetailForStartPage", New Object() {UserId, cert})
            ' The cast to DataSet throws InvalidCastException if the service returns another type.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAlertUserDetailForStartPageAsync(ByVal UserId As Integer, ByVal cert As String)
            ' Nothing is forwarded as the state.
            Me.GetAlertUserDetailForStartPageAsync(UserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAlertUserDetailForStartPageAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            ' One delegate serves all asynchronous calls of this operation on this instance.
            If (Me.GetAlertUserDetailForStartPageOperationCompleted Is Nothing) Then
                Me.GetAlertUserDetailForStartPageOperationCompleted = AddressOf Me.OnGetAlertUserDetailForStartPageOperationCompleted
            End If
            ' The request mirrors the synchronous UserId, cert pair.
            Me.InvokeAsync("GetAlertUserDetailForStartPage", New Object() {UserId, cert}, Me.GetAlertUserDetailForStartPageOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAlertUserDetailForStartPageOperationCompleted(ByVal arg As Object)
            ' No GetAlertUserDetailForStartPageCompleted subscriber means the DataSet is
            ' discarded.
            If (Not (Me.GetAlertUserDetailForStartPageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAlertUserDetailForStartPageCompleted(Me, New GetAlertUserDetailForStartPageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAlertUserDetailForEmailSummary", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAlertUserDetailForEmailSummary(ByVal UserNameOrStarAll As String, ByVal cert As String) As System.Data.DataSet
            ' The only string-keyed lookup here: UserNameOrStarAll is forwarded exactly as given,
            ' with no client-side checking or rewriting, and how its value is read is up to the
            ' service.
            Dim results() As Object = Me.Invoke("GetAlertUserDetailForEmailSummary", New Object() {UserNameOrStarAll, cert})
            ' The result is cast to DataSet, and Nothing passes through unchanged.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAlertUserDetailForEmailSummaryAsync(ByVal UserNameOrStarAll As String, ByVal cert As String)
            ' Nothing becomes the user state.
            Me.GetAlertUserDetailForEmailSummaryAsync(UserNameOrStarAll, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAlertUserDetailForEmailSummaryAsync(ByVal UserNameOrStarAll As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created on the first asynchronous call and reused afterwards.
            If (Me.GetAlertUserDetailForEmailSummaryOperationCompleted Is Nothing) Then
                Me.GetAlertUserDetailForEmailSummaryOperationCompleted = AddressOf Me.OnGetAlertUserDetailForEmailSummaryOperationCompleted
            End If
            ' The argument passes through unchanged, so the background request sees the same
            ' string as the blocking one.
            Me.InvokeAsync("GetAlertUserDetailForEmailSummary", New Object() {UserNameOrStarAll, cert}, Me.GetAlertUserDetailForEmailSummaryOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAlertUserDetailForEmailSummaryOperationCompleted(ByVal arg As Object)
            ' The result is only delivered when GetAlertUserDetailForEmailSummaryCompleted has a
            ' handler.
            If (Not (Me.GetAlertUserDetailForEmailSummaryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAlertUserDetailForEmailSummaryCompleted(Me, New GetAlertUserDetailForEmailSummaryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAlertUserDetailRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAlertUserDetailRecords(ByVal ReportId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Same request shape as GetAllUsersToRunAlertFor, ReportId then cert, under a
            ' different remote operation name.
            Dim results() As Object = Me.Invoke("GetAlertUserDetailRecords", New Object() {ReportId, cert})
            ' Returns the deserialized DataSet, or Nothing if the reply was empty.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAlertUserDetailRecordsAsync(ByVal ReportId As Integer, ByVal cert As String)
            ' Supplies Nothing as state.
            Me.GetAlertUserDetailRecordsAsync(ReportId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAlertUserDetailRecordsAsync(ByVal ReportId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The lazily built delegate is shared across calls of this operation.
            If (Me.GetAlertUserDetailRecordsOperationCompleted Is Nothing) Then
                Me.GetAlertUserDetailRecordsOperationCompleted = AddressOf Me.OnGetAlertUserDetailRecordsOperationCompleted
            End If
            ' The background request carries the same two elements as the blocking one.
            Me.InvokeAsync("GetAlertUserDetailRecords", New Object() {ReportId, cert}, Me.GetAlertUserDetailRecordsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAlertUserDetailRecordsOperationCompleted(ByVal arg As Object)
            ' This guard has the same effect as the others: with no handler for
            ' GetAlertUserDetailRecordsCompleted, the finished call is not reported.
            If (Not (Me.GetAlertUserDetailRecordsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAlertUserDetailRecordsCompleted(Me, New GetAlertUserDetailRecordsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
