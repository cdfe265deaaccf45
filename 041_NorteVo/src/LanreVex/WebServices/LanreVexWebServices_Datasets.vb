' Client-side SOAP calls for a dataset service: saving, reading, locating, checking, deleting and
' moving datasets, and listing who they are shared with. Operations follow one shape. A blocking
' function packs its arguments into an object array in signature order and hands it to the
' inherited Invoke. A pair of ...Async subs handles the non-blocking path: the short one forwards
' a Nothing user state, and the long one creates a completion delegate on first use, caches it in
' a per-operation field, then calls InvokeAsync. When the call ends, the matching private
' On...Completed handler turns the InvokeCompletedEventArgs into operation-specific event args and
' raises that operation's event.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveDataset", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveDataset(ByVal DatasetId As Integer, ByVal DatasetPath As String, ByVal DatasetXML As String, ByVal Compressed As Boolean, ByVal Description As String, ByVal RepositoryArea As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String) As String
            ' The string passed to Invoke must equal this method's own name, because the base
            ' class finds the SOAP metadata by that name. The array must follow the parameter
            ' order, because values are bound by position. With wrapped literal style each
            ' parameter name becomes an element name inside the request wrapper, so renaming a
            ' parameter changes what goes on the wire. Invoke blocks until the reply arrives and
            ' throws on a SOAP fault or transport error rather than returning.
            Dim results() As Object = Me.Invoke("SaveDataset", New Object() {DatasetId, DatasetPath, DatasetXML, Compressed, Description, RepositoryArea, UserId, CreatedDate, cert})
            ' Index 0 of the returned array holds the method's return value. If the reply carries
            ' no value, the caller gets Nothing, not an empty string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveDatasetAsync(ByVal DatasetId As Integer, ByVal DatasetPath As String, ByVal DatasetXML As String, ByVal Compressed As Boolean, ByVal Description As String, ByVal RepositoryArea As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String)
            ' Forwards with a Nothing user state, so the completion event's UserState is Nothing
            ' and overlapping SaveDataset calls started this way cannot be told apart by state.
            Me.SaveDatasetAsync(DatasetId, DatasetPath, DatasetXML, Compressed, Description, RepositoryArea, UserId, CreatedDate, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveDatasetAsync(ByVal DatasetId As Integer, ByVal DatasetPath As String, ByVal DatasetXML As String, ByVal Compressed As Boolean, ByVal Description As String, ByVal RepositoryArea As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is built once per instance and reused by later calls. The check is not
            ' locked, so two threads making the first call together may each assign one; both
            ' point to the same handler.
            If (Me.SaveDatasetOperationCompleted Is Nothing) Then
                Me.SaveDatasetOperationCompleted = AddressOf Me.OnSaveDatasetOperationCompleted
            End If
            ' InvokeAsync returns at once, and the same positional rules as the blocking call
            ' apply. userState travels untouched to the completion handler. When the call is
            ' started on a thread with a synchronization context, such as a Windows Forms UI
            ' thread, the base class posts the completion back to that context.
            Me.InvokeAsync("SaveDataset", New Object() {DatasetId, DatasetPath, DatasetXML, Compressed, Description, RepositoryArea, UserId, CreatedDate, cert}, Me.SaveDatasetOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the async SaveDataset call ends, whether it succeeded, failed or was
        ''' cancelled. arg is the InvokeCompletedEventArgs the base class built for it.
        ''' </summary>
        Private Sub OnSaveDatasetOperationCompleted(ByVal arg As Object)
            ' SaveDatasetCompletedEvent is the hidden backing field VB creates for the
            ' SaveDatasetCompleted event. When no handler is attached, the outcome is dropped
            ' without building event args.
            If (Not (Me.SaveDatasetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied across unchanged, so a
                ' handler should check Error and Cancelled before relying on the result.
                RaiseEvent SaveDatasetCompleted(Me, New SaveDatasetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDatasetPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDatasetPath(ByVal DatasetId As Integer, ByVal cert As String) As String
            ' Example: GetDatasetPath(42, c) sends 42 as the DatasetId element and c as the cert
            ' element, then returns the string found at results(0).
            Dim results() As Object = Me.Invoke("GetDatasetPath", New Object() {DatasetId, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDatasetPathAsync(ByVal DatasetId As Integer, ByVal cert As String)
            ' Supplies Nothing as the user state and leaves the real work to the three-argument
            ' overload.
            Me.GetDatasetPathAsync(DatasetId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDatasetPathAsync(ByVal DatasetId As Integer, ByVal cert As String, ByVal userState As Object)
            ' GetDatasetPath has its own delegate field, so its completions only ever reach
            ' OnGetDatasetPathOperationCompleted and never another operation's handler.
            If (Me.GetDatasetPathOperationCompleted Is Nothing) Then
                Me.GetDatasetPathOperationCompleted = AddressOf Me.OnGetDatasetPathOperationCompleted
            End If
            ' The argument array here must match the blocking GetDatasetPath exactly, in both
            ' count and order; a mismatch is only caught when the request is serialized.
            Me.InvokeAsync("GetDatasetPath", New Object() {DatasetId, cert}, Me.GetDatasetPathOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The cast below assumes arg is an InvokeCompletedEventArgs, which is what InvokeAsync
        ''' hands its callback.
        ''' </summary>
        Private Sub OnGetDatasetPathOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetDatasetPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event is raised on whichever context the base class posted the completion
                ' to, not necessarily on the thread that started the call.
                RaiseEvent GetDatasetPathCompleted(Me, New GetDatasetPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDatasetOwner", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDatasetOwner(ByVal DatasetId As Integer, ByVal cert As String) As String
            ' The owner comes back as plain text; this client does no parsing, so any formatting
            ' of it is whatever the service returned.
            Dim results() As Object = Me.Invoke("GetDatasetOwner", New Object() {DatasetId, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDatasetOwnerAsync(ByVal DatasetId As Integer, ByVal cert As String)
            ' Same forwarding pattern: a Nothing user state and a call to the full overload.
            Me.GetDatasetOwnerAsync(DatasetId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDatasetOwnerAsync(ByVal DatasetId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The cached delegate lets repeated GetDatasetOwnerAsync calls share one handler
            ' without allocating a new delegate each time.
            If (Me.GetDatasetOwnerOperationCompleted Is Nothing) Then
                Me.GetDatasetOwnerOperationCompleted = AddressOf Me.OnGetDatasetOwnerOperationCompleted
            End If
            ' Several GetDatasetOwnerAsync calls may be outstanding at once. Passing distinct
            ' userState objects is what lets a handler tell their results apart.
            Me.InvokeAsync("GetDatasetOwner", New Object() {DatasetId, cert}, Me.GetDatasetOwnerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDatasetOwnerOperationCompleted(ByVal arg As Object)
            ' When no handler is attached, a finished call leaves no trace: its result and any
            ' error are discarded silently.
            If (Not (Me.GetDatasetOwnerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDatasetOwnerCompleted(Me, New GetDatasetOwnerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDatasetDescription", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDatasetDescription(ByVal DatasetId As Integer, ByVal cert As String) As String
            ' Both arguments are sent in the order DatasetId then cert. The description text is
            ' returned as the service sent it, with Nothing possible when the reply has no value.
            Dim results() As Object = Me.Invoke("GetDatasetDescription", New Object() {DatasetId, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDatasetDescriptionAsync(ByVal DatasetId As Integer, ByVal cert As String)
            ' Forwards with Nothing as user state.
            Me.GetDatasetDescriptionAsync(DatasetId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDatasetDescriptionAsync(ByVal DatasetId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Created on first use only, so later calls skip the AddressOf step.
            If (Me.GetDatasetDescriptionOperationCompleted Is Nothing) Then
                Me.GetDatasetDescriptionOperationCompleted = AddressOf Me.OnGetDatasetDescriptionOperationCompleted
            End If
            ' Starts the request without blocking; errors surface in the completion event's Error
            ' rather than as an exception here.
            Me.InvokeAsync("GetDatasetDescription", New Object() {DatasetId, cert}, Me.GetDatasetDescriptionOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDatasetDescriptionOperationCompleted(ByVal arg As Object)
            ' Skipping the args construction when nobody listens is the only effect of this check,
            ' because RaiseEvent with no handlers would do nothing anyway.
            If (Not (Me.GetDatasetDescriptionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDatasetDescriptionCompleted(Me, New GetDatasetDescriptionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDatasetIdFromPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDatasetIdFromPath(ByVal DatasetPath As String, ByVal cert As String) As String
            ' The id comes back as a String, although DatasetId parameters elsewhere in this class
            ' are Integer. A caller feeding it to GetDatasetPath must convert it first: CInt("17")
            ' gives 17, but CInt throws on text that is not numeric and fails on Nothing.
            Dim results() As Object = Me.Invoke("GetDatasetIdFromPath", New Object() {DatasetPath, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDatasetIdFromPathAsync(ByVal DatasetPath As String, ByVal cert As String)
            ' Nothing as user state, as with the other short overloads.
            Me.GetDatasetIdFromPathAsync(DatasetPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDatasetIdFromPathAsync(ByVal DatasetPath As String, ByVal cert As String, ByVal userState As Object)
            ' One delegate field per operation keeps completions of this path lookup separate from
            ' the id-based calls.
            If (Me.GetDatasetIdFromPathOperationCompleted Is Nothing) Then
                Me.GetDatasetIdFromPathOperationCompleted = AddressOf Me.OnGetDatasetIdFromPathOperationCompleted
            End If
            ' DatasetPath is sent first and cert second, mirroring the blocking overload.
            Me.InvokeAsync("GetDatasetIdFromPath", New Object() {DatasetPath, cert}, Me.GetDatasetIdFromPathOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDatasetIdFromPathOperationCompleted(ByVal arg As Object)
            ' When handlers exist, the raw completion is wrapped so they receive typed args
            ' instead of the generic InvokeCompletedEventArgs.
            If (Not (Me.GetDatasetIdFromPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDatasetIdFromPathCompleted(Me, New GetDatasetIdFromPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDatasetRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDatasetRecord(ByVal DatasetId As Integer, ByVal cert As String) As System.Data.DataSet
            ' The reply is deserialized into a System.Data.DataSet from its embedded schema and
            ' data.
            Dim results() As Object = Me.Invoke("GetDatasetRecord", New Object() {DatasetId, cert})
            ' CType only casts. A reply without a dataset yields Nothing, so callers should check
            ' before touching Tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDatasetRecordAsync(ByVal DatasetId As Integer, ByVal cert As String)
            ' Forwards with a Nothing user state.
            Me.GetDatasetRecordAsync(DatasetId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDatasetRecordAsync(ByVal DatasetId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The delegate is cached in GetDatasetRecordOperationCompleted for every later call on
            ' this instance.
            If (Me.GetDatasetRecordOperationCompleted Is Nothing) Then
                Me.GetDatasetRecordOperationCompleted = AddressOf Me.OnGetDatasetRecordOperationCompleted
            End If
            ' The DataSet result is built on completion, not here. This sub only queues the
            ' request.
            Me.InvokeAsync("GetDatasetRecord", New Object() {DatasetId, cert}, Me.GetDatasetRecordOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDatasetRecordOperationCompleted(ByVal arg As Object)
            ' Without a GetDatasetRecordCompleted handler, the deserialized DataSet from an async
            ' call is discarded.
            If (Not (Me.GetDatasetRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDatasetRecordCompleted(Me, New GetDatasetRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RunDatasetQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RunDatasetQuery(ByVal DatasetId As Integer, ByVal RunAsUserId As Integer, ByVal cert As String) As System.Data.DataSet
            ' DatasetId and RunAsUserId are both Integer and sit next to each other, so swapping
            ' them at a call site compiles cleanly yet sends the wrong values, since the array is
            ' bound by position.
            Dim results() As Object = Me.Invoke("RunDatasetQuery", New Object() {DatasetId, RunAsUserId, cert})
            ' A query with no result set gives Nothing here. A result set with zero rows still
            ' arrives as a DataSet, and its emptiness must be checked through its tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RunDatasetQueryAsync(ByVal DatasetId As Integer, ByVal RunAsUserId As Integer, ByVal cert As String)
            ' Passes Nothing as the user state.
            Me.RunDatasetQueryAsync(DatasetId, RunAsUserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RunDatasetQueryAsync(ByVal DatasetId As Integer, ByVal RunAsUserId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazily assigned once, like the other completion delegates.
            If (Me.RunDatasetQueryOperationCompleted Is Nothing) Then
                Me.RunDatasetQueryOperationCompleted = AddressOf Me.OnRunDatasetQueryOperationCompleted
            End If
            ' The three values are queued in the same order as the blocking RunDatasetQuery.
            Me.InvokeAsync("RunDatasetQuery", New Object() {DatasetId, RunAsUserId, cert}, Me.RunDatasetQueryOperationCompleted, userState)
        End Sub
        
        Private Sub OnRunDatasetQueryOperationCompleted(ByVal arg As Object)
            ' Handlers see RunDatasetQueryCompletedEventArgs built from the base class's results
            ' array.
            If (Not (Me.RunDatasetQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RunDatasetQueryCompleted(Me, New RunDatasetQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDataset", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDataset(ByVal DatasetPath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
            ' Compressed is only forwarded. This client neither compresses nor expands the
            ' returned string, so any decoding of it is left to the caller.
            Dim results() As Object = Me.Invoke("GetDataset", New Object() {DatasetPath, Compressed, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDatasetAsync(ByVal DatasetPath As String, ByVal Compressed As Boolean, ByVal cert As String)
            ' Forwards with Nothing as user state.
            Me.GetDatasetAsync(DatasetPath, Compressed, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDatasetAsync(ByVal DatasetPath As String, ByVal Compressed As Boolean, ByVal cert As String, ByVal userState As Object)
            ' The GetDataset delegate is cached separately from GetDatasetRecord's, even though
            ' the names are close.
            If (Me.GetDatasetOperationCompleted Is Nothing) Then
                Me.GetDatasetOperationCompleted = AddressOf Me.OnGetDatasetOperationCompleted
            End If
            ' Both the path and the Compressed flag travel with the request; the flag is sent as a
            ' Boolean element.
            Me.InvokeAsync("GetDataset", New Object() {DatasetPath, Compressed, cert}, Me.GetDatasetOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDatasetOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the returned string is never surfaced.
            If (Not (Me.GetDatasetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDatasetCompleted(Me, New GetDatasetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesDatasetExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesDatasetExist(ByVal DatasetPath As String, ByVal cert As String) As String
            ' Existence is reported as a String rather than a Boolean. No conversion is done here,
            ' so callers compare the text themselves.
            Dim results() As Object = Me.Invoke("DoesDatasetExist", New Object() {DatasetPath, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DoesDatasetExistAsync(ByVal DatasetPath As String, ByVal cert As String)
            ' Nothing as the user state.
            Me.DoesDatasetExistAsync(DatasetPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DoesDatasetExistAsync(ByVal DatasetPath As String, ByVal cert As String, ByVal userState As Object)
            ' Reused delegate, assigned only on the first async existence check.
            If (Me.DoesDatasetExistOperationCompleted Is Nothing) Then
                Me.DoesDatasetExistOperationCompleted = AddressOf Me.OnDoesDatasetExistOperationCompleted
            End If
            ' Queues the check without blocking; the answer arrives only through
            ' DoesDatasetExistCompleted.
            Me.InvokeAsync("DoesDatasetExist", New Object() {DatasetPath, cert}, Me.DoesDatasetExistOperationCompleted, userState)
        End Sub
        
        Private Sub OnDoesDatasetExistOperationCompleted(ByVal arg As Object)
            ' When no handler listens, the existence answer from an async call is lost.
            If (Not (Me.DoesDatasetExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DoesDatasetExistCompleted(Me, New DoesDatasetExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteDataset", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteDataset(ByVal DatasetId As Integer, ByVal DatasetPath As String, ByVal cert As String) As String
            ' Both DatasetId and DatasetPath are sent. Nothing here checks that they refer to the
            ' same dataset; that is left to the service.
            Dim results() As Object = Me.Invoke("DeleteDataset", New Object() {DatasetId, DatasetPath, cert})
            ' The textual reply is passed back unparsed, so the caller decides what counts as
            ' success.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteDatasetAsync(ByVal DatasetId As Integer, ByVal DatasetPath As String, ByVal cert As String)
            ' Forwards with Nothing as user state.
            Me.DeleteDatasetAsync(DatasetId, DatasetPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteDatasetAsync(ByVal DatasetId As Integer, ByVal DatasetPath As String, ByVal cert As String, ByVal userState As Object)
            ' The delete operation keeps its own cached delegate.
            If (Me.DeleteDatasetOperationCompleted Is Nothing) Then
                Me.DeleteDatasetOperationCompleted = AddressOf Me.OnDeleteDatasetOperationCompleted
            End If
            ' The arguments are queued in id, path, cert order, matching DeleteDataset.
            Me.InvokeAsync("DeleteDataset", New Object() {DatasetId, DatasetPath, cert}, Me.DeleteDatasetOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteDatasetOperationCompleted(ByVal arg As Object)
            ' Completion outcomes, including failures, are reported only when a
            ' DeleteDatasetCompleted handler is attached.
            If (Not (Me.DeleteDatasetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteDatasetCompleted(Me, New DeleteDatasetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MoveDataset", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MoveDataset(ByVal DatasetId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String) As String
            ' SourcePath and DestinationPath are both String and adjacent. Swapping them compiles
            ' but moves in the opposite direction, because the array is bound by position.
            Dim results() As Object = Me.Invoke("MoveDataset", New Object() {DatasetId, SourcePath, DestinationPath, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub MoveDatasetAsync(ByVal DatasetId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String)
            ' Passes Nothing as the user state.
            Me.MoveDatasetAsync(DatasetId, SourcePath, DestinationPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MoveDatasetAsync(ByVal DatasetId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String, ByVal userState As Object)
            ' Created once and kept for later MoveDatasetAsync calls.
            If (Me.MoveDatasetOperationCompleted Is Nothing) Then
                Me.MoveDatasetOperationCompleted = AddressOf Me.OnMoveDatasetOperationCompleted
            End If
            ' Four values are queued, in the same order as the blocking MoveDataset.
            Me.InvokeAsync("MoveDataset", New Object() {DatasetId, SourcePath, DestinationPath, cert}, Me.MoveDatasetOperationCompleted, userState)
        End Sub
        
        Private Sub OnMoveDatasetOperationCompleted(ByVal arg As Object)
            ' Without a handler, the move's reply and any error from it go unseen.
            If (Not (Me.MoveDatasetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MoveDatasetCompleted(Me, New MoveDatasetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetDatasetSharesBySharedWith", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetDatasetSharesBySharedWith(ByVal SharedWith As String, ByVal cert As String) As System.Data.DataSet
            ' SharedWith is sent as text, and the shares come back as a DataSet, or Nothing when
            ' the reply has none.
            Dim results() As Object = Me.Invoke("GetDatasetSharesBySharedWith", New Object() {SharedWith, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetDatasetSharesBySharedWithAsync(ByVal SharedWith As String, ByVal cert As String)
            ' Forwards with a Nothing user state.
            Me.GetDatasetSharesBySharedWithAsync(SharedWith, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetDatasetSharesBySharedWithAsync(ByVal SharedWith As String, ByVal cert As String, ByVal userState As Object)
            ' This operation's delegate is cached in its own field on first use.
            If (Me.GetDatasetSharesBySharedWithOperationCompleted Is Nothing) Then
                Me.GetDatasetSharesBySharedWithOperationCompleted = AddressOf Me.OnGetDatasetSharesBySharedWithOperationCompleted
            End If
            ' Queues the request; the DataSet arrives through
            ' GetDatasetSharesBySharedWithCompleted.
            Me.InvokeAsync("GetDatasetSharesBySharedWith", New Object() {SharedWith, cert}, Me.GetDatasetSharesBySharedWithOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetDatasetSharesBySharedWithOperationCompleted(ByVal arg As Object)
            ' Typed args are built only when handlers are attached.
            If (Not (Me.GetDatasetSharesBySharedWithCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetDatasetSharesBySharedWithCompleted(Me, New GetDatasetSharesBySharedWithCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserRolesSharedWithDataset", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserRolesSharedWithDataset(ByVal DatasetId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Takes an Integer DatasetId and returns the roles as a DataSet cast from index 0 of
            ' the reply.
            Dim results() As Object = Me.Invoke("GetUserRolesSharedWithDataset", New Object() {DatasetId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserRolesSharedWithDatasetAsync(ByVal DatasetId As Integer, ByVal cert As String)
            ' Nothing as user state.
            Me.GetUserRolesSharedWithDatasetAsync(DatasetId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserRolesSharedWithDatasetAsync(ByVal DatasetId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazily assigned completion delegate for this role lookup.
            If (Me.GetUserRolesSharedWithDatasetOperationCompleted Is Nothing) Then
                Me.GetUserRolesSharedWithDatasetOperationCompleted = AddressOf Me.OnGetUserRolesSharedWithDatasetOperationCompleted
            End If
            ' Arguments are queued in DatasetId then cert order.
            Me.InvokeAsync("GetUserRolesSharedWithDataset", New Object() {DatasetId, cert}, Me.GetUserRolesSharedWithDatasetOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserRolesSharedWithDatasetOperationCompleted(ByVal arg As Object)
            ' The roles DataSet from an async call reaches callers only through this event.
            If (Not (Me.GetUserRolesSharedWithDatasetCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserRolesSharedWithDatasetCompleted(Me, New GetUserRolesSharedWithDatasetCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAllUsersWhoHaveAccessToDataset", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAllUsersWhoHaveAccessToDataset(ByVal DatasetId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Same call shape as the role lookup: DatasetId and cert in, a DataSet cast from
            ' results(0) out.
            Dim results() As Object = Me.Invoke("GetAllUsersWhoHaveAccessToDataset", New Object() {DatasetId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetAllUsersWhoHaveAccessToDatasetAsync(ByVal DatasetId As Integer, ByVal cert As String)
            ' Forwards with a Nothing user state.
            Me.GetAllUsersWhoHaveAccessToDatasetAsync(DatasetId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetAllUsersWhoHaveAccessToDatasetAsync(ByVal DatasetId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Assigned on the first async call and reused afterwards, as for the other operations.
            If (Me.GetAllUsersWhoHaveAccessToDatasetOperationCompleted Is Nothing) Then
                Me.GetAllUsersWhoHaveAccessToDatasetOperationCompleted = AddressOf Me.OnGetAllUsersWhoHaveAccessToDatasetOperationCompleted
            End If
            ' Queues the request with the cached delegate as its completion callback and the
            ' caller's userState passed through.
            Me.InvokeAsync("GetAllUsersWhoHaveAccessToDataset", New Object() {DatasetId, cert}, Me.GetAllUsersWhoHaveAccessToDatasetOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
