' Client-side SOAP proxy calls for static reports, their share records and saved queries, layered
' on the base SoapHttpClientProtocol. Every synchronous function packs its arguments into an
' object array in signature order, with cert always last, hands it to Invoke under the operation
' name, and casts the first result element to the declared return type. The asynchronous overloads
' store a completion delegate in a per-operation field on first use and pass it to InvokeAsync.
' When a request ends, the matching private completion handler wraps the base completion data in
' an operation-specific args object and raises the Completed event. With Option Strict Off, the
' CType casts on results are checked only at run time.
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
        Public Overloads Sub GetStaticReportRecordAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
            ' The callback delegate is built once and kept in the field, so later calls reuse the
            ' same instance instead of allocating a new one. The Nothing test means only the first
            ' call fills the field.
            If (Me.GetStaticReportRecordOperationCompleted Is Nothing) Then
                Me.GetStaticReportRecordOperationCompleted = AddressOf Me.OnGetStaticReportRecordOperationCompleted
            End If
            ' InvokeAsync finds the web method by this name string, so the string must match a
            ' method of this class that carries the SOAP attribute. The array order ReportId,
            ' Owner, cert must line up with that method's parameters. userState comes back
            ' untouched in the completion data and is what CancelAsync matches when cancelling
            ' this request.
            Me.InvokeAsync("GetStaticReportRecord", New Object() {ReportId, Owner, cert}, Me.GetStaticReportRecordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when the record request finishes. The base class delivers the completion through a
        ''' SendOrPostCallback, so arg arrives typed as Object and is cast back below.
        ''' </summary>
        Private Sub OnGetStaticReportRecordOperationCompleted(ByVal arg As Object)
            ' GetStaticReportRecordCompletedEvent is the hidden delegate field Visual Basic
            ' generates for the event. Testing it skips building the event args when nothing has
            ' subscribed, because RaiseEvent with no handlers would do nothing anyway.
            If (Not (Me.GetStaticReportRecordCompletedEvent) Is Nothing) Then
                ' A plain CType is used because the base class passes an InvokeCompletedEventArgs
                ' here. Any other object would throw InvalidCastException.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied across unchanged. A failed
                ' request puts its exception in Error instead of throwing here, so handlers must
                ' check Error and Cancelled before using the result.
                RaiseEvent GetStaticReportRecordCompleted(Me, New GetStaticReportRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetStaticReportIdFromPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStaticReportIdFromPath(ByVal ReportPath As String, ByVal cert As String) As String
            ' Invoke blocks until the reply arrives. Under the Wrapped and Literal settings in the
            ' attribute, ReportPath and cert become child elements of a wrapper element named
            ' after the method. A SOAP fault or HTTP failure comes out of this call as an
            ' exception.
            Dim results() As Object = Me.Invoke("GetStaticReportIdFromPath", New Object() {ReportPath, cert})
            ' results holds the reply's values with the return value at index 0. The id arrives as
            ' a String rather than a number, so callers convert it themselves. CType leaves a
            ' Nothing result as Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetStaticReportIdFromPathAsync(ByVal ReportPath As String, ByVal cert As String)
            ' This short overload forwards Nothing as userState. Completion handlers therefore
            ' cannot tell overlapping calls apart by UserState.
            Me.GetStaticReportIdFromPathAsync(ReportPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetStaticReportIdFromPathAsync(ByVal ReportPath As String, ByVal cert As String, ByVal userState As Object)
            ' Same lazy caching as the other operations: one delegate per operation, stored on
            ' first use and reused afterwards.
            If (Me.GetStaticReportIdFromPathOperationCompleted Is Nothing) Then
                Me.GetStaticReportIdFromPathOperationCompleted = AddressOf Me.OnGetStaticReportIdFromPathOperationCompleted
            End If
            ' The name must match the GetStaticReportIdFromPath function above, whose attribute
            ' supplies the SOAP action and namespaces for this asynchronous request too.
            Me.InvokeAsync("GetStaticReportIdFromPath", New Object() {ReportPath, cert}, Me.GetStaticReportIdFromPathOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetStaticReportIdFromPathOperationCompleted(ByVal arg As Object)
            ' Skips building the event args when the event has no subscribers.
            If (Not (Me.GetStaticReportIdFromPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The completion data is wrapped without inspecting it, so a failed lookup reaches
                ' handlers through Error, not as an exception.
                RaiseEvent GetStaticReportIdFromPathCompleted(Me, New GetStaticReportIdFromPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetStaticReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStaticReport(ByVal ReportPath As String, ByVal Compressed As Boolean, ByVal cert As String) As String
            ' Compressed is only forwarded as a boolean request element. Nothing here decompresses
            ' or alters the returned String, so any handling the flag implies is left to the
            ' caller.
            Dim results() As Object = Me.Invoke("GetStaticReport", New Object() {ReportPath, Compressed, cert})
            ' The report body comes back as a single String at index 0, whichever way Compressed
            ' was set.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetStaticReportAsync(ByVal ReportPath As String, ByVal Compressed As Boolean, ByVal cert As String)
            ' Forwards Nothing as userState to the full overload, keeping the argument order path,
            ' flag, cert.
            Me.GetStaticReportAsync(ReportPath, Compressed, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetStaticReportAsync(ByVal ReportPath As String, ByVal Compressed As Boolean, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created on the first asynchronous report request and kept for later
            ' ones.
            If (Me.GetStaticReportOperationCompleted Is Nothing) Then
                Me.GetStaticReportOperationCompleted = AddressOf Me.OnGetStaticReportOperationCompleted
            End If
            ' The argument array here must match the array used by the synchronous GetStaticReport
            ' above, element for element. If the two drift apart, the async path sends different
            ' parameters than the blocking path.
            Me.InvokeAsync("GetStaticReport", New Object() {ReportPath, Compressed, cert}, Me.GetStaticReportOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Called when the asynchronous report download ends, whether it succeeded, failed or was
        ''' cancelled.
        ''' </summary>
        Private Sub OnGetStaticReportOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetStaticReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Cancelled is true when CancelAsync was called with this call's userState. In
                ' that case there is no usable result.
                RaiseEvent GetStaticReportCompleted(Me, New GetStaticReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesStaticReportExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesStaticReportExist(ByVal ReportPath As String, ByVal cert As String) As String
            ' The existence check comes back as a String, not a Boolean. The text is returned
            ' untouched, so callers must compare it themselves.
            Dim results() As Object = Me.Invoke("DoesStaticReportExist", New Object() {ReportPath, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DoesStaticReportExistAsync(ByVal ReportPath As String, ByVal cert As String)
            ' Short overload with Nothing as userState.
            Me.DoesStaticReportExistAsync(ReportPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DoesStaticReportExistAsync(ByVal ReportPath As String, ByVal cert As String, ByVal userState As Object)
            ' Fills the cached callback field on first use.
            If (Me.DoesStaticReportExistOperationCompleted Is Nothing) Then
                Me.DoesStaticReportExistOperationCompleted = AddressOf Me.OnDoesStaticReportExistOperationCompleted
            End If
            ' Same two-element array as the synchronous DoesStaticReportExist: path first, cert
            ' second.
            Me.InvokeAsync("DoesStaticReportExist", New Object() {ReportPath, cert}, Me.DoesStaticReportExistOperationCompleted, userState)
        End Sub
        
        Private Sub OnDoesStaticReportExistOperationCompleted(ByVal arg As Object)
            ' Avoids allocating event args when nothing listens.
            If (Not (Me.DoesStaticReportExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DoesStaticReportExistCompleted(Me, New DoesStaticReportExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteStaticReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteStaticReport(ByVal ReportId As Integer, ByVal ReportPath As String, ByVal Owner As String, ByVal cert As String) As String
            ' The array order ReportId, ReportPath, Owner, cert mirrors the signature. For
            ' example, DeleteStaticReport(12, p, o, c) sends {12, p, o, c}. Swapping the two
            ' String arguments would still compile and send, but under the wrong element names.
            Dim results() As Object = Me.Invoke("DeleteStaticReport", New Object() {ReportId, ReportPath, Owner, cert})
            ' The String reply at index 0 is returned as is; this proxy gives no meaning to its
            ' content.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteStaticReportAsync(ByVal ReportId As Integer, ByVal ReportPath As String, ByVal Owner As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.DeleteStaticReportAsync(ReportId, ReportPath, Owner, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteStaticReportAsync(ByVal ReportId As Integer, ByVal ReportPath As String, ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
            ' The delete callback is cached the same way as the others.
            If (Me.DeleteStaticReportOperationCompleted Is Nothing) Then
                Me.DeleteStaticReportOperationCompleted = AddressOf Me.OnDeleteStaticReportOperationCompleted
            End If
            ' Uses the same four-element order as the synchronous delete, so both paths send
            ' identical requests.
            Me.InvokeAsync("DeleteStaticReport", New Object() {ReportId, ReportPath, Owner, cert}, Me.DeleteStaticReportOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteStaticReportOperationCompleted(ByVal arg As Object)
            ' Raises DeleteStaticReportCompleted only when a handler is attached.
            If (Not (Me.DeleteStaticReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteStaticReportCompleted(Me, New DeleteStaticReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MoveStaticReport", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MoveStaticReport(ByVal ReportId As Integer, ByVal Owner As String, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String) As String
            ' The array has five elements: ReportId at index 0, Owner at 1, SourcePath at 2,
            ' DestinationPath at 3 and cert at 4. Source and destination are both Strings, so
            ' their order is checked only by position.
            Dim results() As Object = Me.Invoke("MoveStaticReport", New Object() {ReportId, Owner, SourcePath, DestinationPath, cert})
            ' Returns the server's String reply without interpreting it.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub MoveStaticReportAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String)
            ' Forwards all five arguments plus Nothing as userState.
            Me.MoveStaticReportAsync(ReportId, Owner, SourcePath, DestinationPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MoveStaticReportAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String, ByVal userState As Object)
            ' The move callback is stored on first use.
            If (Me.MoveStaticReportOperationCompleted Is Nothing) Then
                Me.MoveStaticReportOperationCompleted = AddressOf Me.OnMoveStaticReportOperationCompleted
            End If
            ' This must keep the SourcePath-then-DestinationPath order of the synchronous
            ' MoveStaticReport. Reversing it here alone would move in the opposite direction only
            ' on the async path.
            Me.InvokeAsync("MoveStaticReport", New Object() {ReportId, Owner, SourcePath, DestinationPath, cert}, Me.MoveStaticReportOperationCompleted, userState)
        End Sub
        
        Private Sub OnMoveStaticReportOperationCompleted(ByVal arg As Object)
            ' Skips the work when MoveStaticReportCompleted has no subscribers.
            If (Not (Me.MoveStaticReportCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MoveStaticReportCompleted(Me, New MoveStaticReportCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetStaticReportSharesBySharedWith", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStaticReportSharesBySharedWith(ByVal SharedWith As String, ByVal cert As String) As System.Data.DataSet
            ' A DataSet reply is deserialized from the schema and data XML in the response.
            ' Callers look up the shares by the SharedWith value.
            Dim results() As Object = Me.Invoke("GetStaticReportSharesBySharedWith", New Object() {SharedWith, cert})
            ' CType only casts the deserialized object. A Nothing result must be checked before
            ' Tables is read.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetStaticReportSharesBySharedWithAsync(ByVal SharedWith As String, ByVal cert As String)
            ' Short overload; UserState in the completion will be Nothing.
            Me.GetStaticReportSharesBySharedWithAsync(SharedWith, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetStaticReportSharesBySharedWithAsync(ByVal SharedWith As String, ByVal cert As String, ByVal userState As Object)
            ' Lazily fills the cached completion delegate for this lookup.
            If (Me.GetStaticReportSharesBySharedWithOperationCompleted Is Nothing) Then
                Me.GetStaticReportSharesBySharedWithOperationCompleted = AddressOf Me.OnGetStaticReportSharesBySharedWithOperationCompleted
            End If
            ' Sends SharedWith then cert, the same order as the blocking call.
            Me.InvokeAsync("GetStaticReportSharesBySharedWith", New Object() {SharedWith, cert}, Me.GetStaticReportSharesBySharedWithOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetStaticReportSharesBySharedWithOperationCompleted(ByVal arg As Object)
            ' The DataSet in Results reaches handlers through the event args built below, only
            ' when a handler exists.
            If (Not (Me.GetStaticReportSharesBySharedWithCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetStaticReportSharesBySharedWithCompleted(Me, New GetStaticReportSharesBySharedWithCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetStaticReportSharesByOwner", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStaticReportSharesByOwner(ByVal Owner As String, ByVal cert As String) As System.Data.DataSet
            ' Same pattern as the SharedWith lookup, but filtered by Owner. The reply is again a
            ' DataSet taken from index 0.
            Dim results() As Object = Me.Invoke("GetStaticReportSharesByOwner", New Object() {Owner, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetStaticReportSharesByOwnerAsync(ByVal Owner As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.GetStaticReportSharesByOwnerAsync(Owner, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetStaticReportSharesByOwnerAsync(ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
            ' Caches the owner-lookup callback on first use.
            If (Me.GetStaticReportSharesByOwnerOperationCompleted Is Nothing) Then
                Me.GetStaticReportSharesByOwnerOperationCompleted = AddressOf Me.OnGetStaticReportSharesByOwnerOperationCompleted
            End If
            ' Owner leads and cert trails, matching GetStaticReportSharesByOwner above.
            Me.InvokeAsync("GetStaticReportSharesByOwner", New Object() {Owner, cert}, Me.GetStaticReportSharesByOwnerOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetStaticReportSharesByOwnerOperationCompleted(ByVal arg As Object)
            ' Raises the owner-lookup event only for attached handlers.
            If (Not (Me.GetStaticReportSharesByOwnerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetStaticReportSharesByOwnerCompleted(Me, New GetStaticReportSharesByOwnerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetStaticReportSharedWithUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStaticReportSharedWithUsers(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String) As System.Data.DataSet
            ' Takes both ReportId and Owner, in that order, and returns the shared-with users as a
            ' DataSet.
            Dim results() As Object = Me.Invoke("GetStaticReportSharedWithUsers", New Object() {ReportId, Owner, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetStaticReportSharedWithUsersAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String)
            ' Forwards the three arguments with Nothing as userState.
            Me.GetStaticReportSharedWithUsersAsync(ReportId, Owner, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetStaticReportSharedWithUsersAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
            ' Creates the callback once and keeps it in its field.
            If (Me.GetStaticReportSharedWithUsersOperationCompleted Is Nothing) Then
                Me.GetStaticReportSharedWithUsersOperationCompleted = AddressOf Me.OnGetStaticReportSharedWithUsersOperationCompleted
            End If
            ' Array order {ReportId, Owner, cert} matches the synchronous call.
            Me.InvokeAsync("GetStaticReportSharedWithUsers", New Object() {ReportId, Owner, cert}, Me.GetStaticReportSharedWithUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetStaticReportSharedWithUsersOperationCompleted(ByVal arg As Object)
            ' Skips building args when nothing is subscribed.
            If (Not (Me.GetStaticReportSharedWithUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetStaticReportSharedWithUsersCompleted(Me, New GetStaticReportSharedWithUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetStaticReportShareForUsers", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetStaticReportShareForUsers(ByVal ReportId As Integer, ByVal Owner As String, ByVal UserNames() As Object, ByVal cert As String) As System.Data.DataSet
            ' UserNames goes into the argument array as one element, so the whole array travels as
            ' a single parameter and is not spread across positions. Unlike the single-share
            ' calls, which return String, this write returns a DataSet.
            Dim results() As Object = Me.Invoke("SetStaticReportShareForUsers", New Object() {ReportId, Owner, UserNames, cert})
            ' The returned DataSet is cast from index 0; a Nothing reply stays Nothing.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetStaticReportShareForUsersAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal UserNames() As Object, ByVal cert As String)
            ' Passes the same UserNames array reference on, with Nothing as userState.
            Me.SetStaticReportShareForUsersAsync(ReportId, Owner, UserNames, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetStaticReportShareForUsersAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal UserNames() As Object, ByVal cert As String, ByVal userState As Object)
            ' The share-setting callback is cached on first use.
            If (Me.SetStaticReportShareForUsersOperationCompleted Is Nothing) Then
                Me.SetStaticReportShareForUsersOperationCompleted = AddressOf Me.OnSetStaticReportShareForUsersOperationCompleted
            End If
            ' Four elements: ReportId, Owner, the UserNames array as one item, then cert.
            Me.InvokeAsync("SetStaticReportShareForUsers", New Object() {ReportId, Owner, UserNames, cert}, Me.SetStaticReportShareForUsersOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetStaticReportShareForUsersOperationCompleted(ByVal arg As Object)
            ' Raises SetStaticReportShareForUsersCompleted only when handled.
            If (Not (Me.SetStaticReportShareForUsersCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetStaticReportShareForUsersCompleted(Me, New SetStaticReportShareForUsersCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/CreateNewStaticReportShareRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function CreateNewStaticReportShareRecord(ByVal ShareWith As String, ByVal Owner As String, ByVal ReportId As Integer, ByVal cert As String) As String
            ' ShareWith leads here, unlike the report-level calls where ReportId comes first. For
            ' example, CreateNewStaticReportShareRecord(u, o, 7, c) sends {u, o, 7, c}.
            Dim results() As Object = Me.Invoke("CreateNewStaticReportShareRecord", New Object() {ShareWith, Owner, ReportId, cert})
            ' The String reply is returned without interpretation.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub CreateNewStaticReportShareRecordAsync(ByVal ShareWith As String, ByVal Owner As String, ByVal ReportId As Integer, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.CreateNewStaticReportShareRecordAsync(ShareWith, Owner, ReportId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CreateNewStaticReportShareRecordAsync(ByVal ShareWith As String, ByVal Owner As String, ByVal ReportId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Stores the create-share callback the first time it is needed.
            If (Me.CreateNewStaticReportShareRecordOperationCompleted Is Nothing) Then
                Me.CreateNewStaticReportShareRecordOperationCompleted = AddressOf Me.OnCreateNewStaticReportShareRecordOperationCompleted
            End If
            ' Same ShareWith, Owner, ReportId, cert order as the synchronous create.
            Me.InvokeAsync("CreateNewStaticReportShareRecord", New Object() {ShareWith, Owner, ReportId, cert}, Me.CreateNewStaticReportShareRecordOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreateNewStaticReportShareRecordOperationCompleted(ByVal arg As Object)
            ' Skips allocating event args without subscribers.
            If (Not (Me.CreateNewStaticReportShareRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateNewStaticReportShareRecordCompleted(Me, New CreateNewStaticReportShareRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteStaticReportShareRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteStaticReportShareRecord(ByVal ShareWith As String, ByVal Owner As String, ByVal ReportId As Integer, ByVal cert As String) As String
            ' Uses the same argument order as the create call, so one share record is named by
            ' ShareWith, Owner and ReportId together.
            Dim results() As Object = Me.Invoke("DeleteStaticReportShareRecord", New Object() {ShareWith, Owner, ReportId, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteStaticReportShareRecordAsync(ByVal ShareWith As String, ByVal Owner As String, ByVal ReportId As Integer, ByVal cert As String)
            ' Short overload with Nothing as userState.
            Me.DeleteStaticReportShareRecordAsync(ShareWith, Owner, ReportId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteStaticReportShareRecordAsync(ByVal ShareWith As String, ByVal Owner As String, ByVal ReportId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Caches the single-share delete callback.
            If (Me.DeleteStaticReportShareRecordOperationCompleted Is Nothing) Then
                Me.DeleteStaticReportShareRecordOperationCompleted = AddressOf Me.OnDeleteStaticReportShareRecordOperationCompleted
            End If
            ' Order must stay aligned with DeleteStaticReportShareRecord above.
            Me.InvokeAsync("DeleteStaticReportShareRecord", New Object() {ShareWith, Owner, ReportId, cert}, Me.DeleteStaticReportShareRecordOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteStaticReportShareRecordOperationCompleted(ByVal arg As Object)
            ' Raises the single-share delete event only when handled.
            If (Not (Me.DeleteStaticReportShareRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteStaticReportShareRecordCompleted(Me, New DeleteStaticReportShareRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DeleteStaticReportShareRecords", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DeleteStaticReportShareRecords(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String) As String
            ' The plural delete sends no ShareWith, only ReportId and Owner, so it addresses every
            ' share of that report in one request.
            Dim results() As Object = Me.Invoke("DeleteStaticReportShareRecords", New Object() {ReportId, Owner, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DeleteStaticReportShareRecordsAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.DeleteStaticReportShareRecordsAsync(ReportId, Owner, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DeleteStaticReportShareRecordsAsync(ByVal ReportId As Integer, ByVal Owner As String, ByVal cert As String, ByVal userState As Object)
            ' Caches the bulk-delete callback on first use.
            If (Me.DeleteStaticReportShareRecordsOperationCompleted Is Nothing) Then
                Me.DeleteStaticReportShareRecordsOperationCompleted = AddressOf Me.OnDeleteStaticReportShareRecordsOperationCompleted
            End If
            ' Three elements, ReportId first, matching the synchronous bulk delete.
            Me.InvokeAsync("DeleteStaticReportShareRecords", New Object() {ReportId, Owner, cert}, Me.DeleteStaticReportShareRecordsOperationCompleted, userState)
        End Sub
        
        Private Sub OnDeleteStaticReportShareRecordsOperationCompleted(ByVal arg As Object)
            ' Raises DeleteStaticReportShareRecordsCompleted only when a handler exists.
            If (Not (Me.DeleteStaticReportShareRecordsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DeleteStaticReportShareRecordsCompleted(Me, New DeleteStaticReportShareRecordsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveQuery(ByVal QueryId As Integer, ByVal SourceId As Integer, ByVal SourceType As String, ByVal QueryPath As String, ByVal QueryXML As String, ByVal Compressed As Boolean, ByVal QueryName As String, ByVal QueryDescription As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String) As String
            ' The array holds eleven elements: QueryId at index 0 through cert at index 10, with
            ' Compressed at 5 and UserId at 8. CreatedDate is sent as a String, so no date
            ' formatting happens here. QueryXML travels as escaped text inside its element, not as
            ' nested XML.
            Dim results() As Object = Me.Invoke("SaveQuery", New Object() {QueryId, SourceId, SourceType, QueryPath, QueryXML, Compressed, QueryName, QueryDescription, UserId, CreatedDate, cert})
            ' The String reply at index 0 is returned unchanged.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SaveQueryAsync(ByVal QueryId As Integer, ByVal SourceId As Integer, ByVal SourceType As String, ByVal QueryPath As String, ByVal QueryXML As String, ByVal Compressed As Boolean, ByVal QueryName As String, ByVal QueryDescription As String, ByVal UserId As Integer, ByVal CreatedDate As String, ByVal cert As String)
            ' Forwards all eleven arguments and adds Nothing as userState, so completion handlers
            ' receive Nothing for UserState.
            Me.SaveQueryAsync(QueryId, SourceId, SourceType, QueryPath, QueryXML, Compressed, QueryName, QueryDescription, UserId, CreatedDate, cert, Nothing)
        End Sub
        
    End Class
    
End Namespace
