' A SOAP client for a remote service that manages who can use an editor, per-user editor share
' records and their fields, and saved dashboards with their path, owner and description. Each
' operation has the same shape: a blocking function sends its arguments through the base class
' Invoke and casts the first returned value, and async overloads send the same argument array
' through InvokeAsync. Each async path lazily stores a completion delegate in a per-operation
' field, so every later call reuses it. That callback turns the base class
' InvokeCompletedEventArgs into an operation-specific event only when a handler is attached.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Starts the editor-access lookup without blocking; the result arrives later through the
        ''' GetAllUsersWhoHaveAccessToEditorCompleted event, not as a return value.
        ''' </summary>
        Public Overloads Sub GetAllUsersWhoHaveAccessToEditorAsync(ByVal EditorId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The delegate field is filled on the first async call and reused afterwards, so
            ' repeated calls do not allocate a new delegate each time; all calls to this operation
            ' share that one callback.
            If (Me.GetAllUsersWhoHaveAccessToEditorOperationCompleted Is Nothing) Then
                Me.GetAllUsersWhoHaveAccessToEditorOperationCompleted = AddressOf Me.OnGetAllUsersWhoHaveAccessToEditorOperationCompleted
            End If
            ' The base class finds the operation's SOAP metadata by this method name, so the
            ' string must match the blocking method's name exactly. The array order must match
            ' that method's parameter order, because arguments are bound by position. A non-null
            ' userState must be unique among pending calls: issuing a second call with the same
            ' object while the first is still outstanding makes InvokeAsync throw. That object is
            ' also the key for CancelAsync.
            Me.InvokeAsync("GetAllUsersWhoHaveAccessToEditor", New Object() {EditorId, cert}, Me.GetAllUsersWhoHaveAccessToEditorOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the async call finishes, whether it succeeded, failed or was cancelled.
        ''' Through the async operation machinery the base class uses, it normally runs on the
        ''' synchronization context that was current when the call started, such as a UI thread.
        ''' </summary>
        Private Sub OnGetAllUsersWhoHaveAccessToEditorOperationCompleted(ByVal arg As Object)
            ' Reading the event's hidden backing field skips building the event arguments when
            ' nobody has subscribed; the completed call's results are then dropped.
            If (Not (Me.GetAllUsersWhoHaveAccessToEditorCompletedEvent) Is Nothing) Then
                ' The base class always hands this callback an InvokeCompletedEventArgs, so the
                ' cast does not fail on this path.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' All four pieces are copied across: Results holds the return value at index 0,
                ' Error is set instead when the call failed, Cancelled marks a CancelAsync, and
                ' UserState lets a handler tell concurrent calls apart.
                RaiseEvent GetAllUsersWhoHaveAccessToEditorCompleted(Me, New GetAllUsersWhoHaveAccessToEditorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Document/literal wrapped style: the request is one element named after the operation in
        ''' the given namespace, with one child element per parameter, and the action string is sent
        ''' as the SOAPAction header. Changing either namespace or the action breaks matching with
        ''' the service.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesUserHaveAccessToEditor", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesUserHaveAccessToEditor(ByVal EditorId As Integer, ByVal UserName As String, ByVal cert As String) As String
            ' Blocks until the service replies. A SOAP fault or transport failure is thrown here
            ' as an exception rather than returned, so callers need their own handling.
            Dim results() As Object = Me.Invoke("DoesUserHaveAccessToEditor", New Object() {EditorId, UserName, cert})
            ' The wrapped response carries a single return value, so element 0 is the whole
            ' answer. What the text means (a flag, a message) is decided by the service and is not
            ' interpreted here.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience overload that passes Nothing as userState. Nothing is exempt from the
        ''' uniqueness rule, so it can be used for overlapping calls, but handlers then cannot tell
        ''' which reply belongs to which call.
        ''' </summary>
        Public Overloads Sub DoesUserHaveAccessToEditorAsync(ByVal EditorId As Integer, ByVal UserName As String, ByVal cert As String)
            Me.DoesUserHaveAccessToEditorAsync(EditorId, UserName, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same sequence as the other async operations: ensure the shared callback exists, then
        ''' queue the call with the three arguments in the blocking method's order.
        ''' </summary>
        Public Overloads Sub DoesUserHaveAccessToEditorAsync(ByVal EditorId As Integer, ByVal UserName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.DoesUserHaveAccessToEditorOperationCompleted Is Nothing) Then
                Me.DoesUserHaveAccessToEditorOperationCompleted = AddressOf Me.OnDoesUserHaveAccessToEditorOperationCompleted
            End If
            Me.InvokeAsync("DoesUserHaveAccessToEditor", New Object() {EditorId, UserName, cert}, Me.DoesUserHaveAccessToEditorOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the base completion data into DoesUserHaveAccessToEditorCompletedEventArgs,
        ''' whose result a handler reads instead of a return value.
        ''' </summary>
        Private Sub OnDoesUserHaveAccessToEditorOperationCompleted(ByVal arg As Object)
            If (Not (Me.DoesUserHaveAccessToEditorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DoesUserHaveAccessToEditorCompleted(Me, New DoesUserHaveAccessToEditorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike most operations here, this one returns an ADO.NET DataSet that was serialized in
        ''' the response and rebuilt on the client. The record is selected by the editor id together
        ''' with the user-role id.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEditorShareRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEditorShareRecord(ByVal EditorId As Integer, ByVal UserRoleId As Integer, ByVal cert As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetEditorShareRecord", New Object() {EditorId, UserRoleId, cert})
            ' If the service returns no DataSet, the cast yields Nothing rather than throwing, so
            ' callers must check before reading tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetEditorShareRecordAsync(ByVal EditorId As Integer, ByVal UserRoleId As Integer, ByVal cert As String)
            Me.GetEditorShareRecordAsync(EditorId, UserRoleId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' EditorId and UserRoleId are both integers next to each other in the array, so swapping
        ''' them compiles and is sent without any error; only the service's answer would differ.
        ''' </summary>
        Public Overloads Sub GetEditorShareRecordAsync(ByVal EditorId As Integer, ByVal UserRoleId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetEditorShareRecordOperationCompleted Is Nothing) Then
                Me.GetEditorShareRecordOperationCompleted = AddressOf Me.OnGetEditorShareRecordOperationCompleted
            End If
            Me.InvokeAsync("GetEditorShareRecord", New Object() {EditorId, UserRoleId, cert}, Me.GetEditorShareRecordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises GetEditorShareRecordCompleted. The DataSet stays inside Results until a handler
        ''' reads it.
        ''' </summary>
        Private Sub OnGetEditorShareRecordOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetEditorShareRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEditorShareRecordCompleted(Me, New GetEditorShareRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only the editor id, so the request does not name any single user role; which
        ''' records the service removes is decided on the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteEditorShareRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteEditorShareRecords(ByVal EditorId As Integer, ByVal cert As String) As String
            ' The reply is a string and no exception is raised for it, so a caller that needs to
            ' know whether the delete worked must inspect that text.
            Dim results() As Object = Me.Invoke("DeleteEditorShareRecords", New Object() {EditorId, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub DeleteEditorShareRecordsAsync(ByVal EditorId As Integer, ByVal cert As String)
            Me.DeleteEditorShareRecordsAsync(EditorId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Deletions run in the background like the other operations. Because the order in which
        ''' replies come back is not fixed, a caller that queues this together with share updates
        ''' should wait for this completion before starting updates that depend on it.
        ''' </summary>
        Public Overloads Sub DeleteEditorShareRecordsAsync(ByVal EditorId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.DeleteEditorShareRecordsOperationCompleted Is Nothing) Then
                Me.DeleteEditorShareRecordsOperationCompleted = AddressOf Me.OnDeleteEditorShareRecordsOperationCompleted
            End If
            Me.InvokeAsync("DeleteEditorShareRecords", New Object() {EditorId, cert}, Me.DeleteEditorShareRecordsOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteEditorShareRecordsOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteEditorShareRecordsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteEditorShareRecordsCompleted(Me, New DeleteEditorShareRecordsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Updates one named field on a share record. FieldName and Value are both plain strings
        ''' and are sent as-is, so nothing here checks that the field exists or that the value suits
        ''' its type.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateEditorShareField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateEditorShareField(ByVal EditorId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String) As String
            ' Five arguments in the blocking method's order; FieldName comes before Value, and
            ' since both are strings a swap would still compile.
            Dim results() As Object = Me.Invoke("UpdateEditorShareField", New Object() {EditorId, UserRoleId, FieldName, Value, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UpdateEditorShareFieldAsync(ByVal EditorId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String)
            Me.UpdateEditorShareFieldAsync(EditorId, UserRoleId, FieldName, Value, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The async form takes the same five values plus userState. To run several field updates
        ''' at once with userState, give each call its own object.
        ''' </summary>
        Public Overloads Sub UpdateEditorShareFieldAsync(ByVal EditorId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String, ByVal userState As Object)
            If (Me.UpdateEditorShareFieldOperationCompleted Is Nothing) Then
                Me.UpdateEditorShareFieldOperationCompleted = AddressOf Me.OnUpdateEditorShareFieldOperationCompleted
            End If
            Me.InvokeAsync("UpdateEditorShareField", New Object() {EditorId, UserRoleId, FieldName, Value, cert}, Me.UpdateEditorShareFieldOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateEditorShareFieldOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateEditorShareFieldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateEditorShareFieldCompleted(Me, New UpdateEditorShareFieldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The reverse of UpdateEditorShareField: the value of one named field on the share record
        ''' selected by editor id and user-role id, returned as text whatever its type on the
        ''' server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEditorShareFieldValueAsString", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEditorShareFieldValueAsString(ByVal EditorId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("GetEditorShareFieldValueAsString", New Object() {EditorId, UserRoleId, FieldName, cert})
            ' The caller must convert the returned text back to the field's real type; if the
            ' service returns nothing, the cast gives Nothing.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetEditorShareFieldValueAsStringAsync(ByVal EditorId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String)
            Me.GetEditorShareFieldValueAsStringAsync(EditorId, UserRoleId, FieldName, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the same editor id, user-role id, field name and cert order as the blocking call,
        ''' with userState added at the end.
        ''' </summary>
        Public Overloads Sub GetEditorShareFieldValueAsStringAsync(ByVal EditorId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetEditorShareFieldValueAsStringOperationCompleted Is Nothing) Then
                Me.GetEditorShareFieldValueAsStringOperationCompleted = AddressOf Me.OnGetEditorShareFieldValueAsStringOperationCompleted
            End If
            Me.InvokeAsync("GetEditorShareFieldValueAsString", New Object() {EditorId, UserRoleId, FieldName, cert}, Me.GetEditorShareFieldValueAsStringOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEditorShareFieldValueAsStringOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetEditorShareFieldValueAsStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEditorShareFieldValueAsStringCompleted(Me, New GetEditorShareFieldValueAsStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the user-role ids as an Object array, so each element is sent as a typed value and
        ''' nothing here enforces that they are integers.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetEditorSharesForUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetEditorSharesForUsers(ByVal EditorId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String) As String
            ' The id array goes in as one element of the argument array, not spread out, so it
            ' matches the single UserRoleIds parameter. A Nothing array is sent as a missing value
            ' instead of causing a local failure.
            Dim results() As Object = Me.Invoke("SetEditorSharesForUsers", New Object() {EditorId, UserRoleIds, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SetEditorSharesForUsersAsync(ByVal EditorId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String)
            Me.SetEditorSharesForUsersAsync(EditorId, UserRoleIds, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The caller's array is passed by reference into the queued call, so changing its elements
        ''' before the request has been serialized can change what is sent.
        ''' </summary>
        Public Overloads Sub SetEditorSharesForUsersAsync(ByVal EditorId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String, ByVal userState As Object)
            If (Me.SetEditorSharesForUsersOperationCompleted Is Nothing) Then
                Me.SetEditorSharesForUsersOperationCompleted = AddressOf Me.OnSetEditorSharesForUsersOperationCompleted
            End If
            Me.InvokeAsync("SetEditorSharesForUsers", New Object() {EditorId, UserRoleIds, cert}, Me.SetEditorSharesForUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetEditorSharesForUsersOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetEditorSharesForUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetEditorSharesForUsersCompleted(Me, New SetEditorSharesForUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Single-user form of SetEditorSharesForUsers: one integer user-role id instead of an
        ''' array, with a string reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetEditorSharesForUser", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetEditorSharesForUser(ByVal EditorId As Integer, ByVal UserRoleId As Integer, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("SetEditorSharesForUser", New Object() {EditorId, UserRoleId, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SetEditorSharesForUserAsync(ByVal EditorId As Integer, ByVal UserRoleId As Integer, ByVal cert As String)
            Me.SetEditorSharesForUserAsync(EditorId, UserRoleId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same pattern as the plural form. The two operations keep separate callback fields and
        ''' events, so a handler on one never sees replies from the other.
        ''' </summary>
        Public Overloads Sub SetEditorSharesForUserAsync(ByVal EditorId As Integer, ByVal UserRoleId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.SetEditorSharesForUserOperationCompleted Is Nothing) Then
                Me.SetEditorSharesForUserOperationCompleted = AddressOf Me.OnSetEditorSharesForUserOperationCompleted
            End If
            Me.InvokeAsync("SetEditorSharesForUser", New Object() {EditorId, UserRoleId, cert}, Me.SetEditorSharesForUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetEditorSharesForUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetEditorSharesForUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetEditorSharesForUserCompleted(Me, New SetEditorSharesForUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends a whole dashboard in one call. The XML travels as text and the Compressed flag is
        ''' only passed along with it; nothing here compresses, decompresses or checks the XML.
        ''' CreatedDate is a string, so its format is whatever the caller supplies.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveDashboard", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveDashboard(ByVal DashboardId As Integer, ByVal DashboardName As String, ByVal DashboardPath As String, ByVal DashboardXML As String, ByVal Compressed As Boolean, ByVal Description As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal PublishDesktop As Boolean, ByVal PublishMobile As Boolean, ByVal cert As String) As String
            ' Eleven arguments whose order must match the parameter list. Several neighbors share
            ' a type (three strings in a row, then two Booleans for desktop and mobile), so a
            ' misplaced argument compiles and is sent unnoticed.
            Dim results() As Object = Me.Invoke("SaveDashboard", New Object() {DashboardId, DashboardName, DashboardPath, DashboardXML, Compressed, Description, UserId, CreatedDate, PublishDesktop, PublishMobile, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SaveDashboardAsync(ByVal DashboardId As Integer, ByVal DashboardName As String, ByVal DashboardPath As String, ByVal DashboardXML As String, ByVal Compressed As Boolean, ByVal Description As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal PublishDesktop As Boolean, ByVal PublishMobile As Boolean, ByVal cert As String)
            Me.SaveDashboardAsync(DashboardId, DashboardName, DashboardPath, DashboardXML, Compressed, Description, UserId, CreatedDate, PublishDesktop, PublishMobile, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The async form copies the same eleven values into the array before queueing. A large
        ''' DashboardXML is kept in memory until the request is written.
        ''' </summary>
        Public Overloads Sub SaveDashboardAsync(ByVal DashboardId As Integer, ByVal DashboardName As String, ByVal DashboardPath As String, ByVal DashboardXML As String, ByVal Compressed As Boolean, ByVal Description As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal PublishDesktop As Boolean, ByVal PublishMobile As Boolean, ByVal cert As String, ByVal userState As Object)
            If (Me.SaveDashboardOperationCompleted Is Nothing) Then
                Me.SaveDashboardOperationCompleted = AddressOf Me.OnSaveDashboardOperationCompleted
            End If
            Me.InvokeAsync("SaveDashboard", New Object() {DashboardId, DashboardName, DashboardPath, DashboardXML, Compressed, Description, UserId, CreatedDate, PublishDesktop, PublishMobile, cert}, Me.SaveDashboardOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SaveDashboardCompleted; the text reply is in Results(0) of the event data, or
        ''' Error is set when the save failed.
        ''' </summary>
        Private Sub OnSaveDashboardOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveDashboardCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveDashboardCompleted(Me, New SaveDashboardCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Lists dashboards as a DataSet. Owner and OwnerOnly are the filter pair that
        ''' GetDashboardsCount also takes, so the same values give a list and a count for the same
        ''' selection.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDashboards", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDashboards(ByVal Owner As String, ByVal OwnerOnly As Boolean, ByVal cert As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetDashboards", New Object() {Owner, OwnerOnly, cert})
            ' A missing DataSet in the reply becomes Nothing here instead of an empty set.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetDashboardsAsync(ByVal Owner As String, ByVal OwnerOnly As Boolean, ByVal cert As String)
            Me.GetDashboardsAsync(Owner, OwnerOnly, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetDashboardsAsync(ByVal Owner As String, ByVal OwnerOnly As Boolean, ByVal cert As String, ByVal userState As Object)
            If (Me.GetDashboardsOperationCompleted Is Nothing) Then
                Me.GetDashboardsOperationCompleted = AddressOf Me.OnGetDashboardsOperationCompleted
            End If
            Me.InvokeAsync("GetDashboards", New Object() {Owner, OwnerOnly, cert}, Me.GetDashboardsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDashboardsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDashboardsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDashboardsCompleted(Me, New GetDashboardsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns only the number of dashboards for the Owner and OwnerOnly filter, so a caller
        ''' can size or page results without downloading the DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDashboardsCount", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDashboardsCount(ByVal Owner As String, ByVal OwnerOnly As Boolean, ByVal cert As String) As Integer
            Dim results() As Object = Me.Invoke("GetDashboardsCount", New Object() {Owner, OwnerOnly, cert})
            ' The boxed integer is unboxed here; for example, a reply of 7 comes back as Integer
            ' 7. Under VB conversion rules a Nothing value would become 0 rather than throwing.
            Return CType(results(0),Integer)
        End Function
        
        Public Overloads Sub GetDashboardsCountAsync(ByVal Owner As String, ByVal OwnerOnly As Boolean, ByVal cert As String)
            Me.GetDashboardsCountAsync(Owner, OwnerOnly, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Takes the same filter arguments in the same order as GetDashboards, so one pair of
        ''' values can drive both async calls.
        ''' </summary>
        Public Overloads Sub GetDashboardsCountAsync(ByVal Owner As String, ByVal OwnerOnly As Boolean, ByVal cert As String, ByVal userState As Object)
            If (Me.GetDashboardsCountOperationCompleted Is Nothing) Then
                Me.GetDashboardsCountOperationCompleted = AddressOf Me.OnGetDashboardsCountOperationCompleted
            End If
            Me.InvokeAsync("GetDashboardsCount", New Object() {Owner, OwnerOnly, cert}, Me.GetDashboardsCountOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDashboardsCountOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDashboardsCountCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDashboardsCountCompleted(Me, New GetDashboardsCountCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up one stored dashboard attribute by id. This and the owner and description
        ''' lookups each take only the id and cert and return a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDashboardPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDashboardPath(ByVal DashboardId As Integer, ByVal cert As String) As String
            ' A two-element array of id then cert. GetDashboardOwner and GetDashboardDescription
            ' build the same layout, so only the method name string tells the three apart.
            Dim results() As Object = Me.Invoke("GetDashboardPath", New Object() {DashboardId, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetDashboardPathAsync(ByVal DashboardId As Integer, ByVal cert As String)
            Me.GetDashboardPathAsync(DashboardId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetDashboardPathAsync(ByVal DashboardId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetDashboardPathOperationCompleted Is Nothing) Then
                Me.GetDashboardPathOperationCompleted = AddressOf Me.OnGetDashboardPathOperationCompleted
            End If
            Me.InvokeAsync("GetDashboardPath", New Object() {DashboardId, cert}, Me.GetDashboardPathOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDashboardPathOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDashboardPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDashboardPathCompleted(Me, New GetDashboardPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the owner of the dashboard as text. Nothing here checks the reply, so an unknown
        ''' id gives whatever string or Nothing the service sends.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDashboardOwner", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDashboardOwner(ByVal DashboardId As Integer, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("GetDashboardOwner", New Object() {DashboardId, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetDashboardOwnerAsync(ByVal DashboardId As Integer, ByVal cert As String)
            Me.GetDashboardOwnerAsync(DashboardId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Its callback field and event are separate from the path lookup's, so the two can be
        ''' pending at the same time without sharing handlers.
        ''' </summary>
        Public Overloads Sub GetDashboardOwnerAsync(ByVal DashboardId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetDashboardOwnerOperationCompleted Is Nothing) Then
                Me.GetDashboardOwnerOperationCompleted = AddressOf Me.OnGetDashboardOwnerOperationCompleted
            End If
            Me.InvokeAsync("GetDashboardOwner", New Object() {DashboardId, cert}, Me.GetDashboardOwnerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDashboardOwnerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDashboardOwnerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDashboardOwnerCompleted(Me, New GetDashboardOwnerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the dashboard's description as stored by SaveDashboard's Description argument,
        ''' fetched on its own without the XML body.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDashboardDescription", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDashboardDescription(ByVal DashboardId As Integer, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("GetDashboardDescription", New Object() {DashboardId, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Convenience async form that passes Nothing as userState to the three-argument overload,
        ''' so its reply arrives through the description-completed event with no way to tell
        ''' overlapping calls apart.
        ''' </summary>
        Public Overloads Sub GetDashboardDescriptionAsync(ByVal DashboardId As Integer, ByVal cert As String)
            Me.GetDashboardDescriptionAsync(DashboardId, cert, Nothing)
        End Sub
        
    End Class
    
End Namespace
