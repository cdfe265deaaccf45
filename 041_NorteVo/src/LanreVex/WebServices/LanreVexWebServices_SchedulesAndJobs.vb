' Client-side SOAP calls for scheduling, job-queue, job-control and file queries on a remote
' service, offered as blocking Invoke calls and as InvokeAsync overloads. Synchronous methods pack
' their arguments into an object array in declared order and send it. They then unpack the
' returned array: slot 0 holds the return value and the later slots refill ByRef parameters in
' order. Asynchronous methods create a completion delegate in a per-operation field the first time
' they run, then start the call with an optional userState. When the call finishes, a private
' handler turns the library's InvokeCompletedEventArgs into an operation-specific event argument
' and raises that operation's event only when a handler is attached.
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
        Public Overloads Sub zentavioGetScheduleExAsync(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal ErrString As String, ByVal cert As String, ByVal userState As Object)
            ' The completion delegate is created once and kept in the field, so later calls reuse
            ' it instead of building a new one; a Nothing field is the only thing that makes it
            ' get created.
            If (Me.zentavioGetScheduleExOperationCompleted Is Nothing) Then
                Me.zentavioGetScheduleExOperationCompleted = AddressOf Me.OnbisGetScheduleExOperationCompleted
            End If
            ' Argument order must match the service's request elements for zentavioGetScheduleEx.
            ' ErrString goes out by value here, so any text the service returns for it reaches the
            ' caller only through the completed event's arguments.
            Me.InvokeAsync("zentavioGetScheduleEx", New Object() {JobName, JobType, ScheduledBy, ErrString, cert}, Me.zentavioGetScheduleExOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Runs when InvokeAsync finishes. arg is expected to be the library's
        ''' InvokeCompletedEventArgs, and the cast below throws InvalidCastException for any other
        ''' type.
        ''' </summary>
        Private Sub OnbisGetScheduleExOperationCompleted(ByVal arg As Object)
            ' Testing the event's hidden backing field first means no event-args object is built
            ' when no handler is attached; RaiseEvent alone would also do nothing then, but only
            ' after the allocation.
            If (Not (Me.zentavioGetScheduleExCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState pass through unchanged, so a subscriber
                ' gets back the same userState it gave the Async call. A failed or cancelled call
                ' still arrives here, so Error and Cancelled should be looked at before the
                ' results are used.
                RaiseEvent zentavioGetScheduleExCompleted(Me, New zentavioGetScheduleExCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioIsScheduled", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioIsScheduled(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByRef ErrString As String, ByVal cert As String) As Boolean
            ' Invoke sends the five values as the wrapped request's child elements in this order
            ' and blocks until the reply arrives. A SOAP fault or transport failure surfaces as an
            ' exception here, not through ErrString.
            Dim results() As Object = Me.Invoke("zentavioIsScheduled", New Object() {JobName, JobType, ScheduledBy, ErrString, cert})
            ' ErrString is ByRef. Its incoming value travels in the request, and the returned
            ' value then overwrites the caller's variable. It is read from slot 1 because slot 0
            ' holds the method's own return value.
            ErrString = CType(results(1),String)
            ' For example, a reply holding true and some error text gives results = {True, text};
            ' the previous line has already copied the text out, and this line returns True.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioIsScheduledAsync(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal ErrString As String, ByVal cert As String)
            ' Convenience overload that forwards with userState Nothing, so completed handlers
            ' cannot tell apart concurrent calls made this way by their state object.
            Me.zentavioIsScheduledAsync(JobName, JobType, ScheduledBy, ErrString, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub zentavioIsScheduledAsync(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal ErrString As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate field is filled on first use only; later calls find it set and skip
            ' straight to InvokeAsync.
            If (Me.zentavioIsScheduledOperationCompleted Is Nothing) Then
                Me.zentavioIsScheduledOperationCompleted = AddressOf Me.OnbisIsScheduledOperationCompleted
            End If
            ' The call is queued and this method returns at once. In this overload the outgoing
            ' ErrString is just a request element, and the outcome arrives later through
            ' OnbisIsScheduledOperationCompleted.
            Me.InvokeAsync("zentavioIsScheduled", New Object() {JobName, JobType, ScheduledBy, ErrString, cert}, Me.zentavioIsScheduledOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for zentavioIsScheduledAsync; it does nothing unless
        ''' zentavioIsScheduledCompleted has at least one handler.
        ''' </summary>
        Private Sub OnbisIsScheduledOperationCompleted(ByVal arg As Object)
            If (Not (Me.zentavioIsScheduledCompletedEvent) Is Nothing) Then
                ' The cast assumes the callback argument is the library's completion record, which
                ' carries the raw results array, any exception, the cancel flag and the caller's
                ' state.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results array is handed on whole, so subscribers see the same slot
                ' layout as the synchronous method: the Boolean in slot 0 and ErrString in slot 1.
                RaiseEvent zentavioIsScheduledCompleted(Me, New zentavioIsScheduledCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioIsScheduledEx", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioIsScheduledEx(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByRef ErrString As String, ByVal CacheDbFileOptional As String, ByRef sLastWriteDate As String, ByVal cert As String) As Boolean
            ' Seven request values go out in parameter order, including the current values of the
            ' two ByRef parameters, ErrString and sLastWriteDate.
            Dim results() As Object = Me.Invoke("zentavioIsScheduledEx", New Object() {JobName, JobType, ScheduledBy, ErrString, CacheDbFileOptional, sLastWriteDate, cert})
            ' Out values follow the return value in the order of the ByRef parameters: slot 1 for
            ' ErrString and slot 2 for sLastWriteDate.
            ErrString = CType(results(1),String)
            ' Example: a reply of {False, errorText, dateText} sets ErrString to errorText and
            ' sLastWriteDate to dateText, and the method returns False. Reordering the ByRef
            ' parameters in the signature would shift these slots.
            sLastWriteDate = CType(results(2),String)
            ' CType on a Nothing slot would give False rather than throw, because VB converts
            ' Nothing to a value type's default.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioIsScheduledExAsync(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal ErrString As String, ByVal CacheDbFileOptional As String, ByVal sLastWriteDate As String, ByVal cert As String)
            ' Forwards to the eight-argument overload with Nothing as userState.
            Me.zentavioIsScheduledExAsync(JobName, JobType, ScheduledBy, ErrString, CacheDbFileOptional, sLastWriteDate, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub zentavioIsScheduledExAsync(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal ErrString As String, ByVal CacheDbFileOptional As String, ByVal sLastWriteDate As String, ByVal cert As String, ByVal userState As Object)
            ' Lazy creation of the completion delegate; the field stays set for the life of this
            ' proxy instance.
            If (Me.zentavioIsScheduledExOperationCompleted Is Nothing) Then
                Me.zentavioIsScheduledExOperationCompleted = AddressOf Me.OnbisIsScheduledExOperationCompleted
            End If
            ' The seven values must stay in the same order as the parameters of the synchronous
            ' zentavioIsScheduledEx, because the service reads them by position in the wrapped request.
            Me.InvokeAsync("zentavioIsScheduledEx", New Object() {JobName, JobType, ScheduledBy, ErrString, CacheDbFileOptional, sLastWriteDate, cert}, Me.zentavioIsScheduledExOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for zentavioIsScheduledExAsync, reached on success, failure and
        ''' cancellation alike.
        ''' </summary>
        Private Sub OnbisIsScheduledExOperationCompleted(ByVal arg As Object)
            ' Skips building event arguments when zentavioIsScheduledExCompleted has no
            ' subscribers.
            If (Not (Me.zentavioIsScheduledExCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Passes the three-slot results array (Boolean, ErrString, sLastWriteDate) through
                ' unchanged inside the operation's own event-args type.
                RaiseEvent zentavioIsScheduledExCompleted(Me, New zentavioIsScheduledExCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioClearSchedule", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioClearSchedule(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal SchedulerPath As String, ByVal cert As String) As String
            ' All five parameters are ByVal, so only the return value comes back and no caller
            ' variable is updated.
            Dim results() As Object = Me.Invoke("zentavioClearSchedule", New Object() {JobName, JobType, ScheduledBy, SchedulerPath, cert})
            ' The string in slot 0 is returned as is, and a Nothing slot comes back as Nothing.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioClearScheduleAsync(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal SchedulerPath As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.zentavioClearScheduleAsync(JobName, JobType, ScheduledBy, SchedulerPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub zentavioClearScheduleAsync(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String, ByVal SchedulerPath As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created only while the field is Nothing, then reused by every later
            ' clear-schedule call on this instance.
            If (Me.zentavioClearScheduleOperationCompleted Is Nothing) Then
                Me.zentavioClearScheduleOperationCompleted = AddressOf Me.OnbisClearScheduleOperationCompleted
            End If
            ' Sends the same five values as the synchronous zentavioClearSchedule, in the same
            ' order, and returns without waiting.
            Me.InvokeAsync("zentavioClearSchedule", New Object() {JobName, JobType, ScheduledBy, SchedulerPath, cert}, Me.zentavioClearScheduleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for zentavioClearScheduleAsync.
        ''' </summary>
        Private Sub OnbisClearScheduleOperationCompleted(ByVal arg As Object)
            ' No subscriber means no event-args object and no event.
            If (Not (Me.zentavioClearScheduleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array here has just one meaningful slot, the returned string.
                RaiseEvent zentavioClearScheduleCompleted(Me, New zentavioClearScheduleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioSaveSchedule", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioSaveSchedule(ByVal so As SchedulerObject, ByVal cert As String) As String
            ' The SchedulerObject is serialized into the request by the XML serializer, so only
            ' its public serializable members travel. Any changes the service makes are not copied
            ' back, because so is passed ByVal.
            Dim results() As Object = Me.Invoke("zentavioSaveSchedule", New Object() {so, cert})
            ' Only slot 0 exists to read, since neither parameter is ByRef.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioSaveScheduleAsync(ByVal so As SchedulerObject, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.zentavioSaveScheduleAsync(so, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub zentavioSaveScheduleAsync(ByVal so As SchedulerObject, ByVal cert As String, ByVal userState As Object)
            ' First call stores the completion delegate; later calls reuse it.
            If (Me.zentavioSaveScheduleOperationCompleted Is Nothing) Then
                Me.zentavioSaveScheduleOperationCompleted = AddressOf Me.OnbisSaveScheduleOperationCompleted
            End If
            ' The SchedulerObject reference is captured in the argument array now but serialized
            ' when the request is written, so changing it before the call is sent could change
            ' what goes out.
            Me.InvokeAsync("zentavioSaveSchedule", New Object() {so, cert}, Me.zentavioSaveScheduleOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for zentavioSaveScheduleAsync.
        ''' </summary>
        Private Sub OnbisSaveScheduleOperationCompleted(ByVal arg As Object)
            ' Only builds and raises the event when zentavioSaveScheduleCompleted has handlers.
            If (Not (Me.zentavioSaveScheduleCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are forwarded so subscribers can tell a failed save from one
                ' that returned a string.
                RaiseEvent zentavioSaveScheduleCompleted(Me, New zentavioSaveScheduleCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioGetJobQueueDataTable", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioGetJobQueueDataTable(ByVal UserFilter As String, ByVal StatusFilter As String, ByRef ErrString As String, ByVal cert As String) As DataTable
            ' UserFilter and StatusFilter are sent as plain strings; the client applies no
            ' filtering of its own.
            Dim results() As Object = Me.Invoke("zentavioGetJobQueueDataTable", New Object() {UserFilter, StatusFilter, ErrString, cert})
            ' ErrString is refreshed from slot 1 before the table is returned, so it is set even
            ' when the table slot is Nothing.
            ErrString = CType(results(1),String)
            ' The DataTable is rebuilt on the client from the reply's XML, so it is a detached
            ' copy: editing its rows does not change anything on the service.
            Return CType(results(0),DataTable)
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioGetJobQueueDataTableAsync(ByVal UserFilter As String, ByVal StatusFilter As String, ByVal ErrString As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.zentavioGetJobQueueDataTableAsync(UserFilter, StatusFilter, ErrString, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub zentavioGetJobQueueDataTableAsync(ByVal UserFilter As String, ByVal StatusFilter As String, ByVal ErrString As String, ByVal cert As String, ByVal userState As Object)
            ' Lazy, one-time creation of the completion delegate for this operation.
            If (Me.zentavioGetJobQueueDataTableOperationCompleted Is Nothing) Then
                Me.zentavioGetJobQueueDataTableOperationCompleted = AddressOf Me.OnbisGetJobQueueDataTableOperationCompleted
            End If
            ' Four values go out in the synchronous method's order; the returned table and
            ' ErrString reach the caller only through the completed event.
            Me.InvokeAsync("zentavioGetJobQueueDataTable", New Object() {UserFilter, StatusFilter, ErrString, cert}, Me.zentavioGetJobQueueDataTableOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for zentavioGetJobQueueDataTableAsync.
        ''' </summary>
        Private Sub OnbisGetJobQueueDataTableOperationCompleted(ByVal arg As Object)
            ' The event's backing field is checked so no args object is created without a
            ' listener.
            If (Not (Me.zentavioGetJobQueueDataTableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array carries the DataTable in slot 0 and ErrString in slot 1, just
                ' as in the synchronous call.
                RaiseEvent zentavioGetJobQueueDataTableCompleted(Me, New zentavioGetJobQueueDataTableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioCompileDatasetJob", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioCompileDatasetJob(ByVal dsXML As String, ByVal JobName As String, ByVal ExecuteIt As Boolean, ByVal CompileToLocation As CompileToLocations, ByVal UserName As String, ByVal OwnerName As String, ByVal ReportId As Integer, ByVal AlertUserId As Integer, ByVal cert As String) As CompilationReturnObject
            ' ExecuteIt, the CompileToLocations value and the two integers are written as typed
            ' XML values. The enum goes out by member name, so a value with no matching member
            ' makes serialization fail before anything is sent.
            Dim results() As Object = Me.Invoke("zentavioCompileDatasetJob", New Object() {dsXML, JobName, ExecuteIt, CompileToLocation, UserName, OwnerName, ReportId, AlertUserId, cert})
            ' Only slot 0 is read, since none of the nine parameters is ByRef; the
            ' CompilationReturnObject is a new instance deserialized from the reply.
            Return CType(results(0),CompilationReturnObject)
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioCompileDatasetJobAsync(ByVal dsXML As String, ByVal JobName As String, ByVal ExecuteIt As Boolean, ByVal CompileToLocation As CompileToLocations, ByVal UserName As String, ByVal OwnerName As String, ByVal ReportId As Integer, ByVal AlertUserId As Integer, ByVal cert As String)
            ' Forwards all nine values plus Nothing as userState.
            Me.zentavioCompileDatasetJobAsync(dsXML, JobName, ExecuteIt, CompileToLocation, UserName, OwnerName, ReportId, AlertUserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub zentavioCompileDatasetJobAsync(ByVal dsXML As String, ByVal JobName As String, ByVal ExecuteIt As Boolean, ByVal CompileToLocation As CompileToLocations, ByVal UserName As String, ByVal OwnerName As String, ByVal ReportId As Integer, ByVal AlertUserId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The completion delegate is built on first use and kept in its field.
            If (Me.zentavioCompileDatasetJobOperationCompleted Is Nothing) Then
                Me.zentavioCompileDatasetJobOperationCompleted = AddressOf Me.OnbisCompileDatasetJobOperationCompleted
            End If
            ' The nine values must keep the order of the synchronous zentavioCompileDatasetJob.
            ' Swapping ReportId and AlertUserId would still build a valid request, because both
            ' are integers, but the service would read them the wrong way round.
            Me.InvokeAsync("zentavioCompileDatasetJob", New Object() {dsXML, JobName, ExecuteIt, CompileToLocation, UserName, OwnerName, ReportId, AlertUserId, cert}, Me.zentavioCompileDatasetJobOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for zentavioCompileDatasetJobAsync.
        ''' </summary>
        Private Sub OnbisCompileDatasetJobOperationCompleted(ByVal arg As Object)
            ' Without a subscriber the completed result is dropped silently.
            If (Not (Me.zentavioCompileDatasetJobCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Slot 0 of the forwarded results array holds the CompilationReturnObject.
                RaiseEvent zentavioCompileDatasetJobCompleted(Me, New zentavioCompileDatasetJobCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioStopJobInFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioStopJobInFile(ByVal JobControlFile As String, ByVal JobBaseDirectory As String, ByRef ErrString As String, ByVal cert As String) As Boolean
            ' JobControlFile and JobBaseDirectory are only sent as text; nothing on the client
            ' checks that they exist.
            Dim results() As Object = Me.Invoke("zentavioStopJobInFile", New Object() {JobControlFile, JobBaseDirectory, ErrString, cert})
            ' The service's ErrString replaces the caller's value whether the stop succeeded or
            ' not.
            ErrString = CType(results(1),String)
            ' The Boolean comes from slot 0; CType gives False if that slot is Nothing.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioStopJobInFileAsync(ByVal JobControlFile As String, ByVal JobBaseDirectory As String, ByVal ErrString As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.zentavioStopJobInFileAsync(JobControlFile, JobBaseDirectory, ErrString, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub zentavioStopJobInFileAsync(ByVal JobControlFile As String, ByVal JobBaseDirectory As String, ByVal ErrString As String, ByVal cert As String, ByVal userState As Object)
            ' One-time creation of the completion delegate for stop requests.
            If (Me.zentavioStopJobInFileOperationCompleted Is Nothing) Then
                Me.zentavioStopJobInFileOperationCompleted = AddressOf Me.OnbisStopJobInFileOperationCompleted
            End If
            ' Returns at once; the Boolean and ErrString arrive through the completed event.
            Me.InvokeAsync("zentavioStopJobInFile", New Object() {JobControlFile, JobBaseDirectory, ErrString, cert}, Me.zentavioStopJobInFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for zentavioStopJobInFileAsync.
        ''' </summary>
        Private Sub OnbisStopJobInFileOperationCompleted(ByVal arg As Object)
            ' Skips all work when zentavioStopJobInFileCompleted has no handlers.
            If (Not (Me.zentavioStopJobInFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, error, cancel flag and the caller's state are wrapped unchanged.
                RaiseEvent zentavioStopJobInFileCompleted(Me, New zentavioStopJobInFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioGetFileLastWriteDateAsFormattedString", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioGetFileLastWriteDateAsFormattedString(ByVal CacheDbFileOptional As String, ByVal cert As String) As String
            ' Unlike the AsDate variant below, this call has no ErrString, so the only result is
            ' the string in slot 0, and a failed call reaches the caller as an exception from
            ' Invoke.
            Dim results() As Object = Me.Invoke("zentavioGetFileLastWriteDateAsFormattedString", New Object() {CacheDbFileOptional, cert})
            ' The formatted text is returned exactly as the service wrote it.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioGetFileLastWriteDateAsFormattedStringAsync(ByVal CacheDbFileOptional As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.zentavioGetFileLastWriteDateAsFormattedStringAsync(CacheDbFileOptional, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub zentavioGetFileLastWriteDateAsFormattedStringAsync(ByVal CacheDbFileOptional As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created on the first async call only.
            If (Me.zentavioGetFileLastWriteDateAsFormattedStringOperationCompleted Is Nothing) Then
                Me.zentavioGetFileLastWriteDateAsFormattedStringOperationCompleted = AddressOf Me.OnbisGetFileLastWriteDateAsFormattedStringOperationCompleted
            End If
            ' Sends the two values and returns without waiting for the formatted date.
            Me.InvokeAsync("zentavioGetFileLastWriteDateAsFormattedString", New Object() {CacheDbFileOptional, cert}, Me.zentavioGetFileLastWriteDateAsFormattedStringOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for zentavioGetFileLastWriteDateAsFormattedStringAsync.
        ''' </summary>
        Private Sub OnbisGetFileLastWriteDateAsFormattedStringOperationCompleted(ByVal arg As Object)
            ' No listener means nothing is built or raised.
            If (Not (Me.zentavioGetFileLastWriteDateAsFormattedStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Slot 0 of the forwarded array is the formatted date string.
                RaiseEvent zentavioGetFileLastWriteDateAsFormattedStringCompleted(Me, New zentavioGetFileLastWriteDateAsFormattedStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioGetFileLastWriteDateAsDate", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioGetFileLastWriteDateAsDate(ByVal CacheDbFileOptional As String, ByRef ErrString As String, ByVal cert As String) As Date
            ' Three values go out, including the incoming ErrString, in the declared parameter
            ' order.
            Dim results() As Object = Me.Invoke("zentavioGetFileLastWriteDateAsDate", New Object() {CacheDbFileOptional, ErrString, cert})
            ' ErrString is overwritten from slot 1 before the Date is converted.
            ErrString = CType(results(1),String)
            ' Slot 0 holds the boxed Date parsed from the reply; CType unboxes it, and a Nothing
            ' slot would give the Date default value rather than an error.
            Return CType(results(0),Date)
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioGetFileLastWriteDateAsDateAsync(ByVal CacheDbFileOptional As String, ByVal ErrString As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.zentavioGetFileLastWriteDateAsDateAsync(CacheDbFileOptional, ErrString, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub zentavioGetFileLastWriteDateAsDateAsync(ByVal CacheDbFileOptional As String, ByVal ErrString As String, ByVal cert As String, ByVal userState As Object)
            ' Lazy creation of the completion delegate for the date query.
            If (Me.zentavioGetFileLastWriteDateAsDateOperationCompleted Is Nothing) Then
                Me.zentavioGetFileLastWriteDateAsDateOperationCompleted = AddressOf Me.OnbisGetFileLastWriteDateAsDateOperationCompleted
            End If
            ' The Date and ErrString reach the caller only through the completed event.
            Me.InvokeAsync("zentavioGetFileLastWriteDateAsDate", New Object() {CacheDbFileOptional, ErrString, cert}, Me.zentavioGetFileLastWriteDateAsDateOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for zentavioGetFileLastWriteDateAsDateAsync.
        ''' </summary>
        Private Sub OnbisGetFileLastWriteDateAsDateOperationCompleted(ByVal arg As Object)
            ' Built and raised only when zentavioGetFileLastWriteDateAsDateCompleted has handlers.
            If (Not (Me.zentavioGetFileLastWriteDateAsDateCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The results array keeps the Date in slot 0 and ErrString in slot 1.
                RaiseEvent zentavioGetFileLastWriteDateAsDateCompleted(Me, New zentavioGetFileLastWriteDateAsDateCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioDoesFileExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioDoesFileExist(ByVal FilePath As String, ByRef ErrString As String, ByVal cert As String) As Boolean
            ' Only FilePath and the incoming ErrString describe the request; the client does no
            ' file access of its own.
            Dim results() As Object = Me.Invoke("zentavioDoesFileExist", New Object() {FilePath, ErrString, cert})
            ' ErrString comes from slot 1 and replaces the caller's value.
            ErrString = CType(results(1),String)
            ' True or False comes from slot 0 of the reply.
            Return CType(results(0),Boolean)
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioDoesFileExistAsync(ByVal FilePath As String, ByVal ErrString As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.zentavioDoesFileExistAsync(FilePath, ErrString, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub zentavioDoesFileExistAsync(ByVal FilePath As String, ByVal ErrString As String, ByVal cert As String, ByVal userState As Object)
            ' The completion delegate is stored on first use and then reused.
            If (Me.zentavioDoesFileExistOperationCompleted Is Nothing) Then
                Me.zentavioDoesFileExistOperationCompleted = AddressOf Me.OnbisDoesFileExistOperationCompleted
            End If
            ' Returns immediately; the existence answer comes through the completed event.
            Me.InvokeAsync("zentavioDoesFileExist", New Object() {FilePath, ErrString, cert}, Me.zentavioDoesFileExistOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for zentavioDoesFileExistAsync.
        ''' </summary>
        Private Sub OnbisDoesFileExistOperationCompleted(ByVal arg As Object)
            ' Does nothing when no handler is attached.
            If (Not (Me.zentavioDoesFileExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The forwarded array has the Boolean in slot 0 and ErrString in slot 1.
                RaiseEvent zentavioDoesFileExistCompleted(Me, New zentavioDoesFileExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioDownloadCompressedFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioDownloadCompressedFile(ByVal FilePath As String, ByVal BasePath As String, ByRef ErrString As String, ByVal cert As String) As <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")> Byte()
            ' The byte-array reply travels as base64 text, as the return attribute declares, and
            ' the serializer decodes it into the Byte() before slot 0 is read.
            Dim results() As Object = Me.Invoke("zentavioDownloadCompressedFile", New Object() {FilePath, BasePath, ErrString, cert})
            ' ErrString is copied from slot 1 even when no bytes came back.
            ErrString = CType(results(1),String)
            ' CType returns Nothing when slot 0 is Nothing, so callers should handle a Nothing
            ' array as well as an empty one.
            Return CType(results(0),Byte())
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioDownloadCompressedFileAsync(ByVal FilePath As String, ByVal BasePath As String, ByVal ErrString As String, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.zentavioDownloadCompressedFileAsync(FilePath, BasePath, ErrString, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub zentavioDownloadCompressedFileAsync(ByVal FilePath As String, ByVal BasePath As String, ByVal ErrString As String, ByVal cert As String, ByVal userState As Object)
            ' One-time creation of the completion delegate for downloads.
            If (Me.zentavioDownloadCompressedFileOperationCompleted Is Nothing) Then
                Me.zentavioDownloadCompressedFileOperationCompleted = AddressOf Me.OnbisDownloadCompressedFileOperationCompleted
            End If
            ' The whole decoded byte array arrives later inside the completed event's results.
            Me.InvokeAsync("zentavioDownloadCompressedFile", New Object() {FilePath, BasePath, ErrString, cert}, Me.zentavioDownloadCompressedFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Completion callback for zentavioDownloadCompressedFileAsync.
        ''' </summary>
        Private Sub OnbisDownloadCompressedFileOperationCompleted(ByVal arg As Object)
            ' Skips building arguments when zentavioDownloadCompressedFileCompleted has no
            ' handlers.
            If (Not (Me.zentavioDownloadCompressedFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Slot 0 of the forwarded array holds the downloaded bytes and slot 1 holds
                ' ErrString.
                RaiseEvent zentavioDownloadCompressedFileCompleted(Me, New zentavioDownloadCompressedFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/zentavioGetJobLogEventsInFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function zentavioGetJobLogEventsInFile(ByVal JobLogFilePath As String, ByVal JobName As String, ByRef ErrString As String, ByVal cert As String) As LogEvent()
            ' Sends the log path and job name plus the incoming ErrString; the reply carries an
            ' array of LogEvent objects deserialized by the XML serializer.
            Dim results() As Object = Me.Invoke("zentavioGetJobLogEventsInFile", New Object() {JobLogFilePath, JobName, ErrString, cert})
            ' ErrString is refreshed from slot 1 before the events are returned.
            ErrString = CType(results(1),String)
            ' A Nothing slot 0 comes back as a Nothing array rather than an empty one, so callers
            ' should check for both.
            Return CType(results(0),LogEvent())
        End Function
        
        '''<remarks/>
        Public Overloads Sub zentavioGetJobLogEventsInFileAsync(ByVal JobLogFilePath As String, ByVal JobName As String, ByVal ErrString As String, ByVal cert As String)
            ' Forwards with Nothing as userState to the overload that also takes a state object.
            Me.zentavioGetJobLogEventsInFileAsync(JobLogFilePath, JobName, ErrString, cert, Nothing)
        End Sub
        
    End Class
    
End Namespace
