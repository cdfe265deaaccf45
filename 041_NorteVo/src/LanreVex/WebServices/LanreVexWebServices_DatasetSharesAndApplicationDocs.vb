' Client-side SOAP proxy calls for reading, updating, deleting and assigning dataset share
' records, and for saving, locating and fetching application documents on a remote service. Each
' operation has a blocking function that hands its arguments to the base class Invoke and casts
' the first returned object, plus a pair of Async overloads that start the same request through
' InvokeAsync and later raise a matching Completed event. The async path uses one callback
' delegate per operation, created on first use and kept in an instance field, and a private
' handler that repackages the framework's InvokeCompletedEventArgs as the operation's typed event
' args. Every operation here sends the caller's cert string as its last SOAP argument.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex

    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Completion callback for the GetAllUsersWhoHaveAccessToDataset async call. VB stores an
        ''' event's subscribers in a hidden field named after the event plus "Event", so this test
        ''' skips building event args when no handler is attached.
        ''' </summary>
        Private Sub OnGetAllUsersWhoHaveAccessToDatasetOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAllUsersWhoHaveAccessToDatasetCompletedEvent) Is Nothing) Then
                ' InvokeAsync passes an InvokeCompletedEventArgs as the callback's Object
                ' argument, so this CType is a plain reference cast; any other argument type would
                ' throw InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results is the raw Object array from the response; Error, Cancelled and
                ' UserState are forwarded unchanged so handlers can tell a failed or cancelled
                ' call from a finished one.
                RaiseEvent GetAllUsersWhoHaveAccessToDatasetCompleted(Me, New GetAllUsersWhoHaveAccessToDatasetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The attribute supplies the SOAPAction and the request and response namespaces. Wrapped
        ''' style puts each argument in its own child element under one wrapper element named after
        ''' the method, and Literal means no SOAP-encoding type annotations. The call blocks until a
        ''' reply arrives or the Timeout property expires. A server fault surfaces as a
        ''' SoapException and a transport failure as a WebException.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDatasetShareRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetDatasetShareRecord(ByVal DatasetId As Integer, ByVal UserRoleId As Integer, ByVal cert As String) As System.Data.DataSet
            ' The base class maps array positions to this method's parameters, so the array must
            ' follow the signature order. For example, DatasetId 7 and UserRoleId 3 go out as the
            ' first and second elements; swapping the two entries would send 3 as the dataset id
            ' without any error.
            Dim results() As Object = Me.Invoke("GetDatasetShareRecord", New Object() {DatasetId, UserRoleId, cert})
            ' results(0) holds the single return value. CType yields Nothing when the reply has no
            ' DataSet, and throws InvalidCastException if a different type came back.
            Return CType(results(0), System.Data.DataSet)
        End Function

        ''' <summary>
        ''' Passes Nothing as userState, so if several of these calls are running at once, their
        ''' Completed events cannot be told apart by UserState.
        ''' </summary>
        Public Overloads Sub GetDatasetShareRecordAsync(ByVal DatasetId As Integer, ByVal UserRoleId As Integer, ByVal cert As String)
            Me.GetDatasetShareRecordAsync(DatasetId, UserRoleId, cert, Nothing)
        End Sub

        ''' <summary>
        ''' The callback delegate is created on the first async call and reused after that. Two
        ''' threads that pass the Nothing test together would each assign a delegate to the same
        ''' handler, so either assignment works.
        ''' </summary>
        Public Overloads Sub GetDatasetShareRecordAsync(ByVal DatasetId As Integer, ByVal UserRoleId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetDatasetShareRecordOperationCompleted Is Nothing) Then
                Me.GetDatasetShareRecordOperationCompleted = AddressOf Me.OnGetDatasetShareRecordOperationCompleted
            End If
            ' InvokeAsync returns at once. The callback is posted through the synchronization
            ' context that was current here, so a UI caller receives the Completed event on its UI
            ' thread. userState comes back as the event's UserState, and the same object can be
            ' passed to CancelAsync to cancel this call.
            Me.InvokeAsync("GetDatasetShareRecord", New Object() {DatasetId, UserRoleId, cert}, Me.GetDatasetShareRecordOperationCompleted, userState)
        End Sub

        ''' <summary>
        ''' Runs after the GetDatasetShareRecord reply, fault or cancellation has been processed;
        ''' without subscribers the outcome, including any error, is dropped.
        ''' </summary>
        Private Sub OnGetDatasetShareRecordOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDatasetShareRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The typed args receive the whole Results array, so the DataSet is at index 0 in
                ' the same way as in the blocking call.
                RaiseEvent GetDatasetShareRecordCompleted(Me, New GetDatasetShareRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Removes share records by dataset id alone, with no role id, unlike the other share
        ''' operations. The reply is a String that this proxy does not inspect, so its meaning is
        ''' left to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteDatasetShareRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DeleteDatasetShareRecords(ByVal DatasetId As Integer, ByVal cert As String) As String
            ' Only two arguments are sent, so this array and the signature must change together if
            ' the operation gains a role filter.
            Dim results() As Object = Me.Invoke("DeleteDatasetShareRecords", New Object() {DatasetId, cert})
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Same as the four-argument form, except that UserState in the Completed event will be
        ''' Nothing.
        ''' </summary>
        Public Overloads Sub DeleteDatasetShareRecordsAsync(ByVal DatasetId As Integer, ByVal cert As String)
            Me.DeleteDatasetShareRecordsAsync(DatasetId, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Lazily binds the shared delete callback, as the other async starters do, before queuing
        ''' the request.
        ''' </summary>
        Public Overloads Sub DeleteDatasetShareRecordsAsync(ByVal DatasetId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.DeleteDatasetShareRecordsOperationCompleted Is Nothing) Then
                Me.DeleteDatasetShareRecordsOperationCompleted = AddressOf Me.OnDeleteDatasetShareRecordsOperationCompleted
            End If
            ' The request is queued with the caller's userState; the reply or fault is delivered
            ' only through DeleteDatasetShareRecordsCompleted.
            Me.InvokeAsync("DeleteDatasetShareRecords", New Object() {DatasetId, cert}, Me.DeleteDatasetShareRecordsOperationCompleted, userState)
        End Sub

        Private Sub OnDeleteDatasetShareRecordsOperationCompleted(ByVal arg As Object)
            ' Without subscribers, a failed delete raised through the async path goes unnoticed,
            ' because Error is visible only in the event args.
            If (Not (Me.DeleteDatasetShareRecordsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteDatasetShareRecordsCompleted(Me, New DeleteDatasetShareRecordsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Writes one named field of a share record, identified by dataset id and user role id.
        ''' FieldName and Value both travel as text, so this proxy does no type checking or
        ''' conversion; any parsing of Value is up to the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateDatasetShareField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function UpdateDatasetShareField(ByVal DatasetId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String) As String
            ' The array order is DatasetId, UserRoleId, FieldName, Value, cert. Because FieldName
            ' and Value are both Strings, swapping them would compile and serialize without error
            ' but write to the wrong field.
            Dim results() As Object = Me.Invoke("UpdateDatasetShareField", New Object() {DatasetId, UserRoleId, FieldName, Value, cert})
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Four-argument convenience form; it forwards to the full overload with Nothing as
        ''' userState.
        ''' </summary>
        Public Overloads Sub UpdateDatasetShareFieldAsync(ByVal DatasetId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String)
            Me.UpdateDatasetShareFieldAsync(DatasetId, UserRoleId, FieldName, Value, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the update callback once, then starts the request.
        ''' </summary>
        Public Overloads Sub UpdateDatasetShareFieldAsync(ByVal DatasetId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String, ByVal userState As Object)
            If (Me.UpdateDatasetShareFieldOperationCompleted Is Nothing) Then
                Me.UpdateDatasetShareFieldOperationCompleted = AddressOf Me.OnUpdateDatasetShareFieldOperationCompleted
            End If
            ' All five arguments and userState go to InvokeAsync in one step; the call returns
            ' before the server has applied the update.
            Me.InvokeAsync("UpdateDatasetShareField", New Object() {DatasetId, UserRoleId, FieldName, Value, cert}, Me.UpdateDatasetShareFieldOperationCompleted, userState)
        End Sub

        Private Sub OnUpdateDatasetShareFieldOperationCompleted(ByVal arg As Object)
            ' The UpdateDatasetShareFieldCompleted handlers get the server's String reply at
            ' Results index 0.
            If (Not (Me.UpdateDatasetShareFieldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateDatasetShareFieldCompleted(Me, New UpdateDatasetShareFieldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Reads one field of a share record as text. It takes the same key as
        ''' UpdateDatasetShareField (dataset id, role id, field name) minus Value, so a value
        ''' written with the update can be read back with the same three keys.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDatasetShareFieldValueAsString", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetDatasetShareFieldValueAsString(ByVal DatasetId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String) As String
            ' Four arguments, in signature order; the reply is always cast to String whatever the
            ' stored field's type.
            Dim results() As Object = Me.Invoke("GetDatasetShareFieldValueAsString", New Object() {DatasetId, UserRoleId, FieldName, cert})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub GetDatasetShareFieldValueAsStringAsync(ByVal DatasetId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String)
            Me.GetDatasetShareFieldValueAsStringAsync(DatasetId, UserRoleId, FieldName, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Reuses one delegate for every GetDatasetShareFieldValueAsString async call on this
        ''' instance.
        ''' </summary>
        Public Overloads Sub GetDatasetShareFieldValueAsStringAsync(ByVal DatasetId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetDatasetShareFieldValueAsStringOperationCompleted Is Nothing) Then
                Me.GetDatasetShareFieldValueAsStringOperationCompleted = AddressOf Me.OnGetDatasetShareFieldValueAsStringOperationCompleted
            End If
            ' The request is queued with the caller's state object, which identifies this read in
            ' the Completed event.
            Me.InvokeAsync("GetDatasetShareFieldValueAsString", New Object() {DatasetId, UserRoleId, FieldName, cert}, Me.GetDatasetShareFieldValueAsStringOperationCompleted, userState)
        End Sub

        Private Sub OnGetDatasetShareFieldValueAsStringOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDatasetShareFieldValueAsStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDatasetShareFieldValueAsStringCompleted(Me, New GetDatasetShareFieldValueAsStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Sends a whole set of role ids for one dataset in a single request. The ids are typed as
        ''' Object, so each element is serialized by its runtime type with an xsi:type marker;
        ''' mixing Integers and Strings in the array would send differently typed elements.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetDatasetSharesForUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SetDatasetSharesForUsers(ByVal DatasetId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String) As String
            ' The role id array sits as a single entry inside the argument array, not spread out,
            ' so the service receives three parameters however many ids there are.
            Dim results() As Object = Me.Invoke("SetDatasetSharesForUsers", New Object() {DatasetId, UserRoleIds, cert})
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Forwards with Nothing as userState; the UserRoleIds array is passed by reference, not
        ''' copied, so it should not be changed until the call completes.
        ''' </summary>
        Public Overloads Sub SetDatasetSharesForUsersAsync(ByVal DatasetId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String)
            Me.SetDatasetSharesForUsersAsync(DatasetId, UserRoleIds, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the bulk-share callback once per instance before queuing the call.
        ''' </summary>
        Public Overloads Sub SetDatasetSharesForUsersAsync(ByVal DatasetId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String, ByVal userState As Object)
            If (Me.SetDatasetSharesForUsersOperationCompleted Is Nothing) Then
                Me.SetDatasetSharesForUsersOperationCompleted = AddressOf Me.OnSetDatasetSharesForUsersOperationCompleted
            End If
            ' The same three-entry argument layout as the blocking call; the array stays a single
            ' parameter here as well.
            Me.InvokeAsync("SetDatasetSharesForUsers", New Object() {DatasetId, UserRoleIds, cert}, Me.SetDatasetSharesForUsersOperationCompleted, userState)
        End Sub

        Private Sub OnSetDatasetSharesForUsersOperationCompleted(ByVal arg As Object)
            ' Handlers for SetDatasetSharesForUsersCompleted must check Error themselves; a failed
            ' bulk assignment still raises this event.
            If (Not (Me.SetDatasetSharesForUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetDatasetSharesForUsersCompleted(Me, New SetDatasetSharesForUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Stores an application document with its metadata in one call. DocumentXML goes over the
        ''' wire as a String, and Compressed is only a flag sent alongside it; this proxy neither
        ''' compresses nor encodes the content. CreatedDate is a String, so the caller's own date
        ''' format is sent unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveApplicationDoc", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function SaveApplicationDoc(ByVal DocumentId As Integer, ByVal AppName As String, ByVal ApplicationDocPath As String, ByVal DocumentXML As String, ByVal Compressed As Boolean, ByVal Description As String, ByVal Tag As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String) As String
            ' Ten arguments in signature order. Several neighbouring parameters are Strings
            ' (AppName, ApplicationDocPath, DocumentXML, and later Description, Tag and
            ' CreatedDate), so a misordered edit would still compile and would send values under
            ' the wrong element names.
            Dim results() As Object = Me.Invoke("SaveApplicationDoc", New Object() {DocumentId, AppName, ApplicationDocPath, DocumentXML, Compressed, Description, Tag, UserId, CreatedDate, cert})
            Return CType(results(0), String)
        End Function

        ''' <summary>
        ''' Ten-argument form; it only adds Nothing as userState.
        ''' </summary>
        Public Overloads Sub SaveApplicationDocAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal ApplicationDocPath As String, ByVal DocumentXML As String, ByVal Compressed As Boolean, ByVal Description As String, ByVal Tag As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String)
            Me.SaveApplicationDocAsync(DocumentId, AppName, ApplicationDocPath, DocumentXML, Compressed, Description, Tag, UserId, CreatedDate, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the save callback once, then queues the request.
        ''' </summary>
        Public Overloads Sub SaveApplicationDocAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal ApplicationDocPath As String, ByVal DocumentXML As String, ByVal Compressed As Boolean, ByVal Description As String, ByVal Tag As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String, ByVal userState As Object)
            If (Me.SaveApplicationDocOperationCompleted Is Nothing) Then
                Me.SaveApplicationDocOperationCompleted = AddressOf Me.OnSaveApplicationDocOperationCompleted
            End If
            ' The document text is serialized into the request body in full, so a large
            ' DocumentXML makes a large SOAP message.
            Me.InvokeAsync("SaveApplicationDoc", New Object() {DocumentId, AppName, ApplicationDocPath, DocumentXML, Compressed, Description, Tag, UserId, CreatedDate, cert}, Me.SaveApplicationDocOperationCompleted, userState)
        End Sub

        Private Sub OnSaveApplicationDocOperationCompleted(ByVal arg As Object)
            ' Subscribers to SaveApplicationDocCompleted get the service's String reply; nothing
            ' is raised when there are none.
            If (Not (Me.SaveApplicationDocCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveApplicationDocCompleted(Me, New SaveApplicationDocCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Looks up a document's path by its numeric id within a named application; the AppName and
        ''' DocumentId pair together form the key.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetApplicationDocPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetApplicationDocPath(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String) As String
            ' Three arguments; GetApplicationDocOwner, GetApplicationDocDescription and
            ' GetApplicationDocRecord use the same array layout.
            Dim results() As Object = Me.Invoke("GetApplicationDocPath", New Object() {DocumentId, AppName, cert})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub GetApplicationDocPathAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String)
            Me.GetApplicationDocPathAsync(DocumentId, AppName, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Each lookup operation has its own callback field, so async path, owner and description
        ''' requests can be in flight together and still raise separate events.
        ''' </summary>
        Public Overloads Sub GetApplicationDocPathAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetApplicationDocPathOperationCompleted Is Nothing) Then
                Me.GetApplicationDocPathOperationCompleted = AddressOf Me.OnGetApplicationDocPathOperationCompleted
            End If
            ' Queues the path lookup with the caller's state object.
            Me.InvokeAsync("GetApplicationDocPath", New Object() {DocumentId, AppName, cert}, Me.GetApplicationDocPathOperationCompleted, userState)
        End Sub

        Private Sub OnGetApplicationDocPathOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetApplicationDocPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetApplicationDocPathCompleted(Me, New GetApplicationDocPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The same request shape as GetApplicationDocPath, differing only in method name and
        ''' SOAPAction, so a change to how documents are keyed has to be repeated in each of these
        ''' lookups.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetApplicationDocOwner", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetApplicationDocOwner(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String) As String
            ' The owner comes back as a String, in the same way as the other text lookups.
            Dim results() As Object = Me.Invoke("GetApplicationDocOwner", New Object() {DocumentId, AppName, cert})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub GetApplicationDocOwnerAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String)
            Me.GetApplicationDocOwnerAsync(DocumentId, AppName, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Lazily binds the owner-lookup callback before queuing.
        ''' </summary>
        Public Overloads Sub GetApplicationDocOwnerAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetApplicationDocOwnerOperationCompleted Is Nothing) Then
                Me.GetApplicationDocOwnerOperationCompleted = AddressOf Me.OnGetApplicationDocOwnerOperationCompleted
            End If
            Me.InvokeAsync("GetApplicationDocOwner", New Object() {DocumentId, AppName, cert}, Me.GetApplicationDocOwnerOperationCompleted, userState)
        End Sub

        Private Sub OnGetApplicationDocOwnerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetApplicationDocOwnerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetApplicationDocOwnerCompleted(Me, New GetApplicationDocOwnerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns the stored description text for a document in an application, keyed like the
        ''' path and owner lookups.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetApplicationDocDescription", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetApplicationDocDescription(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("GetApplicationDocDescription", New Object() {DocumentId, AppName, cert})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub GetApplicationDocDescriptionAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String)
            Me.GetApplicationDocDescriptionAsync(DocumentId, AppName, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the description callback on first use.
        ''' </summary>
        Public Overloads Sub GetApplicationDocDescriptionAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetApplicationDocDescriptionOperationCompleted Is Nothing) Then
                Me.GetApplicationDocDescriptionOperationCompleted = AddressOf Me.OnGetApplicationDocDescriptionOperationCompleted
            End If
            Me.InvokeAsync("GetApplicationDocDescription", New Object() {DocumentId, AppName, cert}, Me.GetApplicationDocDescriptionOperationCompleted, userState)
        End Sub

        Private Sub OnGetApplicationDocDescriptionOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetApplicationDocDescriptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetApplicationDocDescriptionCompleted(Me, New GetApplicationDocDescriptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' The reverse of GetApplicationDocPath: it takes a path and returns the id as a String,
        ''' not an Integer. A caller must convert it before using the Integer DocumentId parameters;
        ''' for example, a reply of "42" has to be parsed to 42 before it is passed to
        ''' GetApplicationDocRecord.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetApplicationDocIdFromPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetApplicationDocIdFromPath(ByVal DocumentPath As String, ByVal cert As String) As String
            ' Only the path and cert are sent; no AppName is needed for this lookup.
            Dim results() As Object = Me.Invoke("GetApplicationDocIdFromPath", New Object() {DocumentPath, cert})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub GetApplicationDocIdFromPathAsync(ByVal DocumentPath As String, ByVal cert As String)
            Me.GetApplicationDocIdFromPathAsync(DocumentPath, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the id-from-path callback once per instance.
        ''' </summary>
        Public Overloads Sub GetApplicationDocIdFromPathAsync(ByVal DocumentPath As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetApplicationDocIdFromPathOperationCompleted Is Nothing) Then
                Me.GetApplicationDocIdFromPathOperationCompleted = AddressOf Me.OnGetApplicationDocIdFromPathOperationCompleted
            End If
            ' Queues the reverse lookup; the String id arrives at Results index 0 in the Completed
            ' event.
            Me.InvokeAsync("GetApplicationDocIdFromPath", New Object() {DocumentPath, cert}, Me.GetApplicationDocIdFromPathOperationCompleted, userState)
        End Sub

        Private Sub OnGetApplicationDocIdFromPathOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetApplicationDocIdFromPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetApplicationDocIdFromPathCompleted(Me, New GetApplicationDocIdFromPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Returns the full document record as a DataSet rather than single fields, for callers
        ''' that need several columns at once.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetApplicationDocRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetApplicationDocRecord(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetApplicationDocRecord", New Object() {DocumentId, AppName, cert})
            ' As with GetDatasetShareRecord, a missing DataSet in the reply becomes Nothing after
            ' the cast, so callers should test for it before reading tables.
            Return CType(results(0), System.Data.DataSet)
        End Function

        Public Overloads Sub GetApplicationDocRecordAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String)
            Me.GetApplicationDocRecordAsync(DocumentId, AppName, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the record-fetch callback before starting the call.
        ''' </summary>
        Public Overloads Sub GetApplicationDocRecordAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetApplicationDocRecordOperationCompleted Is Nothing) Then
                Me.GetApplicationDocRecordOperationCompleted = AddressOf Me.OnGetApplicationDocRecordOperationCompleted
            End If
            Me.InvokeAsync("GetApplicationDocRecord", New Object() {DocumentId, AppName, cert}, Me.GetApplicationDocRecordOperationCompleted, userState)
        End Sub

        Private Sub OnGetApplicationDocRecordOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetApplicationDocRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetApplicationDocRecordCompleted(Me, New GetApplicationDocRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Fetches document content by path instead of by id. Compressed is sent to the service
        ''' as-is, and the String result is returned without any decompression in this proxy.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetApplicationDoc", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function GetApplicationDoc(ByVal DocumentPath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
            ' Path first, then the flag and cert, matching the signature.
            Dim results() As Object = Me.Invoke("GetApplicationDoc", New Object() {DocumentPath, Compressed, cert})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub GetApplicationDocAsync(ByVal DocumentPath As String, ByVal Compressed As Boolean, ByVal cert As String)
            Me.GetApplicationDocAsync(DocumentPath, Compressed, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the content-fetch callback once, then queues the request.
        ''' </summary>
        Public Overloads Sub GetApplicationDocAsync(ByVal DocumentPath As String, ByVal Compressed As Boolean, ByVal cert As String, ByVal userState As Object)
            If (Me.GetApplicationDocOperationCompleted Is Nothing) Then
                Me.GetApplicationDocOperationCompleted = AddressOf Me.OnGetApplicationDocOperationCompleted
            End If
            ' The whole document content returns in one response, delivered through
            ' GetApplicationDocCompleted.
            Me.InvokeAsync("GetApplicationDoc", New Object() {DocumentPath, Compressed, cert}, Me.GetApplicationDocOperationCompleted, userState)
        End Sub

        Private Sub OnGetApplicationDocOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetApplicationDocCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg, System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetApplicationDocCompleted(Me, New GetApplicationDocCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        ''' <summary>
        ''' Checks for a document by path. The answer is a String rather than a Boolean, so callers
        ''' must compare the text themselves.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesApplicationDocExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)> _
        Public Function DoesApplicationDocExist(ByVal DocumentPath As String, ByVal cert As String) As String
            ' Two arguments, path and cert, the same shape as GetApplicationDocIdFromPath.
            Dim results() As Object = Me.Invoke("DoesApplicationDocExist", New Object() {DocumentPath, cert})
            Return CType(results(0), String)
        End Function

        Public Overloads Sub DoesApplicationDocExistAsync(ByVal DocumentPath As String, ByVal cert As String)
            Me.DoesApplicationDocExistAsync(DocumentPath, cert, Nothing)
        End Sub

        ''' <summary>
        ''' Binds the existence-check callback on first use, like every other async starter in this
        ''' class.
        ''' </summary>
        Public Overloads Sub DoesApplicationDocExistAsync(ByVal DocumentPath As String, ByVal cert As String, ByVal userState As Object)
            If (Me.DoesApplicationDocExistOperationCompleted Is Nothing) Then
                Me.DoesApplicationDocExistOperationCompleted = AddressOf Me.OnDoesApplicationDocExistOperationCompleted
            End If
            ' Queues the existence check with the caller's state object; the String answer comes
            ' back in the DoesApplicationDocExistCompleted event.
            Me.InvokeAsync("DoesApplicationDocExist", New Object() {DocumentPath, cert}, Me.DoesApplicationDocExistOperationCompleted, userState)
        End Sub

    End Class

End Namespace
