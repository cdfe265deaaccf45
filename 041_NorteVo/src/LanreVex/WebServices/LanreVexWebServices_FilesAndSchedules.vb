' Client-side SOAP proxy calls for a remote service that reads and writes text files, checks
' whether files and folders exist, uploads files, sends email, lists a directory tree, creates,
' removes and renames folders, and looks up schedules and server paths. Each operation has a
' blocking method that calls Invoke and unpacks the returned object array. It also has two Async
' overloads: the shorter one passes Nothing as userState, and the longer one lazily stores a
' completion delegate in a per-operation field and hands it to InvokeAsync. The private
' On...Completed handler wraps the InvokeCompletedEventArgs in an operation-specific args object
' and raises the matching event only when a handler is attached. Every request sends the cert
' string as its last argument.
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
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ReadFromTextFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadFromTextFile(ByVal FilePath As String, ByVal EncodingString As String, ByVal cert As String) As String
            ' Invoke finds the SOAP metadata by the method name string, so the string must match
            ' this method's name exactly. The object array is mapped to parameters by position, so
            ' its order must follow the parameter list.
            Dim results() As Object = Me.Invoke("ReadFromTextFile", New Object() {FilePath, EncodingString, cert})
            ' Invoke returns the deserialized response as an object array with the operation's
            ' return value at index 0. CType narrows that Object to the declared String.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadFromTextFileAsync(ByVal FilePath As String, ByVal EncodingString As String, ByVal cert As String)
            ' Forwards with Nothing as userState. The base class keeps pending async calls keyed
            ' by their state, so a second call with the same state while the first is still
            ' pending is rejected. Overlapping calls need the longer overload with a distinct
            ' userState.
            Me.ReadFromTextFileAsync(FilePath, EncodingString, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadFromTextFileAsync(ByVal FilePath As String, ByVal EncodingString As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created only on the first async call and reused afterwards, so every
            ' call on this instance completes through the same
            ' OnReadFromTextFileOperationCompleted handler.
            If (Me.ReadFromTextFileOperationCompleted Is Nothing) Then
                Me.ReadFromTextFileOperationCompleted = AddressOf Me.OnReadFromTextFileOperationCompleted
            End If
            ' InvokeAsync returns at once. The stored delegate runs when the response or a failure
            ' arrives, posted through the synchronization context that was current when the call
            ' was made, so a call from a UI thread completes on that thread.
            Me.InvokeAsync("ReadFromTextFile", New Object() {FilePath, EncodingString, cert}, Me.ReadFromTextFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' arg arrives as Object from the base class and is always an InvokeCompletedEventArgs for
        ''' calls started above.
        ''' </summary>
        Private Sub OnReadFromTextFileOperationCompleted(ByVal arg As Object)
            ' ReadFromTextFileCompletedEvent is the backing delegate of the event and is Nothing
            ' while no handler is attached. In that case the result, any error and the cancel flag
            ' are all discarded without notice.
            If (Not (Me.ReadFromTextFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is handed on, so the event args read the returned string
                ' at index 0. Error carries any fault from the call, Cancelled marks a call
                ' stopped by CancelAsync, and UserState is the value given to the longer Async
                ' overload.
                RaiseEvent ReadFromTextFileCompleted(Me, New ReadFromTextFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WriteToTextFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WriteToTextFile(ByVal sFile As String, ByVal sOutput As String, ByVal EncodingString As String, ByVal cert As String) As Boolean
            ' Four values go out in the order sFile, sOutput, EncodingString, cert, which is the
            ' order the service parameters are bound in.
            Dim results() As Object = Me.Invoke("WriteToTextFile", New Object() {sFile, sOutput, EncodingString, cert})
            ' The service answers with a Boolean, and CType converts the boxed value at index 0
            ' back to Boolean for the caller.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WriteToTextFileAsync(ByVal sFile As String, ByVal sOutput As String, ByVal EncodingString As String, ByVal cert As String)
            ' Same forwarding pattern as ReadFromTextFileAsync. Because userState is Nothing, two
            ' overlapping writes started through this overload collide in the base class's
            ' pending-call table.
            Me.WriteToTextFileAsync(sFile, sOutput, EncodingString, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WriteToTextFileAsync(ByVal sFile As String, ByVal sOutput As String, ByVal EncodingString As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate field is filled once per instance, so repeated writes reuse one
            ' delegate instead of allocating a new one each time.
            If (Me.WriteToTextFileOperationCompleted Is Nothing) Then
                Me.WriteToTextFileOperationCompleted = AddressOf Me.OnWriteToTextFileOperationCompleted
            End If
            ' The argument array must stay in the same order as in WriteToTextFile, since both
            ' calls bind to the same operation metadata by name.
            Me.InvokeAsync("WriteToTextFile", New Object() {sFile, sOutput, EncodingString, cert}, Me.WriteToTextFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the asynchronous write finishes, whether it succeeded, failed or was
        ''' cancelled.
        ''' </summary>
        Private Sub OnWriteToTextFileOperationCompleted(ByVal arg As Object)
            ' Without a subscriber to WriteToTextFileCompleted, the Boolean outcome and any error
            ' of the asynchronous write are lost.
            If (Not (Me.WriteToTextFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args get Results with the Boolean at index 0, plus the error, cancel
                ' flag and caller state from the base class.
                RaiseEvent WriteToTextFileCompleted(Me, New WriteToTextFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesFileExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesFileExist(ByVal FullFilePath As String, ByVal cert As String) As String
            ' Only the path and cert are sent. The answer comes back as a string rather than a
            ' Boolean, so callers have to interpret the text themselves.
            Dim results() As Object = Me.Invoke("DoesFileExist", New Object() {FullFilePath, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DoesFileExistAsync(ByVal FullFilePath As String, ByVal cert As String)
            ' Delegates to the three-argument overload with no userState, so only one such call
            ' can be pending at a time per instance.
            Me.DoesFileExistAsync(FullFilePath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DoesFileExistAsync(ByVal FullFilePath As String, ByVal cert As String, ByVal userState As Object)
            ' Lazy, one-time wiring of the completion delegate for this operation.
            If (Me.DoesFileExistOperationCompleted Is Nothing) Then
                Me.DoesFileExistOperationCompleted = AddressOf Me.OnDoesFileExistOperationCompleted
            End If
            ' The same name string as the synchronous DoesFileExist, so both forms share the
            ' attribute metadata declared on that method.
            Me.InvokeAsync("DoesFileExist", New Object() {FullFilePath, cert}, Me.DoesFileExistOperationCompleted, userState)
        End Sub
        
        Private Sub OnDoesFileExistOperationCompleted(ByVal arg As Object)
            ' With no handler on DoesFileExistCompleted, the completion is silently dropped.
            If (Not (Me.DoesFileExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results index 0 holds the service's string answer for the event args to expose.
                RaiseEvent DoesFileExistCompleted(Me, New DoesFileExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesFolderExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesFolderExist(ByVal ThePath As String, ByVal cert As String) As String
            ' ThePath and cert are sent as they are, and no path normalisation happens on this
            ' side.
            Dim results() As Object = Me.Invoke("DoesFolderExist", New Object() {ThePath, cert})
            ' The result is a string, like DoesFileExist, and is not converted to Boolean here.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DoesFolderExistAsync(ByVal ThePath As String, ByVal cert As String)
            ' Forwards with Nothing as userState; use the longer overload to run several checks at
            ' once.
            Me.DoesFolderExistAsync(ThePath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DoesFolderExistAsync(ByVal ThePath As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created only once, on the first asynchronous folder check.
            If (Me.DoesFolderExistOperationCompleted Is Nothing) Then
                Me.DoesFolderExistOperationCompleted = AddressOf Me.OnDoesFolderExistOperationCompleted
            End If
            ' Runs without blocking. The outcome is delivered only through
            ' OnDoesFolderExistOperationCompleted.
            Me.InvokeAsync("DoesFolderExist", New Object() {ThePath, cert}, Me.DoesFolderExistOperationCompleted, userState)
        End Sub
        
        Private Sub OnDoesFolderExistOperationCompleted(ByVal arg As Object)
            ' No subscriber means the folder check result is discarded.
            If (Not (Me.DoesFolderExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed through unchanged into the
                ' operation-specific args.
                RaiseEvent DoesFolderExistCompleted(Me, New DoesFolderExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FileUpload", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FileUpload(ByVal sFilePath As String, <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> ByVal FileBytes() As Byte, ByVal cert As String) As String
            ' The parameter attribute makes XmlSerializer write FileBytes as base64 text in the
            ' SOAP body. Every 3 bytes become 4 characters, so a 3,000,000-byte file is sent as
            ' 4,000,000 characters, and the whole array must be in memory first.
            Dim results() As Object = Me.Invoke("FileUpload", New Object() {sFilePath, FileBytes, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub FileUploadAsync(ByVal sFilePath As String, ByVal FileBytes() As Byte, ByVal cert As String)
            ' Passes Nothing as userState; overlapping uploads need distinct state values through
            ' the longer overload.
            Me.FileUploadAsync(sFilePath, FileBytes, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub FileUploadAsync(ByVal sFilePath As String, ByVal FileBytes() As Byte, ByVal cert As String, ByVal userState As Object)
            ' One completion delegate per instance, created on the first asynchronous upload.
            If (Me.FileUploadOperationCompleted Is Nothing) Then
                Me.FileUploadOperationCompleted = AddressOf Me.OnFileUploadOperationCompleted
            End If
            ' The base64 attribute is not repeated here because InvokeAsync uses the metadata of
            ' the synchronous FileUpload, found by this name string, so the bytes are encoded the
            ' same way.
            Me.InvokeAsync("FileUpload", New Object() {sFilePath, FileBytes, cert}, Me.FileUploadOperationCompleted, userState)
        End Sub
        
        Private Sub OnFileUploadOperationCompleted(ByVal arg As Object)
            ' Upload results and failures reach the caller only if FileUploadCompleted has a
            ' handler.
            If (Not (Me.FileUploadCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args receive the service's string reply at Results index 0.
                RaiseEvent FileUploadCompleted(Me, New FileUploadCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/sysSendEmail", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function sysSendEmail(ByVal ToNames As String, ByVal CCNames As String, ByVal BCCNames As String, ByVal SubjectLine As String, ByVal BodyMemo As String, ByVal IsBodyHTML As Boolean, ByVal cert As String) As String
            ' Seven values are sent in signature order. IsBodyHTML travels as a boxed Boolean and
            ' is the only non-string input, and the service returns a string reply.
            Dim results() As Object = Me.Invoke("sysSendEmail", New Object() {ToNames, CCNames, BCCNames, SubjectLine, BodyMemo, IsBodyHTML, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub sysSendEmailAsync(ByVal ToNames As String, ByVal CCNames As String, ByVal BCCNames As String, ByVal SubjectLine As String, ByVal BodyMemo As String, ByVal IsBodyHTML As Boolean, ByVal cert As String)
            ' The short overload adds Nothing as userState and keeps the same argument order.
            Me.sysSendEmailAsync(ToNames, CCNames, BCCNames, SubjectLine, BodyMemo, IsBodyHTML, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub sysSendEmailAsync(ByVal ToNames As String, ByVal CCNames As String, ByVal BCCNames As String, ByVal SubjectLine As String, ByVal BodyMemo As String, ByVal IsBodyHTML As Boolean, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created once and then reused for every later asynchronous send.
            If (Me.sysSendEmailOperationCompleted Is Nothing) Then
                Me.sysSendEmailOperationCompleted = AddressOf Me.OnsysSendEmailOperationCompleted
            End If
            ' The argument array repeats the synchronous order exactly, because the values are
            ' bound to the operation's parameters by position.
            Me.InvokeAsync("sysSendEmail", New Object() {ToNames, CCNames, BCCNames, SubjectLine, BodyMemo, IsBodyHTML, cert}, Me.sysSendEmailOperationCompleted, userState)
        End Sub
        
        Private Sub OnsysSendEmailOperationCompleted(ByVal arg As Object)
            ' If sysSendEmailCompleted has no handler, the reply and any error from the send are
            ' dropped.
            If (Not (Me.sysSendEmailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The string reply is at Results index 0 for the event args.
                RaiseEvent sysSendEmailCompleted(Me, New sysSendEmailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/sysGetDirectoryTree", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function sysGetDirectoryTree(ByVal ThePath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
            ' Compressed is sent as a Boolean flag next to the path, and the reply is a string in
            ' either case.
            Dim results() As Object = Me.Invoke("sysGetDirectoryTree", New Object() {ThePath, Compressed, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub sysGetDirectoryTreeAsync(ByVal ThePath As String, ByVal Compressed As Boolean, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.sysGetDirectoryTreeAsync(ThePath, Compressed, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub sysGetDirectoryTreeAsync(ByVal ThePath As String, ByVal Compressed As Boolean, ByVal cert As String, ByVal userState As Object)
            ' Lazy creation of the completion delegate, done once per instance.
            If (Me.sysGetDirectoryTreeOperationCompleted Is Nothing) Then
                Me.sysGetDirectoryTreeOperationCompleted = AddressOf Me.OnsysGetDirectoryTreeOperationCompleted
            End If
            ' Same name and argument order as the synchronous call, so both share one operation
            ' definition.
            Me.InvokeAsync("sysGetDirectoryTree", New Object() {ThePath, Compressed, cert}, Me.sysGetDirectoryTreeOperationCompleted, userState)
        End Sub
        
        Private Sub OnsysGetDirectoryTreeOperationCompleted(ByVal arg As Object)
            ' Nothing is raised when no handler is attached to sysGetDirectoryTreeCompleted.
            If (Not (Me.sysGetDirectoryTreeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The tree string at Results index 0 is handed to the event args along with the
                ' error and cancel flags.
                RaiseEvent sysGetDirectoryTreeCompleted(Me, New sysGetDirectoryTreeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/sysCreateFolder", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function sysCreateFolder(ByVal BasePath As String, ByVal FolderName As String, ByVal cert As String) As String
            ' BasePath and FolderName are sent as separate values and are not joined into one path
            ' here.
            Dim results() As Object = Me.Invoke("sysCreateFolder", New Object() {BasePath, FolderName, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub sysCreateFolderAsync(ByVal BasePath As String, ByVal FolderName As String, ByVal cert As String)
            ' Forwards with Nothing as userState; overlapping create requests need the longer
            ' overload.
            Me.sysCreateFolderAsync(BasePath, FolderName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub sysCreateFolderAsync(ByVal BasePath As String, ByVal FolderName As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate field is set once and reused for later asynchronous creates.
            If (Me.sysCreateFolderOperationCompleted Is Nothing) Then
                Me.sysCreateFolderOperationCompleted = AddressOf Me.OnsysCreateFolderOperationCompleted
            End If
            ' Arguments go out in the same positional order as in sysCreateFolder.
            Me.InvokeAsync("sysCreateFolder", New Object() {BasePath, FolderName, cert}, Me.sysCreateFolderOperationCompleted, userState)
        End Sub
        
        Private Sub OnsysCreateFolderOperationCompleted(ByVal arg As Object)
            ' An unsubscribed event means the create result and any fault go unseen.
            If (Not (Me.sysCreateFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent sysCreateFolderCompleted(Me, New sysCreateFolderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/sysRemoveFolder", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function sysRemoveFolder(ByVal BasePath As String, ByVal FolderToRemove As String, ByVal cert As String) As String
            ' The base path and the folder to remove are sent as two separate strings, and the
            ' string reply is returned as is.
            Dim results() As Object = Me.Invoke("sysRemoveFolder", New Object() {BasePath, FolderToRemove, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub sysRemoveFolderAsync(ByVal BasePath As String, ByVal FolderToRemove As String, ByVal cert As String)
            ' Supplies Nothing as userState to the full overload.
            Me.sysRemoveFolderAsync(BasePath, FolderToRemove, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub sysRemoveFolderAsync(ByVal BasePath As String, ByVal FolderToRemove As String, ByVal cert As String, ByVal userState As Object)
            ' The completion delegate is created once per instance.
            If (Me.sysRemoveFolderOperationCompleted Is Nothing) Then
                Me.sysRemoveFolderOperationCompleted = AddressOf Me.OnsysRemoveFolderOperationCompleted
            End If
            ' Non-blocking removal request; its outcome arrives through
            ' OnsysRemoveFolderOperationCompleted.
            Me.InvokeAsync("sysRemoveFolder", New Object() {BasePath, FolderToRemove, cert}, Me.sysRemoveFolderOperationCompleted, userState)
        End Sub
        
        Private Sub OnsysRemoveFolderOperationCompleted(ByVal arg As Object)
            ' Without a handler on sysRemoveFolderCompleted, the outcome is discarded.
            If (Not (Me.sysRemoveFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent sysRemoveFolderCompleted(Me, New sysRemoveFolderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/sysRenameFolder", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function sysRenameFolder(ByVal BasePath As String, ByVal FolderToRename As String, ByVal NewName As String, ByVal cert As String) As String
            ' Four values are sent: the base path, the current folder name, the new name and cert,
            ' in that order.
            Dim results() As Object = Me.Invoke("sysRenameFolder", New Object() {BasePath, FolderToRename, NewName, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub sysRenameFolderAsync(ByVal BasePath As String, ByVal FolderToRename As String, ByVal NewName As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.sysRenameFolderAsync(BasePath, FolderToRename, NewName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub sysRenameFolderAsync(ByVal BasePath As String, ByVal FolderToRename As String, ByVal NewName As String, ByVal cert As String, ByVal userState As Object)
            ' One-time creation of the rename completion delegate.
            If (Me.sysRenameFolderOperationCompleted Is Nothing) Then
                Me.sysRenameFolderOperationCompleted = AddressOf Me.OnsysRenameFolderOperationCompleted
            End If
            ' The argument order must match sysRenameFolder, since both calls bind to the same
            ' operation by name.
            Me.InvokeAsync("sysRenameFolder", New Object() {BasePath, FolderToRename, NewName, cert}, Me.sysRenameFolderOperationCompleted, userState)
        End Sub
        
        Private Sub OnsysRenameFolderOperationCompleted(ByVal arg As Object)
            ' Results are raised only when sysRenameFolderCompleted has a subscriber.
            If (Not (Me.sysRenameFolderCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent sysRenameFolderCompleted(Me, New sysRenameFolderCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioGetScheduledOlapWorkingPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioGetScheduledOlapWorkingPath(ByVal cert As String) As String
            ' cert is the only value sent, so the reply depends only on the service side.
            Dim results() As Object = Me.Invoke("zentavioGetScheduledOlapWorkingPath", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioGetScheduledOlapWorkingPathAsync(ByVal cert As String)
            ' Passes Nothing as userState to the two-argument overload.
            Me.zentavioGetScheduledOlapWorkingPathAsync(cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub zentavioGetScheduledOlapWorkingPathAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.zentavioGetScheduledOlapWorkingPathOperationCompleted Is Nothing) Then
                ' The field for this operation is wired to
                ' OnbisGetScheduledOlapWorkingPathOperationCompleted, so renaming that handler
                ' means changing this AddressOf too.
                Me.zentavioGetScheduledOlapWorkingPathOperationCompleted = AddressOf Me.OnbisGetScheduledOlapWorkingPathOperationCompleted
            End If
            ' Uses the same operation name string as the synchronous method and shares its
            ' metadata.
            Me.InvokeAsync("zentavioGetScheduledOlapWorkingPath", New Object() {cert}, Me.zentavioGetScheduledOlapWorkingPathOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raised through zentavioGetScheduledOlapWorkingPathCompleted only when that event has a
        ''' handler.
        ''' </summary>
        Private Sub OnbisGetScheduledOlapWorkingPathOperationCompleted(ByVal arg As Object)
            If (Not (Me.zentavioGetScheduledOlapWorkingPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The path string at Results index 0 is handed to the event args.
                RaiseEvent zentavioGetScheduledOlapWorkingPathCompleted(Me, New zentavioGetScheduledOlapWorkingPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioGetZENTAVIOServerPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioGetZENTAVIOServerPath(ByVal cert As String) As String
            ' cert alone is sent, and the returned string is read from index 0.
            Dim results() As Object = Me.Invoke("zentavioGetZENTAVIOServerPath", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioGetZENTAVIOServerPathAsync(ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.zentavioGetZENTAVIOServerPathAsync(cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub zentavioGetZENTAVIOServerPathAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.zentavioGetZENTAVIOServerPathOperationCompleted Is Nothing) Then
                ' This operation's field is bound to OnbisGetZENTAVIOServerPathOperationCompleted,
                ' and the two names must stay in step.
                Me.zentavioGetZENTAVIOServerPathOperationCompleted = AddressOf Me.OnbisGetZENTAVIOServerPathOperationCompleted
            End If
            ' The completion is delivered through zentavioGetZENTAVIOServerPathCompleted when subscribed.
            Me.InvokeAsync("zentavioGetZENTAVIOServerPath", New Object() {cert}, Me.zentavioGetZENTAVIOServerPathOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Unpacks the base class's completion object for this operation.
        ''' </summary>
        Private Sub OnbisGetZENTAVIOServerPathOperationCompleted(ByVal arg As Object)
            If (Not (Me.zentavioGetZENTAVIOServerPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes Results, with the path at index 0, plus the error, cancel flag and state.
                RaiseEvent zentavioGetZENTAVIOServerPathCompleted(Me, New zentavioGetZENTAVIOServerPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioGetSchedule", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioGetSchedule(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal SchedulerPath As String, ByRef ErrString As String, ByVal cert As String) As SchedulerObject
            ' Because ErrString is ByRef, its current value is sent as an input and then replaced
            ' from the response. Index 0 is the return value and index 1 the returned ErrString.
            Dim results() As Object = Me.Invoke("zentavioGetSchedule", New Object() {JobName, JobType, ScheduledBy, SchedulerPath, ErrString, cert})
            ' The caller's ErrString is always overwritten, even when the response carries Nothing
            ' there.
            ErrString = CType(results(1),String)
            ' The SchedulerObject is deserialized from the response and returned through CType.
            Return CType(results(0),SchedulerObject)
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioGetScheduleAsync(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal SchedulerPath As String, ByVal ErrString As String, ByVal cert As String)
            ' ErrString is ByVal in both Async overloads, so it is only sent. A returned error
            ' string does not reach this variable.
            Me.zentavioGetScheduleAsync(JobName, JobType, ScheduledBy, SchedulerPath, ErrString, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub zentavioGetScheduleAsync(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal SchedulerPath As String, ByVal ErrString As String, ByVal cert As String, ByVal userState As Object)
            ' The completion delegate is created once and points at
            ' OnbisGetScheduleOperationCompleted.
            If (Me.zentavioGetScheduleOperationCompleted Is Nothing) Then
                Me.zentavioGetScheduleOperationCompleted = AddressOf Me.OnbisGetScheduleOperationCompleted
            End If
            ' The argument array has the same six values in the same order as the synchronous
            ' call.
            Me.InvokeAsync("zentavioGetSchedule", New Object() {JobName, JobType, ScheduledBy, SchedulerPath, ErrString, cert}, Me.zentavioGetScheduleOperationCompleted, userState)
        End Sub
        
        Private Sub OnbisGetScheduleOperationCompleted(ByVal arg As Object)
            ' With no handler on zentavioGetScheduleCompleted, both the schedule and the returned
            ' error string are lost.
            If (Not (Me.zentavioGetScheduleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The full Results array is passed on, so the schedule object is at index 0 and
                ' the returned error string at index 1.
                RaiseEvent zentavioGetScheduleCompleted(Me, New zentavioGetScheduleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioGetScheduleEx", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioGetScheduleEx(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByRef ErrString As String, ByVal cert As String) As SchedulerObject
            ' The same response layout as zentavioGetSchedule applies here without SchedulerPath. Index
            ' 1 is still ErrString and index 0 the SchedulerObject.
            Dim results() As Object = Me.Invoke("zentavioGetScheduleEx", New Object() {JobName, JobType, ScheduledBy, ErrString, cert})
            ' The assignment replaces whatever ErrString the caller passed in, including with
            ' Nothing.
            ErrString = CType(results(1),String)
            ' CType fails with an InvalidCastException if index 0 holds something other than a
            ' SchedulerObject, while Nothing passes through as Nothing.
            Return CType(results(0),SchedulerObject)
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioGetScheduleExAsync(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal ErrString As String, ByVal cert As String)
            ' Nothing is passed as userState. As in zentavioGetScheduleAsync, ErrString is ByVal and
            ' cannot be written back to the caller.
            Me.zentavioGetScheduleExAsync(JobName, JobType, ScheduledBy, ErrString, cert, Nothing)
        End Sub
        
    End Class
    
End Namespace
