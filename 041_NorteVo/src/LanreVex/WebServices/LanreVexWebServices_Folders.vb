' Acts as a SOAP client for a remote service's folder, upload, image and performance-book
' operations. A synchronous function passes its arguments to the base class's Invoke and casts
' element 0 of the returned array to the reply type. A short Async overload forwards to a long one
' with a Nothing userState, and the long one stores a callback delegate in a per-operation field
' on first use before handing the same argument array to InvokeAsync. When the call ends, that
' callback wraps the generic InvokeCompletedEventArgs in an operation-specific args object and
' raises the matching Completed event, so callers must attach their handler before starting the
' call or the outcome is dropped. Every operation takes a cert string as its last argument, and
' all reply with a String except GetPerformanceBooks, which returns a DataSet.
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
        ''' Completion callback for GetDirectoryTree: InvokeAsync calls it once the reply, a fault
        ''' or a cancellation is known, and it republishes that outcome as the typed
        ''' GetDirectoryTreeCompleted event.
        ''' </summary>
        Private Sub OnGetDirectoryTreeOperationCompleted(ByVal arg As Object)
            ' GetDirectoryTreeCompletedEvent is the hidden backing field of the
            ' GetDirectoryTreeCompleted event; testing it for Nothing skips the cast and the
            ' allocation when nobody has subscribed, which means an unobserved result is simply
            ' discarded.
            If (Not (Me.GetDirectoryTreeCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands its callback an InvokeCompletedEventArgs boxed as Object, so
                ' the cast holds for calls started through it; calling this method directly with
                ' another type would throw InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied over in that order; handlers
                ' should check Error and Cancelled before reading the result, and use UserState to
                ' tell overlapping calls apart.
                RaiseEvent GetDirectoryTreeCompleted(Me, New GetDirectoryTreeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The first argument becomes the SOAPAction header, and the two namespaces qualify the
        ''' request and response wrapper elements. With Literal use and Wrapped style the body is
        ''' one element named after the operation whose children are named after the VB parameters,
        ''' so renaming Type, BaseRelativePath, FolderName or cert changes the element names the
        ''' service receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateFolder", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateFolder(ByVal Type As String, ByVal BaseRelativePath As String, ByVal FolderName As String, ByVal cert As String) As String
            ' Invoke looks this method up by the name in the string, serializes the array against
            ' its declared parameters, sends the request and blocks until the reply arrives. The
            ' string must equal the method name and the array must list the arguments in signature
            ' order; a SOAP fault surfaces as a thrown SoapException rather than a return value.
            Dim results() As Object = Me.Invoke("CreateFolder", New Object() {Type, BaseRelativePath, FolderName, cert})
            ' Element 0 holds the return value, with any ByRef values after it. A nil reply
            ' element makes CType yield Nothing, so callers must allow for a null result; for
            ' example a reply whose result element holds the text done gives results = {"done"}
            ' and the function returns "done".
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passing Nothing as userState means that two overlapping calls made through this overload
        ''' cannot be told apart in CreateFolderCompleted or cancelled one at a time with
        ''' CancelAsync.
        ''' </summary>
        Public Overloads Sub CreateFolderAsync(ByVal Type As String, ByVal BaseRelativePath As String, ByVal FolderName As String, ByVal cert As String)
            Me.CreateFolderAsync(Type, BaseRelativePath, FolderName, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Returns at once without waiting for the reply; the outcome arrives later through
        ''' CreateFolderCompleted with userState handed back unchanged, and the same userState is
        ''' the value to pass to CancelAsync to abandon this call.
        ''' </summary>
        Public Overloads Sub CreateFolderAsync(ByVal Type As String, ByVal BaseRelativePath As String, ByVal FolderName As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created on the first asynchronous call only and kept in the field;
            ' for example, two CreateFolderAsync calls in a row allocate it once and pass the same
            ' reference to InvokeAsync both times.
            If (Me.CreateFolderOperationCompleted Is Nothing) Then
                Me.CreateFolderOperationCompleted = AddressOf Me.OnCreateFolderOperationCompleted
            End If
            ' The array must match the synchronous CreateFolder signature in order and type,
            ' because InvokeAsync serializes it using that method's metadata; the delegate stored
            ' above is the one invoked when the call finishes.
            Me.InvokeAsync("CreateFolder", New Object() {Type, BaseRelativePath, FolderName, cert}, Me.CreateFolderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' InvokeAsync posts this callback through the asynchronous operation captured when the
        ''' call started, so with a UI synchronization context it runs on the thread that began the
        ''' call and handlers may touch controls directly.
        ''' </summary>
        Private Sub OnCreateFolderOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateFolderCompleted(Me, New CreateFolderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same binding as CreateFolder, but the wrapper element is RemoveFolder and its children
        ''' are Type, RelativeFolderToRemove and cert in that order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveFolder", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveFolder(ByVal Type As String, ByVal RelativeFolderToRemove As String, ByVal cert As String) As String
            ' Three arguments here against four for CreateFolder; the array must list exactly this
            ' method's parameters, since Invoke pairs the array positions with them one to one.
            Dim results() As Object = Me.Invoke("RemoveFolder", New Object() {Type, RelativeFolderToRemove, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState, like the other short overloads.
        ''' </summary>
        Public Overloads Sub RemoveFolderAsync(ByVal Type As String, ByVal RelativeFolderToRemove As String, ByVal cert As String)
            Me.RemoveFolderAsync(Type, RelativeFolderToRemove, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking form of RemoveFolder; the string reply is later exposed through
        ''' RemoveFolderCompletedEventArgs rather than returned here.
        ''' </summary>
        Public Overloads Sub RemoveFolderAsync(ByVal Type As String, ByVal RelativeFolderToRemove As String, ByVal cert As String, ByVal userState As Object)
            ' Lazy one-time creation of the callback keeps every RemoveFolder call on the same
            ' delegate instance.
            If (Me.RemoveFolderOperationCompleted Is Nothing) Then
                Me.RemoveFolderOperationCompleted = AddressOf Me.OnRemoveFolderOperationCompleted
            End If
            ' The operation name passed here must stay identical to the one used by the
            ' synchronous RemoveFolder, because both resolve the same method metadata.
            Me.InvokeAsync("RemoveFolder", New Object() {Type, RelativeFolderToRemove, cert}, Me.RemoveFolderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Skips all work when no RemoveFolderCompleted handler is attached; the reply, error or
        ''' cancellation is then lost.
        ''' </summary>
        Private Sub OnRemoveFolderOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveFolderCompleted(Me, New RemoveFolderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' WorldOrQueries sits in the position where the neighbouring operations use Type or Owner;
        ''' the value is sent unchanged as a string, and only its element name on the wire differs.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RenameFolder", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RenameFolder(ByVal WorldOrQueries As String, ByVal BaseRelativePath As String, ByVal FolderToRename As String, ByVal NewName As String, ByVal cert As String) As String
            ' Five arguments, the most of any folder operation here; NewName travels as a separate
            ' element from FolderToRename, so neither is combined with BaseRelativePath on this
            ' side.
            Dim results() As Object = Me.Invoke("RenameFolder", New Object() {WorldOrQueries, BaseRelativePath, FolderToRename, NewName, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RenameFolderAsync(ByVal WorldOrQueries As String, ByVal BaseRelativePath As String, ByVal FolderToRename As String, ByVal NewName As String, ByVal cert As String)
            ' Passes all five arguments through in the same order as the signature, adding a
            ' Nothing userState.
            Me.RenameFolderAsync(WorldOrQueries, BaseRelativePath, FolderToRename, NewName, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Results arrive in RenameFolderCompleted; the extra userState parameter is the only
        ''' difference from the shorter overload.
        ''' </summary>
        Public Overloads Sub RenameFolderAsync(ByVal WorldOrQueries As String, ByVal BaseRelativePath As String, ByVal FolderToRename As String, ByVal NewName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.RenameFolderOperationCompleted Is Nothing) Then
                Me.RenameFolderOperationCompleted = AddressOf Me.OnRenameFolderOperationCompleted
            End If
            ' The array order here must stay in step with the synchronous RenameFolder, since each
            ' position maps to one wrapped child element.
            Me.InvokeAsync("RenameFolder", New Object() {WorldOrQueries, BaseRelativePath, FolderToRename, NewName, cert}, Me.RenameFolderOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Converts the untyped completion argument into RenameFolderCompletedEventArgs so handlers
        ''' get the rename result without casting.
        ''' </summary>
        Private Sub OnRenameFolderOperationCompleted(ByVal arg As Object)
            If (Not (Me.RenameFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RenameFolderCompleted(Me, New RenameFolderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' RemoveUploadedFile takes a single FilePath instead of a base path and a name, so any
        ''' joining or escaping of path segments is left to the caller.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveUploadedFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveUploadedFile(ByVal FilePath As String, ByVal cert As String) As String
            ' Only two values travel in the request: the path string and cert.
            Dim results() As Object = Me.Invoke("RemoveUploadedFile", New Object() {FilePath, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RemoveUploadedFileAsync(ByVal FilePath As String, ByVal cert As String)
            ' Starts the removal with no userState.
            Me.RemoveUploadedFileAsync(FilePath, cert, Nothing)
        End Sub
        
        Public Overloads Sub RemoveUploadedFileAsync(ByVal FilePath As String, ByVal cert As String, ByVal userState As Object)
            If (Me.RemoveUploadedFileOperationCompleted Is Nothing) Then
                Me.RemoveUploadedFileOperationCompleted = AddressOf Me.OnRemoveUploadedFileOperationCompleted
            End If
            ' Same pattern as the folder calls: the cached delegate receives the outcome and
            ' raises RemoveUploadedFileCompleted.
            Me.InvokeAsync("RemoveUploadedFile", New Object() {FilePath, cert}, Me.RemoveUploadedFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnRemoveUploadedFileOperationCompleted(ByVal arg As Object)
            ' No handler attached means the removal reply is ignored, although the request itself
            ' has already been sent and processed.
            If (Not (Me.RemoveUploadedFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveUploadedFileCompleted(Me, New RemoveUploadedFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' SaveTempJPG is bound like the others: Literal, Wrapped, and a wrapper element named
        ''' SaveTempJPG.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveTempJPG", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveTempJPG(ByVal srcFile As String, ByVal UserName As String, ByVal cert As String) As String
            ' srcFile goes out as a plain string value; nothing here reads or sends file contents,
            ' only the string itself travels in the request.
            Dim results() As Object = Me.Invoke("SaveTempJPG", New Object() {srcFile, UserName, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SaveTempJPGAsync(ByVal srcFile As String, ByVal UserName As String, ByVal cert As String)
            Me.SaveTempJPGAsync(srcFile, UserName, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous SaveTempJPG; the string reply is later delivered through
        ''' SaveTempJPGCompleted.
        ''' </summary>
        Public Overloads Sub SaveTempJPGAsync(ByVal srcFile As String, ByVal UserName As String, ByVal cert As String, ByVal userState As Object)
            ' The first call installs the callback; later calls reuse it, so the field is never
            ' reset to Nothing in this code.
            If (Me.SaveTempJPGOperationCompleted Is Nothing) Then
                Me.SaveTempJPGOperationCompleted = AddressOf Me.OnSaveTempJPGOperationCompleted
            End If
            Me.InvokeAsync("SaveTempJPG", New Object() {srcFile, UserName, cert}, Me.SaveTempJPGOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveTempJPGOperationCompleted(ByVal arg As Object)
            ' Guard against an empty invocation list before building the typed args.
            If (Not (Me.SaveTempJPGCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveTempJPGCompleted(Me, New SaveTempJPGCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The Compressed flag is serialized as an XML boolean, true or false; whatever the flag
        ''' changes in the reply, the proxy returns it as an undecoded String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOlapReportsDirectoryTree", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOlapReportsDirectoryTree(ByVal Owner As String, ByVal Compressed As Boolean, ByVal cert As String) As String
            ' The Boolean is boxed into the Object array alongside the two strings, and Invoke
            ' serializes it by the declared parameter type.
            Dim results() As Object = Me.Invoke("GetOlapReportsDirectoryTree", New Object() {Owner, Compressed, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetOlapReportsDirectoryTreeAsync(ByVal Owner As String, ByVal Compressed As Boolean, ByVal cert As String)
            ' Keeps the Compressed value and forwards with a Nothing userState.
            Me.GetOlapReportsDirectoryTreeAsync(Owner, Compressed, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The tree arrives later through GetOlapReportsDirectoryTreeCompleted; Owner and
        ''' Compressed are sent exactly as given.
        ''' </summary>
        Public Overloads Sub GetOlapReportsDirectoryTreeAsync(ByVal Owner As String, ByVal Compressed As Boolean, ByVal cert As String, ByVal userState As Object)
            If (Me.GetOlapReportsDirectoryTreeOperationCompleted Is Nothing) Then
                Me.GetOlapReportsDirectoryTreeOperationCompleted = AddressOf Me.OnGetOlapReportsDirectoryTreeOperationCompleted
            End If
            ' Argument order Owner, Compressed, cert must match the synchronous method's
            ' signature.
            Me.InvokeAsync("GetOlapReportsDirectoryTree", New Object() {Owner, Compressed, cert}, Me.GetOlapReportsDirectoryTreeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetOlapReportsDirectoryTreeOperationCompleted(ByVal arg As Object)
            ' As in the other handlers, an absent subscriber drops the reply silently.
            If (Not (Me.GetOlapReportsDirectoryTreeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetOlapReportsDirectoryTreeCompleted(Me, New GetOlapReportsDirectoryTreeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as CreateFolder except that Owner takes the first position, so the first
        ''' child element is named Owner instead of Type.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateFolderInOlapReports", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateFolderInOlapReports(ByVal Owner As String, ByVal BaseRelativePath As String, ByVal FolderName As String, ByVal cert As String) As String
            ' Four values in signature order; FolderName is sent separately from BaseRelativePath.
            Dim results() As Object = Me.Invoke("CreateFolderInOlapReports", New Object() {Owner, BaseRelativePath, FolderName, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CreateFolderInOlapReportsAsync(ByVal Owner As String, ByVal BaseRelativePath As String, ByVal FolderName As String, ByVal cert As String)
            Me.CreateFolderInOlapReportsAsync(Owner, BaseRelativePath, FolderName, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the create without blocking; completion is raised as
        ''' CreateFolderInOlapReportsCompleted.
        ''' </summary>
        Public Overloads Sub CreateFolderInOlapReportsAsync(ByVal Owner As String, ByVal BaseRelativePath As String, ByVal FolderName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.CreateFolderInOlapReportsOperationCompleted Is Nothing) Then
                Me.CreateFolderInOlapReportsOperationCompleted = AddressOf Me.OnCreateFolderInOlapReportsOperationCompleted
            End If
            ' The cached delegate passed here is the one that raises the typed event below.
            Me.InvokeAsync("CreateFolderInOlapReports", New Object() {Owner, BaseRelativePath, FolderName, cert}, Me.CreateFolderInOlapReportsOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreateFolderInOlapReportsOperationCompleted(ByVal arg As Object)
            ' Nothing is raised, and no typed args are allocated, if no handler is subscribed.
            If (Not (Me.CreateFolderInOlapReportsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateFolderInOlapReportsCompleted(Me, New CreateFolderInOlapReportsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Mirror of RemoveFolder with Owner in place of Type.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveFolderInOlapReports", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveFolderInOlapReports(ByVal Owner As String, ByVal RelativeFolderToRemove As String, ByVal cert As String) As String
            ' The three values must keep this order because each maps to one wrapped child
            ' element.
            Dim results() As Object = Me.Invoke("RemoveFolderInOlapReports", New Object() {Owner, RelativeFolderToRemove, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RemoveFolderInOlapReportsAsync(ByVal Owner As String, ByVal RelativeFolderToRemove As String, ByVal cert As String)
            Me.RemoveFolderInOlapReportsAsync(Owner, RelativeFolderToRemove, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous removal whose result is reported through
        ''' RemoveFolderInOlapReportsCompleted.
        ''' </summary>
        Public Overloads Sub RemoveFolderInOlapReportsAsync(ByVal Owner As String, ByVal RelativeFolderToRemove As String, ByVal cert As String, ByVal userState As Object)
            If (Me.RemoveFolderInOlapReportsOperationCompleted Is Nothing) Then
                Me.RemoveFolderInOlapReportsOperationCompleted = AddressOf Me.OnRemoveFolderInOlapReportsOperationCompleted
            End If
            ' Uses the same operation name as the synchronous call so both share one method
            ' description.
            Me.InvokeAsync("RemoveFolderInOlapReports", New Object() {Owner, RelativeFolderToRemove, cert}, Me.RemoveFolderInOlapReportsOperationCompleted, userState)
        End Sub
        
        Private Sub OnRemoveFolderInOlapReportsOperationCompleted(ByVal arg As Object)
            ' The handler republishes the outcome only if a subscriber exists at the moment of
            ' completion, not when the call started.
            If (Not (Me.RemoveFolderInOlapReportsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveFolderInOlapReportsCompleted(Me, New RemoveFolderInOlapReportsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same parameters and return type as GetOlapReportsDirectoryTree; only the operation name
        ''' and SOAPAction differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetMSOfficeQueriesDirectoryTree", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetMSOfficeQueriesDirectoryTree(ByVal Owner As String, ByVal Compressed As Boolean, ByVal cert As String) As String
            ' Compressed is boxed and serialized as an XML boolean here as well.
            Dim results() As Object = Me.Invoke("GetMSOfficeQueriesDirectoryTree", New Object() {Owner, Compressed, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetMSOfficeQueriesDirectoryTreeAsync(ByVal Owner As String, ByVal Compressed As Boolean, ByVal cert As String)
            Me.GetMSOfficeQueriesDirectoryTreeAsync(Owner, Compressed, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion is delivered through GetMSOfficeQueriesDirectoryTreeCompleted with userState
        ''' returned unchanged.
        ''' </summary>
        Public Overloads Sub GetMSOfficeQueriesDirectoryTreeAsync(ByVal Owner As String, ByVal Compressed As Boolean, ByVal cert As String, ByVal userState As Object)
            If (Me.GetMSOfficeQueriesDirectoryTreeOperationCompleted Is Nothing) Then
                Me.GetMSOfficeQueriesDirectoryTreeOperationCompleted = AddressOf Me.OnGetMSOfficeQueriesDirectoryTreeOperationCompleted
            End If
            ' Owner, Compressed, cert order must match the synchronous signature.
            Me.InvokeAsync("GetMSOfficeQueriesDirectoryTree", New Object() {Owner, Compressed, cert}, Me.GetMSOfficeQueriesDirectoryTreeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetMSOfficeQueriesDirectoryTreeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetMSOfficeQueriesDirectoryTreeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetMSOfficeQueriesDirectoryTreeCompleted(Me, New GetMSOfficeQueriesDirectoryTreeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Parallels CreateFolderInOlapReports with a different operation name; the wire element
        ''' names are identical.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateFolderInMSOfficeQueries", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateFolderInMSOfficeQueries(ByVal Owner As String, ByVal BaseRelativePath As String, ByVal FolderName As String, ByVal cert As String) As String
            ' Result element 0 is cast to String and may be Nothing on a nil reply.
            Dim results() As Object = Me.Invoke("CreateFolderInMSOfficeQueries", New Object() {Owner, BaseRelativePath, FolderName, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CreateFolderInMSOfficeQueriesAsync(ByVal Owner As String, ByVal BaseRelativePath As String, ByVal FolderName As String, ByVal cert As String)
            Me.CreateFolderInMSOfficeQueriesAsync(Owner, BaseRelativePath, FolderName, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Non-blocking create; subscribe to CreateFolderInMSOfficeQueriesCompleted first or the
        ''' result is lost.
        ''' </summary>
        Public Overloads Sub CreateFolderInMSOfficeQueriesAsync(ByVal Owner As String, ByVal BaseRelativePath As String, ByVal FolderName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.CreateFolderInMSOfficeQueriesOperationCompleted Is Nothing) Then
                Me.CreateFolderInMSOfficeQueriesOperationCompleted = AddressOf Me.OnCreateFolderInMSOfficeQueriesOperationCompleted
            End If
            Me.InvokeAsync("CreateFolderInMSOfficeQueries", New Object() {Owner, BaseRelativePath, FolderName, cert}, Me.CreateFolderInMSOfficeQueriesOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreateFolderInMSOfficeQueriesOperationCompleted(ByVal arg As Object)
            ' Standard subscriber check before raising the typed event.
            If (Not (Me.CreateFolderInMSOfficeQueriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateFolderInMSOfficeQueriesCompleted(Me, New CreateFolderInMSOfficeQueriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Mirror of RemoveFolderInOlapReports under a different operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveFolderInMSOfficeQueries", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveFolderInMSOfficeQueries(ByVal Owner As String, ByVal RelativeFolderToRemove As String, ByVal cert As String) As String
            ' Three values in signature order, returned as the first reply element cast to String.
            Dim results() As Object = Me.Invoke("RemoveFolderInMSOfficeQueries", New Object() {Owner, RelativeFolderToRemove, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RemoveFolderInMSOfficeQueriesAsync(ByVal Owner As String, ByVal RelativeFolderToRemove As String, ByVal cert As String)
            Me.RemoveFolderInMSOfficeQueriesAsync(Owner, RelativeFolderToRemove, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous removal; cancellation through CancelAsync with this userState shows up as
        ''' Cancelled in the completed args.
        ''' </summary>
        Public Overloads Sub RemoveFolderInMSOfficeQueriesAsync(ByVal Owner As String, ByVal RelativeFolderToRemove As String, ByVal cert As String, ByVal userState As Object)
            If (Me.RemoveFolderInMSOfficeQueriesOperationCompleted Is Nothing) Then
                Me.RemoveFolderInMSOfficeQueriesOperationCompleted = AddressOf Me.OnRemoveFolderInMSOfficeQueriesOperationCompleted
            End If
            Me.InvokeAsync("RemoveFolderInMSOfficeQueries", New Object() {Owner, RelativeFolderToRemove, cert}, Me.RemoveFolderInMSOfficeQueriesOperationCompleted, userState)
        End Sub
        
        Private Sub OnRemoveFolderInMSOfficeQueriesOperationCompleted(ByVal arg As Object)
            ' Handler is skipped when no one listens for RemoveFolderInMSOfficeQueriesCompleted.
            If (Not (Me.RemoveFolderInMSOfficeQueriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveFolderInMSOfficeQueriesCompleted(Me, New RemoveFolderInMSOfficeQueriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetPerformanceBooks takes cert alone and returns a DataSet instead of a String; the XML
        ''' serializer rebuilds the DataSet from the schema and data carried in the reply.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPerformanceBooks", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPerformanceBooks(ByVal cert As String) As System.Data.DataSet
            ' A one-element array, because cert is this operation's only parameter.
            Dim results() As Object = Me.Invoke("GetPerformanceBooks", New Object() {cert})
            ' CType fails with InvalidCastException if element 0 is not a DataSet, and yields
            ' Nothing for a nil reply.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetPerformanceBooksAsync(ByVal cert As String)
            Me.GetPerformanceBooksAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Asynchronous fetch; the DataSet reaches handlers through
        ''' GetPerformanceBooksCompletedEventArgs.
        ''' </summary>
        Public Overloads Sub GetPerformanceBooksAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetPerformanceBooksOperationCompleted Is Nothing) Then
                Me.GetPerformanceBooksOperationCompleted = AddressOf Me.OnGetPerformanceBooksOperationCompleted
            End If
            ' Only cert is sent; userState is kept locally and never serialized.
            Me.InvokeAsync("GetPerformanceBooks", New Object() {cert}, Me.GetPerformanceBooksOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPerformanceBooksOperationCompleted(ByVal arg As Object)
            ' Typed args are built only when a GetPerformanceBooksCompleted handler is attached.
            If (Not (Me.GetPerformanceBooksCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPerformanceBooksCompleted(Me, New GetPerformanceBooksCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' UserId goes out as an XML integer, while CreateDate is a String, so no date conversion
        ''' or formatting happens here and the caller decides the text sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreatePerformanceBook", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreatePerformanceBook(ByVal Name As String, ByVal Description As String, ByVal UserId As Integer, ByVal CreateDate As String, ByVal cert As String) As String
            ' Integer UserId is boxed among the strings; the five positions must follow the
            ' signature Name, Description, UserId, CreateDate, cert.
            Dim results() As Object = Me.Invoke("CreatePerformanceBook", New Object() {Name, Description, UserId, CreateDate, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub CreatePerformanceBookAsync(ByVal Name As String, ByVal Description As String, ByVal UserId As Integer, ByVal CreateDate As String, ByVal cert As String)
            ' Forwards all five values unchanged with a Nothing userState.
            Me.CreatePerformanceBookAsync(Name, Description, UserId, CreateDate, cert, Nothing)
        End Sub
        
        Public Overloads Sub CreatePerformanceBookAsync(ByVal Name As String, ByVal Description As String, ByVal UserId As Integer, ByVal CreateDate As String, ByVal cert As String, ByVal userState As Object)
            ' As elsewhere, the callback delegate is stored once and reused for later
            ' CreatePerformanceBook calls.
            If (Me.CreatePerformanceBookOperationCompleted Is Nothing) Then
                Me.CreatePerformanceBookOperationCompleted = AddressOf Me.OnCreatePerformanceBookOperationCompleted
            End If
            ' Completion is routed to the delegate held in
            ' CreatePerformanceBookOperationCompleted, which InvokeAsync calls when the reply, a
            ' fault or a cancellation is known.
            Me.InvokeAsync("CreatePerformanceBook", New Object() {Name, Description, UserId, CreateDate, cert}, Me.CreatePerformanceBookOperationCompleted, userState)
        End Sub
        
    End Class
    
End Namespace
