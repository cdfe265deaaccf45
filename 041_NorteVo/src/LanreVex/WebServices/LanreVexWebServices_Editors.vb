' Exposes a set of remote SOAP operations as ordinary methods of this client. The operations
' store, look up, list, move, delete and report sharing of editor entries. Operations follow one
' pattern. A blocking function passes its arguments to the base class Invoke and casts the first
' result. Async overloads start the same call through InvokeAsync with a callback delegate that is
' created once and kept in a per-operation field. A private handler turns the base class
' completion data into an operation-specific EventArgs and raises the matching Completed event.
' Every operation shown sends a cert string as its final argument.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The SOAP action named here goes out as the request's SOAPAction header. The wrapped
        ''' literal style serializes the call as one element named after the operation, with one
        ''' child element per parameter, named after that parameter. Renaming a parameter of this
        ''' function therefore changes the XML the server receives, and the same holds for every
        ''' attributed function below.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveEditor", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveEditor(ByVal EditorId As Integer, ByVal EditorPath As String, ByVal EditorXML As String, ByVal Compressed As Boolean, ByVal Description As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal GroupName As String, ByVal cert As String) As String
            ' Invoke finds this function's attribute by the name given as a string, so that name
            ' must stay equal to the function's own name. The array must list the arguments in
            ' declaration order. The call blocks until the response arrives. A SOAP fault is
            ' thrown to the caller as a SoapException. CreatedDate travels as plain text, so its
            ' format is whatever the caller builds; no date conversion happens here.
            Dim results() As Object = Me.Invoke("SaveEditor", New Object() {EditorId, EditorPath, EditorXML, Compressed, Description, UserId, CreatedDate, GroupName, cert})
            ' Element 0 of the result array holds the return value. If the response carries no
            ' value, CType turns Nothing into a Nothing string rather than throwing.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passing Nothing as userState leaves this call with no state that tells it apart.
        ''' Starting a second stateless asynchronous call on the same client instance before the
        ''' first finishes makes the base class throw InvalidOperationException. Give each
        ''' concurrent call its own userState.
        ''' </summary>
        Public Overloads Sub SaveEditorAsync(ByVal EditorId As Integer, ByVal EditorPath As String, ByVal EditorXML As String, ByVal Compressed As Boolean, ByVal Description As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal GroupName As String, ByVal cert As String)
            Me.SaveEditorAsync(EditorId, EditorPath, EditorXML, Compressed, Description, UserId, CreatedDate, GroupName, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState comes back unchanged in the completed event arguments. It is also the key the
        ''' base class CancelAsync uses to cancel this particular call.
        ''' </summary>
        Public Overloads Sub SaveEditorAsync(ByVal EditorId As Integer, ByVal EditorPath As String, ByVal EditorXML As String, ByVal Compressed As Boolean, ByVal Description As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal GroupName As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is built only on the first asynchronous SaveEditor call on this
            ' instance. Later calls reuse the same delegate from the field instead of allocating a
            ' new one per request.
            If (Me.SaveEditorOperationCompleted Is Nothing) Then
                Me.SaveEditorOperationCompleted = AddressOf Me.OnSaveEditorOperationCompleted
            End If
            ' InvokeAsync returns at once. When the response or an error arrives, the callback
            ' runs through the synchronization context captured when the call started. A call
            ' started on a UI thread therefore raises SaveEditorCompleted back on that thread.
            Me.InvokeAsync("SaveEditor", New Object() {EditorId, EditorPath, EditorXML, Compressed, Description, UserId, CreatedDate, GroupName, cert}, Me.SaveEditorOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base class supplies arg as an InvokeCompletedEventArgs. It carries the raw result
        ''' array, any exception, the cancellation flag and the caller's userState.
        ''' </summary>
        Private Sub OnSaveEditorOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the handler does nothing, so the result and any error of the
            ' call are dropped without notice. Subscribe to SaveEditorCompleted before the call
            ' can complete.
            If (Not (Me.SaveEditorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed positionally to the typed
                ' EventArgs constructor, so its parameter order must match. Me is the sender,
                ' which lets one handler tell apart several client instances.
                RaiseEvent SaveEditorCompleted(Me, New SaveEditorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEditorPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEditorPath(ByVal EditorId As Integer, ByVal cert As String) As String
            ' Only the integer id and cert go out. The path is whatever string the server puts in
            ' the first result element.
            Dim results() As Object = Me.Invoke("GetEditorPath", New Object() {EditorId, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetEditorPathAsync(ByVal EditorId As Integer, ByVal cert As String)
            ' Same stateless rule as SaveEditorAsync: without a userState, only one such pending
            ' call per client instance is allowed.
            Me.GetEditorPathAsync(EditorId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetEditorPathAsync(ByVal EditorId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Each operation keeps its own delegate field. GetEditorPath completions therefore
            ' reach only GetEditorPathCompleted subscribers, never those of SaveEditor.
            If (Me.GetEditorPathOperationCompleted Is Nothing) Then
                Me.GetEditorPathOperationCompleted = AddressOf Me.OnGetEditorPathOperationCompleted
            End If
            Me.InvokeAsync("GetEditorPath", New Object() {EditorId, cert}, Me.GetEditorPathOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEditorPathOperationCompleted(ByVal arg As Object)
            ' Without a GetEditorPathCompleted subscriber the returned path is discarded.
            If (Not (Me.GetEditorPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEditorPathCompleted(Me, New GetEditorPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEditorOwner", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEditorOwner(ByVal EditorId As Integer, ByVal cert As String) As String
            ' The owner comes back as an unparsed string. Any conversion to another type is up to
            ' the caller.
            Dim results() As Object = Me.Invoke("GetEditorOwner", New Object() {EditorId, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetEditorOwnerAsync(ByVal EditorId As Integer, ByVal cert As String)
            ' Delegates to the state-taking overload with Nothing, so concurrent stateless owner
            ' lookups on one instance are not allowed.
            Me.GetEditorOwnerAsync(EditorId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetEditorOwnerAsync(ByVal EditorId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazily created once, like the other operations' delegates, and kept for the lifetime
            ' of the client instance.
            If (Me.GetEditorOwnerOperationCompleted Is Nothing) Then
                Me.GetEditorOwnerOperationCompleted = AddressOf Me.OnGetEditorOwnerOperationCompleted
            End If
            Me.InvokeAsync("GetEditorOwner", New Object() {EditorId, cert}, Me.GetEditorOwnerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEditorOwnerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetEditorOwnerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEditorOwnerCompleted(Me, New GetEditorOwnerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEditorDescription", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEditorDescription(ByVal EditorId As Integer, ByVal cert As String) As String
            ' Looks up by integer id, as GetEditorPath and GetEditorOwner do. Each of these
            ' lookups is a separate round trip, so fetching all three costs three requests.
            Dim results() As Object = Me.Invoke("GetEditorDescription", New Object() {EditorId, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetEditorDescriptionAsync(ByVal EditorId As Integer, ByVal cert As String)
            Me.GetEditorDescriptionAsync(EditorId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetEditorDescriptionAsync(ByVal EditorId As Integer, ByVal cert As String, ByVal userState As Object)
            ' First asynchronous description request creates the delegate; later ones reuse it.
            If (Me.GetEditorDescriptionOperationCompleted Is Nothing) Then
                Me.GetEditorDescriptionOperationCompleted = AddressOf Me.OnGetEditorDescriptionOperationCompleted
            End If
            Me.InvokeAsync("GetEditorDescription", New Object() {EditorId, cert}, Me.GetEditorDescriptionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEditorDescriptionOperationCompleted(ByVal arg As Object)
            ' Description results and errors are dropped when nothing is subscribed to
            ' GetEditorDescriptionCompleted.
            If (Not (Me.GetEditorDescriptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEditorDescriptionCompleted(Me, New GetEditorDescriptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEditorIdFromPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEditorIdFromPath(ByVal EditorPath As String, ByVal cert As String) As String
            ' The id comes back as a String, while SaveEditor, DeleteEditor and MoveEditor take an
            ' Integer id, so the caller converts it first. For example, a result of "42" goes
            ' through Integer.Parse to give 42 before calling DeleteEditor(42, path, cert). Text
            ' that is not a number makes Integer.Parse throw FormatException.
            Dim results() As Object = Me.Invoke("GetEditorIdFromPath", New Object() {EditorPath, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetEditorIdFromPathAsync(ByVal EditorPath As String, ByVal cert As String)
            Me.GetEditorIdFromPathAsync(EditorPath, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetEditorIdFromPathAsync(ByVal EditorPath As String, ByVal cert As String, ByVal userState As Object)
            ' Same lazy delegate setup as the other operations, keyed to this operation's own
            ' field.
            If (Me.GetEditorIdFromPathOperationCompleted Is Nothing) Then
                Me.GetEditorIdFromPathOperationCompleted = AddressOf Me.OnGetEditorIdFromPathOperationCompleted
            End If
            Me.InvokeAsync("GetEditorIdFromPath", New Object() {EditorPath, cert}, Me.GetEditorIdFromPathOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEditorIdFromPathOperationCompleted(ByVal arg As Object)
            ' Path-to-id results reach only GetEditorIdFromPathCompleted subscribers; with none,
            ' they are lost.
            If (Not (Me.GetEditorIdFromPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEditorIdFromPathCompleted(Me, New GetEditorIdFromPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEditorRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEditorRecord(ByVal EditorId As Integer, ByVal cert As String) As System.Data.DataSet
            ' The response is deserialized into a DataSet by the base class. A missing result
            ' element leaves Nothing after the CType, so check for Nothing before reading Tables.
            Dim results() As Object = Me.Invoke("GetEditorRecord", New Object() {EditorId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetEditorRecordAsync(ByVal EditorId As Integer, ByVal cert As String)
            Me.GetEditorRecordAsync(EditorId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetEditorRecordAsync(ByVal EditorId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Created on first use and reused for every later GetEditorRecordAsync call on this
            ' instance.
            If (Me.GetEditorRecordOperationCompleted Is Nothing) Then
                Me.GetEditorRecordOperationCompleted = AddressOf Me.OnGetEditorRecordOperationCompleted
            End If
            Me.InvokeAsync("GetEditorRecord", New Object() {EditorId, cert}, Me.GetEditorRecordOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEditorRecordOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetEditorRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEditorRecordCompleted(Me, New GetEditorRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEditorRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEditorRecords(ByVal cert As String) As System.Data.DataSet
            ' Sends only cert in a one-element array. No filter, paging or id goes out from here,
            ' so the set of records returned depends only on the server's response.
            Dim results() As Object = Me.Invoke("GetEditorRecords", New Object() {cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Stateless form; a second pending stateless call on the same instance throws until the
        ''' first completes.
        ''' </summary>
        Public Overloads Sub GetEditorRecordsAsync(ByVal cert As String)
            Me.GetEditorRecordsAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub GetEditorRecordsAsync(ByVal cert As String, ByVal userState As Object)
            ' The delegate field for GetEditorRecords is separate from GetEditorRecord's. The two
            ' completions never cross even though both return a DataSet.
            If (Me.GetEditorRecordsOperationCompleted Is Nothing) Then
                Me.GetEditorRecordsOperationCompleted = AddressOf Me.OnGetEditorRecordsOperationCompleted
            End If
            Me.InvokeAsync("GetEditorRecords", New Object() {cert}, Me.GetEditorRecordsOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEditorRecordsOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetEditorRecordsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEditorRecordsCompleted(Me, New GetEditorRecordsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEditorGroupList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEditorGroupList(ByVal cert As String) As String()
            ' The group names arrive as a deserialized string array. An absent element gives
            ' Nothing, while an empty element gives a zero-length array, so callers check both
            ' before looping.
            Dim results() As Object = Me.Invoke("GetEditorGroupList", New Object() {cert})
            Return CType(results(0),String())
        End Function
        
        Public Overloads Sub GetEditorGroupListAsync(ByVal cert As String)
            Me.GetEditorGroupListAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub GetEditorGroupListAsync(ByVal cert As String, ByVal userState As Object)
            ' Built once on the first asynchronous group-list request.
            If (Me.GetEditorGroupListOperationCompleted Is Nothing) Then
                Me.GetEditorGroupListOperationCompleted = AddressOf Me.OnGetEditorGroupListOperationCompleted
            End If
            Me.InvokeAsync("GetEditorGroupList", New Object() {cert}, Me.GetEditorGroupListOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEditorGroupListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetEditorGroupListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEditorGroupListCompleted(Me, New GetEditorGroupListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEditor", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEditor(ByVal EditorPath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
            ' Compressed is sent alongside the path, the same flag SaveEditor sends with
            ' EditorXML. This proxy neither compresses nor decompresses anything itself, so the
            ' returned string is passed through exactly as received.
            Dim results() As Object = Me.Invoke("GetEditor", New Object() {EditorPath, Compressed, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetEditorAsync(ByVal EditorPath As String, ByVal Compressed As Boolean, ByVal cert As String)
            Me.GetEditorAsync(EditorPath, Compressed, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetEditorAsync(ByVal EditorPath As String, ByVal Compressed As Boolean, ByVal cert As String, ByVal userState As Object)
            ' Lazily created callback for GetEditor, reused afterwards.
            If (Me.GetEditorOperationCompleted Is Nothing) Then
                Me.GetEditorOperationCompleted = AddressOf Me.OnGetEditorOperationCompleted
            End If
            Me.InvokeAsync("GetEditor", New Object() {EditorPath, Compressed, cert}, Me.GetEditorOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEditorOperationCompleted(ByVal arg As Object)
            ' The editor content is dropped if GetEditorCompleted has no subscriber.
            If (Not (Me.GetEditorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEditorCompleted(Me, New GetEditorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesEditorExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesEditorExist(ByVal EditorPath As String, ByVal cert As String) As String
            ' Existence is reported as a String, not a Boolean. Callers compare the text the
            ' server sends; converting it with CType to Boolean only succeeds for text such as
            ' True, False or a number.
            Dim results() As Object = Me.Invoke("DoesEditorExist", New Object() {EditorPath, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub DoesEditorExistAsync(ByVal EditorPath As String, ByVal cert As String)
            Me.DoesEditorExistAsync(EditorPath, cert, Nothing)
        End Sub
        
        Public Overloads Sub DoesEditorExistAsync(ByVal EditorPath As String, ByVal cert As String, ByVal userState As Object)
            ' Same one-time delegate creation as the other operations.
            If (Me.DoesEditorExistOperationCompleted Is Nothing) Then
                Me.DoesEditorExistOperationCompleted = AddressOf Me.OnDoesEditorExistOperationCompleted
            End If
            Me.InvokeAsync("DoesEditorExist", New Object() {EditorPath, cert}, Me.DoesEditorExistOperationCompleted, userState)
        End Sub
        
        Private Sub OnDoesEditorExistOperationCompleted(ByVal arg As Object)
            If (Not (Me.DoesEditorExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DoesEditorExistCompleted(Me, New DoesEditorExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteEditor", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteEditor(ByVal EditorId As Integer, ByVal EditorPath As String, ByVal cert As String) As String
            ' Both the id and the path are sent, in that order. The proxy does not check that they
            ' refer to the same entry; the request carries whatever pair the caller passes.
            Dim results() As Object = Me.Invoke("DeleteEditor", New Object() {EditorId, EditorPath, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub DeleteEditorAsync(ByVal EditorId As Integer, ByVal EditorPath As String, ByVal cert As String)
            Me.DeleteEditorAsync(EditorId, EditorPath, cert, Nothing)
        End Sub
        
        Public Overloads Sub DeleteEditorAsync(ByVal EditorId As Integer, ByVal EditorPath As String, ByVal cert As String, ByVal userState As Object)
            ' First asynchronous delete creates the callback delegate; later deletes reuse it.
            If (Me.DeleteEditorOperationCompleted Is Nothing) Then
                Me.DeleteEditorOperationCompleted = AddressOf Me.OnDeleteEditorOperationCompleted
            End If
            Me.InvokeAsync("DeleteEditor", New Object() {EditorId, EditorPath, cert}, Me.DeleteEditorOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteEditorOperationCompleted(ByVal arg As Object)
            ' A delete's outcome, including any error, is silently lost when DeleteEditorCompleted
            ' has no subscriber.
            If (Not (Me.DeleteEditorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteEditorCompleted(Me, New DeleteEditorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MoveEditor", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MoveEditor(ByVal EditorId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String) As String
            ' Arguments go out as EditorId, SourcePath, DestinationPath, cert. Swapping the two
            ' paths still compiles because both are String, so the order at each call site
            ' matters.
            Dim results() As Object = Me.Invoke("MoveEditor", New Object() {EditorId, SourcePath, DestinationPath, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub MoveEditorAsync(ByVal EditorId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String)
            Me.MoveEditorAsync(EditorId, SourcePath, DestinationPath, cert, Nothing)
        End Sub
        
        Public Overloads Sub MoveEditorAsync(ByVal EditorId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String, ByVal userState As Object)
            ' Created once for MoveEditor and kept in its own field.
            If (Me.MoveEditorOperationCompleted Is Nothing) Then
                Me.MoveEditorOperationCompleted = AddressOf Me.OnMoveEditorOperationCompleted
            End If
            Me.InvokeAsync("MoveEditor", New Object() {EditorId, SourcePath, DestinationPath, cert}, Me.MoveEditorOperationCompleted, userState)
        End Sub
        
        Private Sub OnMoveEditorOperationCompleted(ByVal arg As Object)
            If (Not (Me.MoveEditorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MoveEditorCompleted(Me, New MoveEditorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetEditorSharesBySharedWith", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetEditorSharesBySharedWith(ByVal SharedWith As String, ByVal cert As String) As System.Data.DataSet
            ' Keyed by the SharedWith string rather than by an editor id. The text is sent as
            ' given, with no trimming or case change.
            Dim results() As Object = Me.Invoke("GetEditorSharesBySharedWith", New Object() {SharedWith, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetEditorSharesBySharedWithAsync(ByVal SharedWith As String, ByVal cert As String)
            Me.GetEditorSharesBySharedWithAsync(SharedWith, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetEditorSharesBySharedWithAsync(ByVal SharedWith As String, ByVal cert As String, ByVal userState As Object)
            ' Same lazy delegate pattern, separate field for this operation.
            If (Me.GetEditorSharesBySharedWithOperationCompleted Is Nothing) Then
                Me.GetEditorSharesBySharedWithOperationCompleted = AddressOf Me.OnGetEditorSharesBySharedWithOperationCompleted
            End If
            Me.InvokeAsync("GetEditorSharesBySharedWith", New Object() {SharedWith, cert}, Me.GetEditorSharesBySharedWithOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetEditorSharesBySharedWithOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetEditorSharesBySharedWithCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetEditorSharesBySharedWithCompleted(Me, New GetEditorSharesBySharedWithCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserRolesSharedWithEditor", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserRolesSharedWithEditor(ByVal EditorId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Takes an editor id and returns a DataSet. Unlike GetEditorSharesBySharedWith, the
            ' lookup starts from the editor side.
            Dim results() As Object = Me.Invoke("GetUserRolesSharedWithEditor", New Object() {EditorId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetUserRolesSharedWithEditorAsync(ByVal EditorId As Integer, ByVal cert As String)
            Me.GetUserRolesSharedWithEditorAsync(EditorId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetUserRolesSharedWithEditorAsync(ByVal EditorId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Built on the first asynchronous role request and reused afterwards.
            If (Me.GetUserRolesSharedWithEditorOperationCompleted Is Nothing) Then
                Me.GetUserRolesSharedWithEditorOperationCompleted = AddressOf Me.OnGetUserRolesSharedWithEditorOperationCompleted
            End If
            Me.InvokeAsync("GetUserRolesSharedWithEditor", New Object() {EditorId, cert}, Me.GetUserRolesSharedWithEditorOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserRolesSharedWithEditorOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserRolesSharedWithEditorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserRolesSharedWithEditorCompleted(Me, New GetUserRolesSharedWithEditorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAllUsersWhoHaveAccessToEditor", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllUsersWhoHaveAccessToEditor(ByVal EditorId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Another id-based DataSet lookup. A missing result element yields Nothing after the
            ' CType, just as for the other DataSet operations.
            Dim results() As Object = Me.Invoke("GetAllUsersWhoHaveAccessToEditor", New Object() {EditorId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetAllUsersWhoHaveAccessToEditorAsync(ByVal EditorId As Integer, ByVal cert As String)
            ' Forwards with a Nothing userState, so only one such stateless call may be pending
            ' per client instance.
            Me.GetAllUsersWhoHaveAccessToEditorAsync(EditorId, cert, Nothing)
        End Sub
        
    End Class
    
End Namespace
