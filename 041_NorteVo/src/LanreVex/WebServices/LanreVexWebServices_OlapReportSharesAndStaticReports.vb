' Client-side proxy for a SOAP web service that manages OLAP reports, the records that share them
' with other users, and saved static reports. Each operation has up to three entry points. A
' synchronous function calls Invoke and casts the first result. An async overload without
' userState forwards Nothing to the full overload. The full overload calls InvokeAsync with a
' completion delegate, which it creates once and keeps in a per-operation field. That callback
' turns the base class's InvokeCompletedEventArgs into an operation-specific args object and
' raises the matching Completed event, but only when a handler is attached.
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
        
        '''<remarks/>
        Public Overloads Sub GetOlapReportAsync(ByVal ReportPath As String, ByVal Compressed As Boolean, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created on first use and kept, so every later call of this operation
            ' reuses the same callback instead of building a new delegate each time.
            If (Me.GetOlapReportOperationCompleted Is Nothing) Then
                ' AddressOf binds the callback to this instance, so the completion is routed back
                ' through this proxy's own events.
                Me.GetOlapReportOperationCompleted = AddressOf Me.OnGetOlapReportOperationCompleted
            End If
            ' InvokeAsync returns at once and later runs the callback through the synchronization
            ' context captured here, so in a UI application the handler runs on the calling
            ' thread. A non-null userState must be unique among calls still pending, because the
            ' base class keys pending operations by it. With Nothing, several calls can run at
            ' once, but CancelAsync cannot single one out.
            Me.InvokeAsync("GetOlapReport", New Object() {ReportPath, Compressed, cert}, Me.GetOlapReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called by the base class once the response, a fault or a cancellation is in. Arg is
        ''' typed Object only to fit the callback delegate signature.
        ''' </summary>
        Private Sub OnGetOlapReportOperationCompleted(ByVal arg As Object)
            ' GetOlapReportCompletedEvent is the hidden backing delegate that Visual Basic creates
            ' for the GetOlapReportCompleted event. It is Nothing while no handler is attached,
            ' and then no args object is built.
            If (Not (Me.GetOlapReportCompletedEvent) Is Nothing) Then
                ' The base class always hands this callback an InvokeCompletedEventArgs, so the
                ' cast cannot fail.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results holds the decoded return value at index 0 when the call succeeded. On a
                ' fault, Error carries the exception that the synchronous form would have thrown.
                ' After CancelAsync, Cancelled is True.
                RaiseEvent GetOlapReportCompleted(Me, New GetOlapReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesOlapReportExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesOlapReportExist(ByVal ReportPath As String, ByVal cert As String) As String
            ' Invoke finds this method by the name string, reads its SoapDocumentMethodAttribute
            ' for the SOAPAction and namespaces, and matches the array to the declared parameters
            ' by position. Renaming the method without changing the string, or reordering the
            ' array, breaks the call. Faults and transport errors surface here as exceptions.
            Dim results() As Object = Me.Invoke("DoesOlapReportExist", New Object() {ReportPath, cert})
            ' Index 0 of the results array is the return value. With Option Strict Off, CType
            ' still converts explicitly, and a missing or nil result comes back as Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DoesOlapReportExistAsync(ByVal ReportPath As String, ByVal cert As String)
            ' Forwards with a userState of Nothing. The call then cannot be cancelled on its own,
            ' and the Completed handler sees Nothing as its UserState.
            Me.DoesOlapReportExistAsync(ReportPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DoesOlapReportExistAsync(ByVal ReportPath As String, ByVal cert As String, ByVal userState As Object)
            ' Same lazy set-up as for the other operations, with a separate field per operation.
            ' This keeps each operation's callbacks apart, so one operation's completions never
            ' raise another's event.
            If (Me.DoesOlapReportExistOperationCompleted Is Nothing) Then
                Me.DoesOlapReportExistOperationCompleted = AddressOf Me.OnDoesOlapReportExistOperationCompleted
            End If
            ' The array order ReportPath, cert must match the synchronous DoesOlapReportExist
            ' declaration. Both forms go through the same wrapped literal message.
            Me.InvokeAsync("DoesOlapReportExist", New Object() {ReportPath, cert}, Me.DoesOlapReportExistOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The existence answer arrives as a String, not a Boolean, so any meaning of its text is
        ''' decided by the service.
        ''' </summary>
        Private Sub OnDoesOlapReportExistOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the response is dropped silently and the result is not
            ' kept anywhere on the proxy.
            If (Not (Me.DoesOlapReportExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' UserState is passed back unchanged, so a caller running several checks can tell
                ' which path a completion belongs to.
                RaiseEvent DoesOlapReportExistCompleted(Me, New DoesOlapReportExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteOlapReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteOlapReport(ByVal ReportId As Integer, ByVal ReportPath As String, ByVal Owner As String, ByVal cert As String) As String
            ' The wrapped style sends one element named DeleteOlapReport with four children named
            ' after the parameters. ReportId is an Integer value type, so it is always written,
            ' even when it is 0.
            Dim results() As Object = Me.Invoke("DeleteOlapReport", New Object() {ReportId, ReportPath, Owner, cert})
            ' The outcome comes back as text. A fault does not reach this line, because Invoke
            ' throws first.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteOlapReportAsync(ByVal ReportId As Integer, ByVal ReportPath As String, ByVal Owner As String, ByVal cert As String)
            ' Short form for callers that never cancel or match completions.
            Me.DeleteOlapReportAsync(ReportId, ReportPath, Owner, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteOlapReportAsync(ByVal ReportId As Integer, ByVal ReportPath As String, ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
            ' The field is Nothing only until the first async delete. The check is not
            ' synchronized, but a second assignment would only store an equal delegate.
            If (Me.DeleteOlapReportOperationCompleted Is Nothing) Then
                Me.DeleteOlapReportOperationCompleted = AddressOf Me.OnDeleteOlapReportOperationCompleted
            End If
            ' Four values in declaration order: ReportId, ReportPath, Owner, cert.
            Me.InvokeAsync("DeleteOlapReport", New Object() {ReportId, ReportPath, Owner, cert}, Me.DeleteOlapReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs once per async delete, including deletes that failed or were cancelled.
        ''' </summary>
        Private Sub OnDeleteOlapReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteOlapReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers must check Error and Cancelled before reading the result, since the
                ' args carry the same Results array even when the call failed.
                RaiseEvent DeleteOlapReportCompleted(Me, New DeleteOlapReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MoveOlapReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MoveOlapReport(ByVal ReportId As Integer, ByVal Owner As String, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String) As String
            ' Position decides which element a value lands in. For example, swapping SourcePath
            ' and DestinationPath in this array, while leaving the declaration alone, would send
            ' the source path as DestinationPath.
            Dim results() As Object = Me.Invoke("MoveOlapReport", New Object() {ReportId, Owner, SourcePath, DestinationPath, cert})
            ' The move's outcome is a String reply and not a changed path object.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub MoveOlapReportAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String)
            ' Forwards all five operation values unchanged and adds Nothing as the userState.
            Me.MoveOlapReportAsync(ReportId, Owner, SourcePath, DestinationPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MoveOlapReportAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String, ByVal userState As Object)
            ' The async path of the move is set up like the others: the callback is created once
            ' and reused.
            If (Me.MoveOlapReportOperationCompleted Is Nothing) Then
                Me.MoveOlapReportOperationCompleted = AddressOf Me.OnMoveOlapReportOperationCompleted
            End If
            ' The array must follow the declaration order ReportId, Owner, SourcePath,
            ' DestinationPath, cert, just as the synchronous form does.
            Me.InvokeAsync("MoveOlapReport", New Object() {ReportId, Owner, SourcePath, DestinationPath, cert}, Me.MoveOlapReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Fires after the move request finishes, in whatever state.
        ''' </summary>
        Private Sub OnMoveOlapReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.MoveOlapReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The args object gets the raw Results. Reading the typed result is left to
                ' MoveOlapReportCompletedEventArgs.
                RaiseEvent MoveOlapReportCompleted(Me, New MoveOlapReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOlapReportSharesBySharedWith", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOlapReportSharesBySharedWith(ByVal SharedWith As String, ByVal cert As String) As System.Data.DataSet
            ' Returns a DataSet, which the serializer rebuilds from the schema and diffgram sent
            ' by the service. Its tables and columns are whatever the service returns.
            Dim results() As Object = Me.Invoke("GetOlapReportSharesBySharedWith", New Object() {SharedWith, cert})
            ' The cast to DataSet succeeds only because the serializer already built that type
            ' from the response. A nil response gives Nothing, not an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetOlapReportSharesBySharedWithAsync(ByVal SharedWith As String, ByVal cert As String)
            ' Forwards with no userState.
            Me.GetOlapReportSharesBySharedWithAsync(SharedWith, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetOlapReportSharesBySharedWithAsync(ByVal SharedWith As String, ByVal cert As String, ByVal userState As Object)
            ' Same lazy delegate set-up, keyed to the shares-by-recipient lookup.
            If (Me.GetOlapReportSharesBySharedWithOperationCompleted Is Nothing) Then
                Me.GetOlapReportSharesBySharedWithOperationCompleted = AddressOf Me.OnGetOlapReportSharesBySharedWithOperationCompleted
            End If
            ' Two values: the recipient name and cert.
            Me.InvokeAsync("GetOlapReportSharesBySharedWith", New Object() {SharedWith, cert}, Me.GetOlapReportSharesBySharedWithOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetOlapReportSharesBySharedWithOperationCompleted(ByVal arg As Object)
            ' Skips building args when nobody listens for
            ' GetOlapReportSharesBySharedWithCompleted.
            If (Not (Me.GetOlapReportSharesBySharedWithCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The DataSet is reached through the args object and is not cached on the proxy.
                RaiseEvent GetOlapReportSharesBySharedWithCompleted(Me, New GetOlapReportSharesBySharedWithCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOlapReportSharesByOwner", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOlapReportSharesByOwner(ByVal Owner As String, ByVal cert As String) As System.Data.DataSet
            ' This is the same kind of lookup as the recipient lookup above, but it filters by
            ' Owner. Both return DataSets shaped by the service.
            Dim results() As Object = Me.Invoke("GetOlapReportSharesByOwner", New Object() {Owner, cert})
            ' Nothing is returned when the response carries no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetOlapReportSharesByOwnerAsync(ByVal Owner As String, ByVal cert As String)
            ' Short async form. Completions cannot be cancelled one by one.
            Me.GetOlapReportSharesByOwnerAsync(Owner, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetOlapReportSharesByOwnerAsync(ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
            ' Separate delegate field from the recipient lookup, so the two lookups raise
            ' different events.
            If (Me.GetOlapReportSharesByOwnerOperationCompleted Is Nothing) Then
                Me.GetOlapReportSharesByOwnerOperationCompleted = AddressOf Me.OnGetOlapReportSharesByOwnerOperationCompleted
            End If
            ' The values Owner and cert are sent in that order.
            Me.InvokeAsync("GetOlapReportSharesByOwner", New Object() {Owner, cert}, Me.GetOlapReportSharesByOwnerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetOlapReportSharesByOwnerOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOlapReportSharesByOwnerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the captured context, so UI handlers can bind the DataSet directly.
                RaiseEvent GetOlapReportSharesByOwnerCompleted(Me, New GetOlapReportSharesByOwnerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetOlapReportSharedWithUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetOlapReportSharedWithUsers(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String) As System.Data.DataSet
            ' Needs both ReportId and Owner. The service receives the pair, not the id alone.
            Dim results() As Object = Me.Invoke("GetOlapReportSharedWithUsers", New Object() {ReportId, Owner, cert})
            ' Returns the users of one report as a DataSet, or Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetOlapReportSharedWithUsersAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String)
            ' Forwards with Nothing for userState.
            Me.GetOlapReportSharedWithUsersAsync(ReportId, Owner, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetOlapReportSharedWithUsersAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
            ' Lazy set-up for the shared-with-users callback.
            If (Me.GetOlapReportSharedWithUsersOperationCompleted Is Nothing) Then
                Me.GetOlapReportSharedWithUsersOperationCompleted = AddressOf Me.OnGetOlapReportSharedWithUsersOperationCompleted
            End If
            ' The array order ReportId, Owner, cert matches the declaration.
            Me.InvokeAsync("GetOlapReportSharedWithUsers", New Object() {ReportId, Owner, cert}, Me.GetOlapReportSharedWithUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetOlapReportSharedWithUsersOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetOlapReportSharedWithUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers should check Error first; Results is not meaningful when the call
                ' failed.
                RaiseEvent GetOlapReportSharedWithUsersCompleted(Me, New GetOlapReportSharedWithUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetShareForUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetShareForUsers(ByVal ReportId As Integer, ByVal Owner As String, ByVal UserNames() As Object, ByVal cert As String) As System.Data.DataSet
            ' UserNames is an Object array, so the serializer writes each entry as an anyType
            ' element with its runtime xsi:type, such as a string. Its length is not checked on
            ' the client.
            Dim results() As Object = Me.Invoke("SetShareForUsers", New Object() {ReportId, Owner, UserNames, cert})
            ' This write operation replies with a DataSet rather than a status string.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetShareForUsersAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal UserNames() As Object, ByVal cert As String)
            ' Forwards the same array reference and adds no userState.
            Me.SetShareForUsersAsync(ReportId, Owner, UserNames, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetShareForUsersAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal UserNames() As Object, ByVal cert As String, ByVal userState As Object)
            ' Lazy set-up for the share-setting callback.
            If (Me.SetShareForUsersOperationCompleted Is Nothing) Then
                Me.SetShareForUsersOperationCompleted = AddressOf Me.OnSetShareForUsersOperationCompleted
            End If
            ' The UserNames array is placed third, after ReportId and Owner, to match the
            ' declaration.
            Me.InvokeAsync("SetShareForUsers", New Object() {ReportId, Owner, UserNames, cert}, Me.SetShareForUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetShareForUsersOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetShareForUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The completion reports the DataSet result through
                ' SetShareForUsersCompletedEventArgs.
                RaiseEvent SetShareForUsersCompleted(Me, New SetShareForUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateNewOlapReportShareRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateNewOlapReportShareRecord(ByVal ShareWith As String, ByVal Owner As String, ByVal ReportId As Integer, ByVal cert As String) As String
            ' The parameter order here is ShareWith, Owner, ReportId, which differs from the
            ' ReportId-first order of the other share calls. Callers passing positional arguments
            ' must follow it.
            Dim results() As Object = Me.Invoke("CreateNewOlapReportShareRecord", New Object() {ShareWith, Owner, ReportId, cert})
            ' The create operation replies with a String.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CreateNewOlapReportShareRecordAsync(ByVal ShareWith As String, ByVal Owner As String, ByVal ReportId As Integer, ByVal cert As String)
            ' Forwards the three identifying values and cert, in the same order.
            Me.CreateNewOlapReportShareRecordAsync(ShareWith, Owner, ReportId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CreateNewOlapReportShareRecordAsync(ByVal ShareWith As String, ByVal Owner As String, ByVal ReportId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazy set-up for the share-record creation callback.
            If (Me.CreateNewOlapReportShareRecordOperationCompleted Is Nothing) Then
                Me.CreateNewOlapReportShareRecordOperationCompleted = AddressOf Me.OnCreateNewOlapReportShareRecordOperationCompleted
            End If
            ' The array mirrors the declaration order ShareWith, Owner, ReportId, cert.
            Me.InvokeAsync("CreateNewOlapReportShareRecord", New Object() {ShareWith, Owner, ReportId, cert}, Me.CreateNewOlapReportShareRecordOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreateNewOlapReportShareRecordOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateNewOlapReportShareRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised once for each async create, whatever its outcome.
                RaiseEvent CreateNewOlapReportShareRecordCompleted(Me, New CreateNewOlapReportShareRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteOlapReportShareRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteOlapReportShareRecord(ByVal ShareWith As String, ByVal Owner As String, ByVal ReportId As Integer, ByVal cert As String) As String
            ' Same shape as the create call: it targets one recipient's share, named by ShareWith
            ' together with Owner and ReportId.
            Dim results() As Object = Me.Invoke("DeleteOlapReportShareRecord", New Object() {ShareWith, Owner, ReportId, cert})
            ' Outcome text is returned, or an exception is thrown on a fault.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteOlapReportShareRecordAsync(ByVal ShareWith As String, ByVal Owner As String, ByVal ReportId As Integer, ByVal cert As String)
            ' Short async form, with no userState.
            Me.DeleteOlapReportShareRecordAsync(ShareWith, Owner, ReportId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteOlapReportShareRecordAsync(ByVal ShareWith As String, ByVal Owner As String, ByVal ReportId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Lazy set-up for the single share-record delete.
            If (Me.DeleteOlapReportShareRecordOperationCompleted Is Nothing) Then
                Me.DeleteOlapReportShareRecordOperationCompleted = AddressOf Me.OnDeleteOlapReportShareRecordOperationCompleted
            End If
            ' The values must stay in the order ShareWith, Owner, ReportId, cert.
            Me.InvokeAsync("DeleteOlapReportShareRecord", New Object() {ShareWith, Owner, ReportId, cert}, Me.DeleteOlapReportShareRecordOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteOlapReportShareRecordOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteOlapReportShareRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the base args unchanged.
                RaiseEvent DeleteOlapReportShareRecordCompleted(Me, New DeleteOlapReportShareRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteOlapReportShareRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteOlapReportShareRecords(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String) As String
            ' Unlike the singular delete above, this takes no ShareWith. It sends only ReportId
            ' and Owner, so the service picks which share records to remove.
            Dim results() As Object = Me.Invoke("DeleteOlapReportShareRecords", New Object() {ReportId, Owner, cert})
            ' The reply comes back as a String.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteOlapReportShareRecordsAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.DeleteOlapReportShareRecordsAsync(ReportId, Owner, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteOlapReportShareRecordsAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
            ' Lazy set-up, using a field separate from the singular delete's field.
            If (Me.DeleteOlapReportShareRecordsOperationCompleted Is Nothing) Then
                Me.DeleteOlapReportShareRecordsOperationCompleted = AddressOf Me.OnDeleteOlapReportShareRecordsOperationCompleted
            End If
            ' Three values, with ReportId first.
            Me.InvokeAsync("DeleteOlapReportShareRecords", New Object() {ReportId, Owner, cert}, Me.DeleteOlapReportShareRecordsOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteOlapReportShareRecordsOperationCompleted(ByVal arg As Object)
            If (Not (Me.DeleteOlapReportShareRecordsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised after the bulk delete finishes, fails or is cancelled.
                RaiseEvent DeleteOlapReportShareRecordsCompleted(Me, New DeleteOlapReportShareRecordsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveStaticReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveStaticReport(ByVal ReportId As Integer, ByVal ReportPath As String, ByVal ReportXML As String, ByVal Compressed As Boolean, ByVal ReportName As String, ByVal ReportDescription As String, ByVal Owner As String, ByVal cert As String) As String
            ' Eight values, in this order: 0 ReportId, 1 ReportPath, 2 ReportXML, 3 Compressed, 4
            ' ReportName, 5 ReportDescription, 6 Owner, 7 cert. ReportXML is sent as element text,
            ' so the serializer escapes any markup in it, for example "<" becomes "&lt;". The
            ' service receives the original string, not nested XML.
            Dim results() As Object = Me.Invoke("SaveStaticReport", New Object() {ReportId, ReportPath, ReportXML, Compressed, ReportName, ReportDescription, Owner, cert})
            ' The save outcome comes back as a String at index 0.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveStaticReportAsync(ByVal ReportId As Integer, ByVal ReportPath As String, ByVal ReportXML As String, ByVal Compressed As Boolean, ByVal ReportName As String, ByVal ReportDescription As String, ByVal Owner As String, ByVal cert As String)
            ' Forwards all eight values and adds Nothing as userState. The message for this async
            ' call is built the same way as for the synchronous one.
            Me.SaveStaticReportAsync(ReportId, ReportPath, ReportXML, Compressed, ReportName, ReportDescription, Owner, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SaveStaticReportAsync(ByVal ReportId As Integer, ByVal ReportPath As String, ByVal ReportXML As String, ByVal Compressed As Boolean, ByVal ReportName As String, ByVal ReportDescription As String, ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
            ' Lazy set-up for the save callback.
            If (Me.SaveStaticReportOperationCompleted Is Nothing) Then
                Me.SaveStaticReportOperationCompleted = AddressOf Me.OnSaveStaticReportOperationCompleted
            End If
            ' The same eight-value order as the synchronous save, so a value placed in the wrong
            ' slot lands under the wrong element name.
            Me.InvokeAsync("SaveStaticReport", New Object() {ReportId, ReportPath, ReportXML, Compressed, ReportName, ReportDescription, Owner, cert}, Me.SaveStaticReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called once the save request completes or is cancelled.
        ''' </summary>
        Private Sub OnSaveStaticReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveStaticReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers see the save reply, or its failure, through
                ' SaveStaticReportCompletedEventArgs.
                RaiseEvent SaveStaticReportCompleted(Me, New SaveStaticReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetStaticReportPathById", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStaticReportPathById(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String) As String
            ' Looks up by ReportId and Owner together and returns a path String.
            Dim results() As Object = Me.Invoke("GetStaticReportPathById", New Object() {ReportId, Owner, cert})
            ' A nil reply gives Nothing, not an empty string.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetStaticReportPathByIdAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String)
            ' Short async form, with no userState.
            Me.GetStaticReportPathByIdAsync(ReportId, Owner, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetStaticReportPathByIdAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
            ' Lazy set-up for the path lookup callback.
            If (Me.GetStaticReportPathByIdOperationCompleted Is Nothing) Then
                Me.GetStaticReportPathByIdOperationCompleted = AddressOf Me.OnGetStaticReportPathByIdOperationCompleted
            End If
            ' The array order ReportId, Owner, cert matches the declaration.
            Me.InvokeAsync("GetStaticReportPathById", New Object() {ReportId, Owner, cert}, Me.GetStaticReportPathByIdOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetStaticReportPathByIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetStaticReportPathByIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the captured context with the lookup's raw results.
                RaiseEvent GetStaticReportPathByIdCompleted(Me, New GetStaticReportPathByIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetStaticReportRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStaticReportRecord(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String) As System.Data.DataSet
            ' Returns the stored static report as a DataSet, again selected by ReportId and Owner.
            Dim results() As Object = Me.Invoke("GetStaticReportRecord", New Object() {ReportId, Owner, cert})
            ' Nothing when the service returns no DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetStaticReportRecordAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String)
            ' Forwards to the four-argument overload with Nothing as userState, so this call
            ' cannot be cancelled on its own.
            Me.GetStaticReportRecordAsync(ReportId, Owner, cert, Nothing)
        End Sub
        
    End Class
    
End Namespace
