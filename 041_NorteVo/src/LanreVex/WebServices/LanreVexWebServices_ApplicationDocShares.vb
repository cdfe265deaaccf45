' Client-side SOAP proxy calls for a document-sharing service: moving and deleting application
' documents, listing who a document is shared with, and setting, reading and clearing share
' records. Each of these operations has a blocking function, which sends its arguments through
' Invoke and casts the first reply element, plus a pair of Async subs, which send the same
' argument array through InvokeAsync. Each Async sub caches a callback delegate in a field for
' that operation. The callback turns the library's InvokeCompletedEventArgs into an args object
' for that operation and raises the matching Completed event. Every request carries a cert string
' as its last wire argument, passed through untouched.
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
    ''' Completion callback for DoesApplicationDocExist; the base class's async machinery calls it
    ''' with the completion data typed as Object.
    ''' </summary>
    Private Sub OnDoesApplicationDocExistOperationCompleted(ByVal arg As Object)
        ' DoesApplicationDocExistCompletedEvent is the hidden backing delegate VB generates for
        ' the DoesApplicationDocExistCompleted event; it is Nothing when no handler is attached,
        ' and then the reply, including any error it carries, is dropped without notice.
        If (Not (Me.DoesApplicationDocExistCompletedEvent) Is Nothing) Then
            ' The base class hands over an InvokeCompletedEventArgs as the Object argument, so a
            ' direct cast recovers it.
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Results, Error, Cancelled and UserState are copied in that order into the typed
            ' args; a failed call still raises the event, with Error set.
            RaiseEvent DoesApplicationDocExistCompleted(Me, New DoesApplicationDocExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Document/literal, wrapped style: the arguments travel inside one request element named after
    ''' the operation, each as a child named after its VB parameter, so renaming DocumentId,
    ''' AppName, DocumentPath or cert changes the message the server receives.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteApplicationDoc", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DeleteApplicationDoc(ByVal DocumentId As Integer, ByVal AppName As String, ByVal DocumentPath As String, ByVal cert As String) As String
        ' Invoke finds this method by the string name to read its SOAP attribute and parameter
        ' list, so the string must equal the method name and the array must list arguments in
        ' signature order. The call blocks until the reply arrives; server faults surface as
        ' SoapException and transport failures as WebException.
        Dim results() As Object = Me.Invoke("DeleteApplicationDoc", New Object() {DocumentId, AppName, DocumentPath, cert})
        ' Element 0 is the return value; if the reply's return element is nil, results(0) is
        ' Nothing and the function returns Nothing.
        Return CType(results(0),String)
    End Function
    
    ''' <summary>
    ''' Passes Nothing as userState, so a completed handler cannot tell this call apart from other
    ''' pending DeleteApplicationDoc calls.
    ''' </summary>
    Public Overloads Sub DeleteApplicationDocAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal DocumentPath As String, ByVal cert As String)
        Me.DeleteApplicationDocAsync(DocumentId, AppName, DocumentPath, cert, Nothing)
    End Sub
    
    ''' <summary>
    ''' Starts the request and returns at once; the outcome arrives only through
    ''' DeleteApplicationDocCompleted, posted to the synchronization context that was current when
    ''' this sub was called.
    ''' </summary>
    Public Overloads Sub DeleteApplicationDocAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal DocumentPath As String, ByVal cert As String, ByVal userState As Object)
        ' The delegate is created on first use and kept in the field, so later calls reuse one
        ' callback instance instead of allocating a new one.
        If (Me.DeleteApplicationDocOperationCompleted Is Nothing) Then
            Me.DeleteApplicationDocOperationCompleted = AddressOf Me.OnDeleteApplicationDocOperationCompleted
        End If
        ' userState goes to the base class unchanged and comes back in the event args; the
        ' argument array must match the synchronous version's, since both are serialized against
        ' the same signature.
        Me.InvokeAsync("DeleteApplicationDoc", New Object() {DocumentId, AppName, DocumentPath, cert}, Me.DeleteApplicationDocOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Handlers attached after the request started still receive the result, because the event
    ''' field is read only here, when the reply arrives.
    ''' </summary>
    Private Sub OnDeleteApplicationDocOperationCompleted(ByVal arg As Object)
        If (Not (Me.DeleteApplicationDocCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent DeleteApplicationDocCompleted(Me, New DeleteApplicationDocCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' SourcePath precedes DestinationPath on the wire; both are plain strings, so swapping them at
    ''' a call site compiles and moves the document the other way.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MoveApplicationDoc", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function MoveApplicationDoc(ByVal DocumentId As Integer, ByVal AppName As String, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String) As String
        ' Five wire arguments: DocumentId and AppName, then the two paths, then cert; keep this
        ' array in step with the parameter list when editing.
        Dim results() As Object = Me.Invoke("MoveApplicationDoc", New Object() {DocumentId, AppName, SourcePath, DestinationPath, cert})
        ' The string reply is returned as is; nothing here inspects it, so any success or failure
        ' convention must be handled by the caller.
        Return CType(results(0),String)
    End Function
    
    ''' <summary>
    ''' Shorthand for the six-argument overload with a Nothing userState.
    ''' </summary>
    Public Overloads Sub MoveApplicationDocAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String)
        Me.MoveApplicationDocAsync(DocumentId, AppName, SourcePath, DestinationPath, cert, Nothing)
    End Sub
    
    Public Overloads Sub MoveApplicationDocAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String, ByVal userState As Object)
        If (Me.MoveApplicationDocOperationCompleted Is Nothing) Then
            Me.MoveApplicationDocOperationCompleted = AddressOf Me.OnMoveApplicationDocOperationCompleted
        End If
        ' The userState passed here is the only value the completed event gives back to identify
        ' which move finished.
        Me.InvokeAsync("MoveApplicationDoc", New Object() {DocumentId, AppName, SourcePath, DestinationPath, cert}, Me.MoveApplicationDocOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Raises MoveApplicationDocCompleted even when the move failed or was cancelled; subscribers
    ''' must check Error and Cancelled before reading the outcome.
    ''' </summary>
    Private Sub OnMoveApplicationDocOperationCompleted(ByVal arg As Object)
        If (Not (Me.MoveApplicationDocCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent MoveApplicationDocCompleted(Me, New MoveApplicationDocCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Unlike the document-id operations, this lookup is keyed on the SharedWith string, sent first
    ''' on the wire, together with AppName.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetApplicationDocSharesBySharedWith", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetApplicationDocSharesBySharedWith(ByVal SharedWith As String, ByVal AppName As String, ByVal cert As String) As System.Data.DataSet
        Dim results() As Object = Me.Invoke("GetApplicationDocSharesBySharedWith", New Object() {SharedWith, AppName, cert})
        ' The DataSet is rebuilt from the schema and diffgram in the reply, so its tables and
        ' columns are whatever the server sent; a nil reply yields Nothing.
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    ''' <summary>
    ''' Same call with userState set to Nothing.
    ''' </summary>
    Public Overloads Sub GetApplicationDocSharesBySharedWithAsync(ByVal SharedWith As String, ByVal AppName As String, ByVal cert As String)
        Me.GetApplicationDocSharesBySharedWithAsync(SharedWith, AppName, cert, Nothing)
    End Sub
    
    ''' <summary>
    ''' Only the first call stores the callback; nothing here resets the field, so it stays bound to
    ''' this instance's handler.
    ''' </summary>
    Public Overloads Sub GetApplicationDocSharesBySharedWithAsync(ByVal SharedWith As String, ByVal AppName As String, ByVal cert As String, ByVal userState As Object)
        If (Me.GetApplicationDocSharesBySharedWithOperationCompleted Is Nothing) Then
            Me.GetApplicationDocSharesBySharedWithOperationCompleted = AddressOf Me.OnGetApplicationDocSharesBySharedWithOperationCompleted
        End If
        ' Argument order SharedWith, AppName, cert must match the synchronous method's array.
        Me.InvokeAsync("GetApplicationDocSharesBySharedWith", New Object() {SharedWith, AppName, cert}, Me.GetApplicationDocSharesBySharedWithOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' The DataSet stays inside Results here; GetApplicationDocSharesBySharedWithCompletedEventArgs
    ''' receives it uncast.
    ''' </summary>
    Private Sub OnGetApplicationDocSharesBySharedWithOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetApplicationDocSharesBySharedWithCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetApplicationDocSharesBySharedWithCompleted(Me, New GetApplicationDocSharesBySharedWithCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' DocumentId and AppName together identify the document in this request; the reply is a
    ''' DataSet of roles.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserRolesSharedWithApplicationDoc", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetUserRolesSharedWithApplicationDoc(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String) As System.Data.DataSet
        Dim results() As Object = Me.Invoke("GetUserRolesSharedWithApplicationDoc", New Object() {DocumentId, AppName, cert})
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    ''' <summary>
    ''' Delegates with userState Nothing.
    ''' </summary>
    Public Overloads Sub GetUserRolesSharedWithApplicationDocAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String)
        Me.GetUserRolesSharedWithApplicationDocAsync(DocumentId, AppName, cert, Nothing)
    End Sub
    
    ''' <summary>
    ''' Calling this again before the first reply starts a second, independent request; each raises
    ''' its own completed event, told apart only by userState.
    ''' </summary>
    Public Overloads Sub GetUserRolesSharedWithApplicationDocAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String, ByVal userState As Object)
        If (Me.GetUserRolesSharedWithApplicationDocOperationCompleted Is Nothing) Then
            Me.GetUserRolesSharedWithApplicationDocOperationCompleted = AddressOf Me.OnGetUserRolesSharedWithApplicationDocOperationCompleted
        End If
        Me.InvokeAsync("GetUserRolesSharedWithApplicationDoc", New Object() {DocumentId, AppName, cert}, Me.GetUserRolesSharedWithApplicationDocOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Same callback pattern as the others, bound to GetUserRolesSharedWithApplicationDocCompleted.
    ''' </summary>
    Private Sub OnGetUserRolesSharedWithApplicationDocOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetUserRolesSharedWithApplicationDocCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetUserRolesSharedWithApplicationDocCompleted(Me, New GetUserRolesSharedWithApplicationDocCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAllUsersWhoHaveAccessToApplicationDoc", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetAllUsersWhoHaveAccessToApplicationDoc(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String) As System.Data.DataSet
        ' Same three-argument shape as GetUserRolesSharedWithApplicationDoc; only the operation
        ' name string tells the two requests apart, so a copied line must have that string
        ' updated.
        Dim results() As Object = Me.Invoke("GetAllUsersWhoHaveAccessToApplicationDoc", New Object() {DocumentId, AppName, cert})
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    Public Overloads Sub GetAllUsersWhoHaveAccessToApplicationDocAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String)
        Me.GetAllUsersWhoHaveAccessToApplicationDocAsync(DocumentId, AppName, cert, Nothing)
    End Sub
    
    ''' <summary>
    ''' This operation has its own callback field, so its completions are never routed to another
    ''' operation's event.
    ''' </summary>
    Public Overloads Sub GetAllUsersWhoHaveAccessToApplicationDocAsync(ByVal DocumentId As Integer, ByVal AppName As String, ByVal cert As String, ByVal userState As Object)
        If (Me.GetAllUsersWhoHaveAccessToApplicationDocOperationCompleted Is Nothing) Then
            Me.GetAllUsersWhoHaveAccessToApplicationDocOperationCompleted = AddressOf Me.OnGetAllUsersWhoHaveAccessToApplicationDocOperationCompleted
        End If
        Me.InvokeAsync("GetAllUsersWhoHaveAccessToApplicationDoc", New Object() {DocumentId, AppName, cert}, Me.GetAllUsersWhoHaveAccessToApplicationDocOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Forwards the outcome of GetAllUsersWhoHaveAccessToApplicationDoc, errors included, to its
    ''' completed event.
    ''' </summary>
    Private Sub OnGetAllUsersWhoHaveAccessToApplicationDocOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetAllUsersWhoHaveAccessToApplicationDocCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetAllUsersWhoHaveAccessToApplicationDocCompleted(Me, New GetAllUsersWhoHaveAccessToApplicationDocCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Targets one document and user role by two integer ids, with no AppName; IsShared travels as
    ''' a boolean element between them and cert.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetApplicationDocShare", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function SetApplicationDocShare(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal IsShared As Boolean, ByVal cert As String) As String
        ' Four arguments in signature order: DocumentId, UserRoleId, IsShared, cert.
        Dim results() As Object = Me.Invoke("SetApplicationDocShare", New Object() {DocumentId, UserRoleId, IsShared, cert})
        Return CType(results(0),String)
    End Function
    
    ''' <summary>
    ''' Omits userState, so the completed event reports Nothing there.
    ''' </summary>
    Public Overloads Sub SetApplicationDocShareAsync(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal IsShared As Boolean, ByVal cert As String)
        Me.SetApplicationDocShareAsync(DocumentId, UserRoleId, IsShared, cert, Nothing)
    End Sub
    
    Public Overloads Sub SetApplicationDocShareAsync(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal IsShared As Boolean, ByVal cert As String, ByVal userState As Object)
        If (Me.SetApplicationDocShareOperationCompleted Is Nothing) Then
            Me.SetApplicationDocShareOperationCompleted = AddressOf Me.OnSetApplicationDocShareOperationCompleted
        End If
        Me.InvokeAsync("SetApplicationDocShare", New Object() {DocumentId, UserRoleId, IsShared, cert}, Me.SetApplicationDocShareOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' A subscriber added to SetApplicationDocShareCompleted after this callback has run sees
    ''' nothing of that call.
    ''' </summary>
    Private Sub OnSetApplicationDocShareOperationCompleted(ByVal arg As Object)
        If (Not (Me.SetApplicationDocShareCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent SetApplicationDocShareCompleted(Me, New SetApplicationDocShareCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Boolean query keyed on DocumentId and UserRoleId, again without AppName.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsApplicationDocShared", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function IsApplicationDocShared(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal cert As String) As Boolean
        Dim results() As Object = Me.Invoke("IsApplicationDocShared", New Object() {DocumentId, UserRoleId, cert})
        ' CType of Nothing to Boolean yields False in VB, so a nil return element reads the same
        ' as an explicit false answer and callers cannot tell the two apart.
        Return CType(results(0),Boolean)
    End Function
    
    ''' <summary>
    ''' Passes Nothing as userState.
    ''' </summary>
    Public Overloads Sub IsApplicationDocSharedAsync(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal cert As String)
        Me.IsApplicationDocSharedAsync(DocumentId, UserRoleId, cert, Nothing)
    End Sub
    
    Public Overloads Sub IsApplicationDocSharedAsync(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal cert As String, ByVal userState As Object)
        If (Me.IsApplicationDocSharedOperationCompleted Is Nothing) Then
            Me.IsApplicationDocSharedOperationCompleted = AddressOf Me.OnIsApplicationDocSharedOperationCompleted
        End If
        Me.InvokeAsync("IsApplicationDocShared", New Object() {DocumentId, UserRoleId, cert}, Me.IsApplicationDocSharedOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' The Boolean stays boxed in Results; unboxing it is left to
    ''' IsApplicationDocSharedCompletedEventArgs.
    ''' </summary>
    Private Sub OnIsApplicationDocSharedOperationCompleted(ByVal arg As Object)
        If (Not (Me.IsApplicationDocSharedCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent IsApplicationDocSharedCompleted(Me, New IsApplicationDocSharedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Returns the server's DataSet for one DocumentId and UserRoleId pair without checking whether
    ''' it holds rows; callers must handle an empty table or Nothing.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetApplicationDocShareRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetApplicationDocShareRecord(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal cert As String) As System.Data.DataSet
        Dim results() As Object = Me.Invoke("GetApplicationDocShareRecord", New Object() {DocumentId, UserRoleId, cert})
        Return CType(results(0),System.Data.DataSet)
    End Function
    
    ''' <summary>
    ''' Passes Nothing as userState.
    ''' </summary>
    Public Overloads Sub GetApplicationDocShareRecordAsync(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal cert As String)
        Me.GetApplicationDocShareRecordAsync(DocumentId, UserRoleId, cert, Nothing)
    End Sub
    
    Public Overloads Sub GetApplicationDocShareRecordAsync(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal cert As String, ByVal userState As Object)
        If (Me.GetApplicationDocShareRecordOperationCompleted Is Nothing) Then
            Me.GetApplicationDocShareRecordOperationCompleted = AddressOf Me.OnGetApplicationDocShareRecordOperationCompleted
        End If
        Me.InvokeAsync("GetApplicationDocShareRecord", New Object() {DocumentId, UserRoleId, cert}, Me.GetApplicationDocShareRecordOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Same callback pattern, raising GetApplicationDocShareRecordCompleted.
    ''' </summary>
    Private Sub OnGetApplicationDocShareRecordOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetApplicationDocShareRecordCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetApplicationDocShareRecordCompleted(Me, New GetApplicationDocShareRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' The request names only the document id and cert, with no role or application to narrow it.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteApplicationDocShareRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function DeleteApplicationDocShareRecords(ByVal DocumentId As Integer, ByVal cert As String) As String
        ' Two-element array; its order must stay DocumentId, cert.
        Dim results() As Object = Me.Invoke("DeleteApplicationDocShareRecords", New Object() {DocumentId, cert})
        Return CType(results(0),String)
    End Function
    
    ''' <summary>
    ''' Passes Nothing as userState.
    ''' </summary>
    Public Overloads Sub DeleteApplicationDocShareRecordsAsync(ByVal DocumentId As Integer, ByVal cert As String)
        Me.DeleteApplicationDocShareRecordsAsync(DocumentId, cert, Nothing)
    End Sub
    
    Public Overloads Sub DeleteApplicationDocShareRecordsAsync(ByVal DocumentId As Integer, ByVal cert As String, ByVal userState As Object)
        If (Me.DeleteApplicationDocShareRecordsOperationCompleted Is Nothing) Then
            Me.DeleteApplicationDocShareRecordsOperationCompleted = AddressOf Me.OnDeleteApplicationDocShareRecordsOperationCompleted
        End If
        Me.InvokeAsync("DeleteApplicationDocShareRecords", New Object() {DocumentId, cert}, Me.DeleteApplicationDocShareRecordsOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Reports a deletion that failed the same way as one that succeeded, distinguished only by
    ''' Error in the event args.
    ''' </summary>
    Private Sub OnDeleteApplicationDocShareRecordsOperationCompleted(ByVal arg As Object)
        If (Not (Me.DeleteApplicationDocShareRecordsCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent DeleteApplicationDocShareRecordsCompleted(Me, New DeleteApplicationDocShareRecordsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' FieldName and Value are both plain strings; no conversion or validation of either happens
    ''' here.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateApplicationDocShareField", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function UpdateApplicationDocShareField(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String) As String
        ' Order DocumentId, UserRoleId, FieldName, Value, cert; swapping FieldName and Value
        ' compiles but sends a different request.
        Dim results() As Object = Me.Invoke("UpdateApplicationDocShareField", New Object() {DocumentId, UserRoleId, FieldName, Value, cert})
        Return CType(results(0),String)
    End Function
    
    ''' <summary>
    ''' Passes Nothing as userState.
    ''' </summary>
    Public Overloads Sub UpdateApplicationDocShareFieldAsync(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String)
        Me.UpdateApplicationDocShareFieldAsync(DocumentId, UserRoleId, FieldName, Value, cert, Nothing)
    End Sub
    
    Public Overloads Sub UpdateApplicationDocShareFieldAsync(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal Value As String, ByVal cert As String, ByVal userState As Object)
        If (Me.UpdateApplicationDocShareFieldOperationCompleted Is Nothing) Then
            Me.UpdateApplicationDocShareFieldOperationCompleted = AddressOf Me.OnUpdateApplicationDocShareFieldOperationCompleted
        End If
        Me.InvokeAsync("UpdateApplicationDocShareField", New Object() {DocumentId, UserRoleId, FieldName, Value, cert}, Me.UpdateApplicationDocShareFieldOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Same callback pattern, raising UpdateApplicationDocShareFieldCompleted.
    ''' </summary>
    Private Sub OnUpdateApplicationDocShareFieldOperationCompleted(ByVal arg As Object)
        If (Not (Me.UpdateApplicationDocShareFieldCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent UpdateApplicationDocShareFieldCompleted(Me, New UpdateApplicationDocShareFieldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Takes the same DocumentId, UserRoleId and FieldName as UpdateApplicationDocShareField,
    ''' without Value, and returns a String.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetApplicationDocShareFieldValueAsString", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function GetApplicationDocShareFieldValueAsString(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String) As String
        Dim results() As Object = Me.Invoke("GetApplicationDocShareFieldValueAsString", New Object() {DocumentId, UserRoleId, FieldName, cert})
        ' A nil reply comes back as Nothing, not an empty string, so check for both before use.
        Return CType(results(0),String)
    End Function
    
    ''' <summary>
    ''' Passes Nothing as userState.
    ''' </summary>
    Public Overloads Sub GetApplicationDocShareFieldValueAsStringAsync(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String)
        Me.GetApplicationDocShareFieldValueAsStringAsync(DocumentId, UserRoleId, FieldName, cert, Nothing)
    End Sub
    
    Public Overloads Sub GetApplicationDocShareFieldValueAsStringAsync(ByVal DocumentId As Integer, ByVal UserRoleId As Integer, ByVal FieldName As String, ByVal cert As String, ByVal userState As Object)
        If (Me.GetApplicationDocShareFieldValueAsStringOperationCompleted Is Nothing) Then
            Me.GetApplicationDocShareFieldValueAsStringOperationCompleted = AddressOf Me.OnGetApplicationDocShareFieldValueAsStringOperationCompleted
        End If
        Me.InvokeAsync("GetApplicationDocShareFieldValueAsString", New Object() {DocumentId, UserRoleId, FieldName, cert}, Me.GetApplicationDocShareFieldValueAsStringOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Same callback pattern, raising GetApplicationDocShareFieldValueAsStringCompleted.
    ''' </summary>
    Private Sub OnGetApplicationDocShareFieldValueAsStringOperationCompleted(ByVal arg As Object)
        If (Not (Me.GetApplicationDocShareFieldValueAsStringCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent GetApplicationDocShareFieldValueAsStringCompleted(Me, New GetApplicationDocShareFieldValueAsStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' UserRoleIds is typed Object(), so the serializer writes each element with its runtime type;
    ''' an element of a type it was not prepared for makes the request fail while it is being built.
    ''' </summary>
    <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetApplicationDocSharesForUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
    Public Function SetApplicationDocSharesForUsers(ByVal DocumentId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String) As String
        ' The whole array goes as one argument, between DocumentId and cert.
        Dim results() As Object = Me.Invoke("SetApplicationDocSharesForUsers", New Object() {DocumentId, UserRoleIds, cert})
        Return CType(results(0),String)
    End Function
    
    ''' <summary>
    ''' Passes Nothing as userState.
    ''' </summary>
    Public Overloads Sub SetApplicationDocSharesForUsersAsync(ByVal DocumentId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String)
        Me.SetApplicationDocSharesForUsersAsync(DocumentId, UserRoleIds, cert, Nothing)
    End Sub
    
    Public Overloads Sub SetApplicationDocSharesForUsersAsync(ByVal DocumentId As Integer, ByVal UserRoleIds() As Object, ByVal cert As String, ByVal userState As Object)
        If (Me.SetApplicationDocSharesForUsersOperationCompleted Is Nothing) Then
            Me.SetApplicationDocSharesForUsersOperationCompleted = AddressOf Me.OnSetApplicationDocSharesForUsersOperationCompleted
        End If
        ' The argument list holds the caller's UserRoleIds instance itself, not a copy, so leave
        ' that array unchanged until the completed event fires.
        Me.InvokeAsync("SetApplicationDocSharesForUsers", New Object() {DocumentId, UserRoleIds, cert}, Me.SetApplicationDocSharesForUsersOperationCompleted, userState)
    End Sub
    
    ''' <summary>
    ''' Last callback in the class; like the rest, it only forwards the outcome when
    ''' SetApplicationDocSharesForUsersCompleted has subscribers.
    ''' </summary>
    Private Sub OnSetApplicationDocSharesForUsersOperationCompleted(ByVal arg As Object)
        If (Not (Me.SetApplicationDocSharesForUsersCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent SetApplicationDocSharesForUsersCompleted(Me, New SetApplicationDocSharesForUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
End Class

End Namespace
