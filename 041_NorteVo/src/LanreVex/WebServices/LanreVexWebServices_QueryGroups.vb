' Client-side SOAP calls for publishing, running and logging query groups; each remote operation
' appears as a blocking method, two async overloads and a private completion callback. A blocking
' method packs its arguments into an object array in parameter order, passes it to the inherited
' Invoke, and casts element 0 of the returned array to its declared type. An async overload stores
' a callback delegate in a per-operation field on first use, then starts InvokeAsync with the same
' argument array. When that call finishes, the callback wraps the framework's
' InvokeCompletedEventArgs in an operation-specific args object and raises the matching Completed
' event. Each call sends the cert string as its last argument.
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
        ''' Passes Nothing as userState, so handlers of UnPublishQueryCompleted receive Nothing as
        ''' UserState and cannot use it to tell overlapping unpublish calls apart.
        ''' </summary>
        Public Overloads Sub UnPublishQueryAsync(ByVal QueryId As Integer, ByVal cert As String)
            Me.UnPublishQueryAsync(QueryId, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is not sent to the server; InvokeAsync keeps it with the pending call and
        ''' hands it back in the completed event args, and a non-Nothing value is also the token
        ''' CancelAsync uses to find the call.
        ''' </summary>
        Public Overloads Sub UnPublishQueryAsync(ByVal QueryId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created on the first async call only and reused afterwards, so every
            ' later UnPublishQueryAsync call on this instance shares the same callback.
            If (Me.UnPublishQueryOperationCompleted Is Nothing) Then
                Me.UnPublishQueryOperationCompleted = AddressOf Me.OnUnPublishQueryOperationCompleted
            End If
            ' InvokeAsync looks up the serialization mapping by the operation name string, so it
            ' must match a SOAP-attributed method of this class exactly, and the array elements
            ' must follow that method's parameter order.
            Me.InvokeAsync("UnPublishQuery", New Object() {QueryId, cert}, Me.UnPublishQueryOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' InvokeAsync runs this callback through the synchronization context captured when the
        ''' call started, so in a UI application the event is raised on the thread that called
        ''' UnPublishQueryAsync.
        ''' </summary>
        Private Sub OnUnPublishQueryOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the completion is dropped, including any exception in
            ' invokeArgs.Error, so an unpublish failure goes unnoticed unless a handler is
            ' attached before the call finishes.
            If (Not (Me.UnPublishQueryCompletedEvent) Is Nothing) Then
                ' The framework passes an InvokeCompletedEventArgs as the callback argument, so
                ' this cast holds for every completion routed through InvokeAsync.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' All four values are passed on unchanged; Results holds the response array
                ' (Nothing when Error is set or the call was cancelled), so reading a result
                ' belongs in the event args type, not here.
                RaiseEvent UnPublishQueryCompleted(Me, New UnPublishQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Wrapped, literal document style serializes each argument as a child element named after
        ''' its parameter, so renaming UserName or cert changes the XML the server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPublishedQueries", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPublishedQueries(ByVal UserName As String, ByVal cert As String) As System.Data.DataSet
            ' Invoke blocks until the response arrives; a SOAP fault or transport failure is
            ' thrown here rather than returned in results.
            Dim results() As Object = Me.Invoke("GetPublishedQueries", New Object() {UserName, cert})
            ' Element 0 of the results array is always the operation's return value; an empty or
            ' missing result element casts to Nothing here, so callers should check the DataSet
            ' before using its tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Forwards with a Nothing userState, so handlers must identify this result by sender or
        ''' timing rather than by UserState.
        ''' </summary>
        Public Overloads Sub GetPublishedQueriesAsync(ByVal UserName As String, ByVal cert As String)
            Me.GetPublishedQueriesAsync(UserName, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Follows the same lazy-callback pattern as the unpublish call, with its own cached
        ''' delegate, so completions of the two operations never share a handler.
        ''' </summary>
        Public Overloads Sub GetPublishedQueriesAsync(ByVal UserName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetPublishedQueriesOperationCompleted Is Nothing) Then
                Me.GetPublishedQueriesOperationCompleted = AddressOf Me.OnGetPublishedQueriesOperationCompleted
            End If
            Me.InvokeAsync("GetPublishedQueries", New Object() {UserName, cert}, Me.GetPublishedQueriesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPublishedQueriesOperationCompleted(ByVal arg As Object)
            ' Without a GetPublishedQueriesCompleted subscriber the DataSet or error is discarded.
            If (Not (Me.GetPublishedQueriesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPublishedQueriesCompleted(Me, New GetPublishedQueriesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same inputs as GetPublishedQueries but declares an array of PublishedQueries,
        ''' so the XmlSerializer builds typed objects from the response instead of a DataSet.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPublishedQueriesForFlex", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPublishedQueriesForFlex(ByVal UserName As String, ByVal cert As String) As PublishedQueries()
            Dim results() As Object = Me.Invoke("GetPublishedQueriesForFlex", New Object() {UserName, cert})
            ' The cast to PublishedQueries() succeeds only because the serializer created that
            ' array type from the declared return type; changing the return type without the cast,
            ' or the reverse, fails at run time.
            Return CType(results(0),PublishedQueries())
        End Function
        
        Public Overloads Sub GetPublishedQueriesForFlexAsync(ByVal UserName As String, ByVal cert As String)
            Me.GetPublishedQueriesForFlexAsync(UserName, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState overload; the returned array arrives later inside
        ''' GetPublishedQueriesForFlexCompletedEventArgs, not as a return value.
        ''' </summary>
        Public Overloads Sub GetPublishedQueriesForFlexAsync(ByVal UserName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetPublishedQueriesForFlexOperationCompleted Is Nothing) Then
                Me.GetPublishedQueriesForFlexOperationCompleted = AddressOf Me.OnGetPublishedQueriesForFlexOperationCompleted
            End If
            Me.InvokeAsync("GetPublishedQueriesForFlex", New Object() {UserName, cert}, Me.GetPublishedQueriesForFlexOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetPublishedQueriesForFlexOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPublishedQueriesForFlexCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPublishedQueriesForFlexCompleted(Me, New GetPublishedQueriesForFlexCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GroupId is sent as a String here, while operations such as UnPublishQuery send an
        ''' Integer QueryId, so callers pass the group identifier in its text form.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RunQueryGroup", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RunQueryGroup(ByVal GroupId As String, ByVal cert As String) As String
            ' The server's String reply is returned unchanged; the client does not interpret it,
            ' so any success or failure meaning lives in the text the caller inspects.
            Dim results() As Object = Me.Invoke("RunQueryGroup", New Object() {GroupId, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RunQueryGroupAsync(ByVal GroupId As String, ByVal cert As String)
            Me.RunQueryGroupAsync(GroupId, cert, Nothing)
        End Sub
        
        Public Overloads Sub RunQueryGroupAsync(ByVal GroupId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.RunQueryGroupOperationCompleted Is Nothing) Then
                Me.RunQueryGroupOperationCompleted = AddressOf Me.OnRunQueryGroupOperationCompleted
            End If
            ' The operation name and two-element array match RunQueryGroup exactly; adding a
            ' parameter means changing the attributed method, both async overloads and this array
            ' together.
            Me.InvokeAsync("RunQueryGroup", New Object() {GroupId, cert}, Me.RunQueryGroupOperationCompleted, userState)
        End Sub
        
        Private Sub OnRunQueryGroupOperationCompleted(ByVal arg As Object)
            If (Not (Me.RunQueryGroupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RunQueryGroupCompleted(Me, New RunQueryGroupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Unlike UnPublishQuery and GetQueryGroupLogEntriesForQuery, which take QueryId as
        ''' Integer, this operation takes it as a String, so a query 42 is passed as "42".
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RunQueryGroupQueryOnly", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RunQueryGroupQueryOnly(ByVal GroupId As String, ByVal QueryId As String, ByVal cert As String) As String
            ' The argument order GroupId, QueryId, cert must follow the parameter list, because
            ' the serializer matches array positions to parameters, not names.
            Dim results() As Object = Me.Invoke("RunQueryGroupQueryOnly", New Object() {GroupId, QueryId, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RunQueryGroupQueryOnlyAsync(ByVal GroupId As String, ByVal QueryId As String, ByVal cert As String)
            Me.RunQueryGroupQueryOnlyAsync(GroupId, QueryId, cert, Nothing)
        End Sub
        
        Public Overloads Sub RunQueryGroupQueryOnlyAsync(ByVal GroupId As String, ByVal QueryId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.RunQueryGroupQueryOnlyOperationCompleted Is Nothing) Then
                Me.RunQueryGroupQueryOnlyOperationCompleted = AddressOf Me.OnRunQueryGroupQueryOnlyOperationCompleted
            End If
            ' Both identifiers plus cert go in one array; swapping GroupId and QueryId here would
            ' send each value under the other's element name without any error.
            Me.InvokeAsync("RunQueryGroupQueryOnly", New Object() {GroupId, QueryId, cert}, Me.RunQueryGroupQueryOnlyOperationCompleted, userState)
        End Sub
        
        Private Sub OnRunQueryGroupQueryOnlyOperationCompleted(ByVal arg As Object)
            If (Not (Me.RunQueryGroupQueryOnlyCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RunQueryGroupQueryOnlyCompleted(Me, New RunQueryGroupQueryOnlyCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Log is ByRef: its current value is sent with the request and replaced by the value the
        ''' server returns, so the same variable carries text in both directions.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RunBlueSkyQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RunBlueSkyQuery(ByVal QueryFile As String, ByVal WorldPath As String, ByVal BlueSkyHome As String, ByVal PerformanceBooksHome As String, ByRef Log As String, ByVal cert As String) As Integer
            ' Log is included in the outgoing array, so whatever the caller stored in it before
            ' the call is transmitted too.
            Dim results() As Object = Me.Invoke("RunBlueSkyQuery", New Object() {QueryFile, WorldPath, BlueSkyHome, PerformanceBooksHome, Log, cert})
            ' After element 0, the return value, the results array holds ByRef values in parameter
            ' order; with Log the only ByRef parameter it lands at index 1, e.g. a reply of 0 and
            ' "done" sets Log to "done" and returns 0.
            Log = CType(results(1),String)
            Return CType(results(0),Integer)
        End Function
        
        ''' <summary>
        ''' In the async form Log is ByVal, so the caller's variable is never updated; the returned
        ''' log travels only in the Results array of the completed event args.
        ''' </summary>
        Public Overloads Sub RunBlueSkyQueryAsync(ByVal QueryFile As String, ByVal WorldPath As String, ByVal BlueSkyHome As String, ByVal PerformanceBooksHome As String, ByVal Log As String, ByVal cert As String)
            Me.RunBlueSkyQueryAsync(QueryFile, WorldPath, BlueSkyHome, PerformanceBooksHome, Log, cert, Nothing)
        End Sub
        
        Public Overloads Sub RunBlueSkyQueryAsync(ByVal QueryFile As String, ByVal WorldPath As String, ByVal BlueSkyHome As String, ByVal PerformanceBooksHome As String, ByVal Log As String, ByVal cert As String, ByVal userState As Object)
            If (Me.RunBlueSkyQueryOperationCompleted Is Nothing) Then
                Me.RunBlueSkyQueryOperationCompleted = AddressOf Me.OnRunBlueSkyQueryOperationCompleted
            End If
            ' Sends the same six values in the same order as the blocking call, so the server sees
            ' identical requests from both paths.
            Me.InvokeAsync("RunBlueSkyQuery", New Object() {QueryFile, WorldPath, BlueSkyHome, PerformanceBooksHome, Log, cert}, Me.RunBlueSkyQueryOperationCompleted, userState)
        End Sub
        
        Private Sub OnRunBlueSkyQueryOperationCompleted(ByVal arg As Object)
            If (Not (Me.RunBlueSkyQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args receive the full Results array, holding both the Integer return
                ' value and the returned log text.
                RaiseEvent RunBlueSkyQueryCompleted(Me, New RunBlueSkyQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends thirteen values for one log row; the first four, GroupId, QueryId, GroupStartKey
        ''' and RunOrdinal, are the same values ResetQueryGroupLogStatus takes.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddQueryGroupLogEntry", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddQueryGroupLogEntry(ByVal GroupId As String, ByVal QueryId As Integer, ByVal GroupStartKey As String, ByVal RunOrdinal As Integer, ByVal RunDate As String, ByVal RunDateNum As Integer, ByVal PID As String, ByVal StartTime As String, ByVal EndTime As String, ByVal Status As String, ByVal NumRows As Integer, ByVal LogEntry As String, ByVal cert As String) As String
            ' The array must list all thirteen values in parameter order; RunDate and RunDateNum
            ' are separate parameters, so both must be supplied by the caller, and the client does
            ' not check they agree.
            Dim results() As Object = Me.Invoke("AddQueryGroupLogEntry", New Object() {GroupId, QueryId, GroupStartKey, RunOrdinal, RunDate, RunDateNum, PID, StartTime, EndTime, Status, NumRows, LogEntry, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub AddQueryGroupLogEntryAsync(ByVal GroupId As String, ByVal QueryId As Integer, ByVal GroupStartKey As String, ByVal RunOrdinal As Integer, ByVal RunDate As String, ByVal RunDateNum As Integer, ByVal PID As String, ByVal StartTime As String, ByVal EndTime As String, ByVal Status As String, ByVal NumRows As Integer, ByVal LogEntry As String, ByVal cert As String)
            Me.AddQueryGroupLogEntryAsync(GroupId, QueryId, GroupStartKey, RunOrdinal, RunDate, RunDateNum, PID, StartTime, EndTime, Status, NumRows, LogEntry, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The longest overload; the fourteen-argument form above only adds a Nothing userState
        ''' before reaching this one.
        ''' </summary>
        Public Overloads Sub AddQueryGroupLogEntryAsync(ByVal GroupId As String, ByVal QueryId As Integer, ByVal GroupStartKey As String, ByVal RunOrdinal As Integer, ByVal RunDate As String, ByVal RunDateNum As Integer, ByVal PID As String, ByVal StartTime As String, ByVal EndTime As String, ByVal Status As String, ByVal NumRows As Integer, ByVal LogEntry As String, ByVal cert As String, ByVal userState As Object)
            If (Me.AddQueryGroupLogEntryOperationCompleted Is Nothing) Then
                Me.AddQueryGroupLogEntryOperationCompleted = AddressOf Me.OnAddQueryGroupLogEntryOperationCompleted
            End If
            Me.InvokeAsync("AddQueryGroupLogEntry", New Object() {GroupId, QueryId, GroupStartKey, RunOrdinal, RunDate, RunDateNum, PID, StartTime, EndTime, Status, NumRows, LogEntry, cert}, Me.AddQueryGroupLogEntryOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddQueryGroupLogEntryOperationCompleted(ByVal arg As Object)
            ' No subscriber means the String the server returns for the log write is lost along
            ' with any error.
            If (Not (Me.AddQueryGroupLogEntryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddQueryGroupLogEntryCompleted(Me, New AddQueryGroupLogEntryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the four identifying values that AddQueryGroupLogEntry sends first, so a caller
        ''' resetting an entry must reuse exactly the GroupId, QueryId, GroupStartKey and RunOrdinal
        ''' it logged with.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ResetQueryGroupLogStatus", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ResetQueryGroupLogStatus(ByVal GroupId As String, ByVal QueryId As Integer, ByVal GroupStartKey As String, ByVal RunOrdinal As Integer, ByVal cert As String) As String
            ' QueryId and RunOrdinal are boxed Integers in the array; their positions must match
            ' the parameter list for the serializer.
            Dim results() As Object = Me.Invoke("ResetQueryGroupLogStatus", New Object() {GroupId, QueryId, GroupStartKey, RunOrdinal, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ResetQueryGroupLogStatusAsync(ByVal GroupId As String, ByVal QueryId As Integer, ByVal GroupStartKey As String, ByVal RunOrdinal As Integer, ByVal cert As String)
            Me.ResetQueryGroupLogStatusAsync(GroupId, QueryId, GroupStartKey, RunOrdinal, cert, Nothing)
        End Sub
        
        Public Overloads Sub ResetQueryGroupLogStatusAsync(ByVal GroupId As String, ByVal QueryId As Integer, ByVal GroupStartKey As String, ByVal RunOrdinal As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.ResetQueryGroupLogStatusOperationCompleted Is Nothing) Then
                Me.ResetQueryGroupLogStatusOperationCompleted = AddressOf Me.OnResetQueryGroupLogStatusOperationCompleted
            End If
            Me.InvokeAsync("ResetQueryGroupLogStatus", New Object() {GroupId, QueryId, GroupStartKey, RunOrdinal, cert}, Me.ResetQueryGroupLogStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnResetQueryGroupLogStatusOperationCompleted(ByVal arg As Object)
            If (Not (Me.ResetQueryGroupLogStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ResetQueryGroupLogStatusCompleted(Me, New ResetQueryGroupLogStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Fetches log entries by String GroupId; the companion GetQueryGroupLogEntriesForQuery
        ''' filters by Integer QueryId instead.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQueryGroupLogEntriesForGroup", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQueryGroupLogEntriesForGroup(ByVal GroupId As String, ByVal cert As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetQueryGroupLogEntriesForGroup", New Object() {GroupId, cert})
            ' The DataSet is whatever the server serialized; its table and column layout is not
            ' fixed by this client.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetQueryGroupLogEntriesForGroupAsync(ByVal GroupId As String, ByVal cert As String)
            Me.GetQueryGroupLogEntriesForGroupAsync(GroupId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetQueryGroupLogEntriesForGroupAsync(ByVal GroupId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetQueryGroupLogEntriesForGroupOperationCompleted Is Nothing) Then
                Me.GetQueryGroupLogEntriesForGroupOperationCompleted = AddressOf Me.OnGetQueryGroupLogEntriesForGroupOperationCompleted
            End If
            Me.InvokeAsync("GetQueryGroupLogEntriesForGroup", New Object() {GroupId, cert}, Me.GetQueryGroupLogEntriesForGroupOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetQueryGroupLogEntriesForGroupOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetQueryGroupLogEntriesForGroupCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetQueryGroupLogEntriesForGroupCompleted(Me, New GetQueryGroupLogEntriesForGroupCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' QueryId is an Integer here, matching UnPublishQuery, and differs from the String QueryId
        ''' of RunQueryGroupQueryOnly.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQueryGroupLogEntriesForQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQueryGroupLogEntriesForQuery(ByVal QueryId As Integer, ByVal cert As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetQueryGroupLogEntriesForQuery", New Object() {QueryId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetQueryGroupLogEntriesForQueryAsync(ByVal QueryId As Integer, ByVal cert As String)
            Me.GetQueryGroupLogEntriesForQueryAsync(QueryId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetQueryGroupLogEntriesForQueryAsync(ByVal QueryId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetQueryGroupLogEntriesForQueryOperationCompleted Is Nothing) Then
                Me.GetQueryGroupLogEntriesForQueryOperationCompleted = AddressOf Me.OnGetQueryGroupLogEntriesForQueryOperationCompleted
            End If
            ' Two-element array, QueryId then cert, matching the blocking method's parameter
            ' order.
            Me.InvokeAsync("GetQueryGroupLogEntriesForQuery", New Object() {QueryId, cert}, Me.GetQueryGroupLogEntriesForQueryOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetQueryGroupLogEntriesForQueryOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetQueryGroupLogEntriesForQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetQueryGroupLogEntriesForQueryCompleted(Me, New GetQueryGroupLogEntriesForQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' KeepLastXDays is sent as given; the client does no range check, so zero or negative
        ''' values reach the server unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PurgeQueryGroupLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PurgeQueryGroupLog(ByVal KeepLastXDays As Integer, ByVal cert As String) As Boolean
            Dim results() As Object = Me.Invoke("PurgeQueryGroupLog", New Object() {KeepLastXDays, cert})
            ' The Boolean reply is returned as is; a missing result element would convert to False
            ' through CType, indistinguishable from a server-reported False.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub PurgeQueryGroupLogAsync(ByVal KeepLastXDays As Integer, ByVal cert As String)
            Me.PurgeQueryGroupLogAsync(KeepLastXDays, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Callback field and event are specific to the purge operation, so its completion never
        ''' reaches handlers of the other log operations.
        ''' </summary>
        Public Overloads Sub PurgeQueryGroupLogAsync(ByVal KeepLastXDays As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.PurgeQueryGroupLogOperationCompleted Is Nothing) Then
                Me.PurgeQueryGroupLogOperationCompleted = AddressOf Me.OnPurgeQueryGroupLogOperationCompleted
            End If
            Me.InvokeAsync("PurgeQueryGroupLog", New Object() {KeepLastXDays, cert}, Me.PurgeQueryGroupLogOperationCompleted, userState)
        End Sub
        
        Private Sub OnPurgeQueryGroupLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.PurgeQueryGroupLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PurgeQueryGroupLogCompleted(Me, New PurgeQueryGroupLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The only operation here whose request carries nothing but cert, so it takes no group or
        ''' query filter.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQueryGroupInfo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQueryGroupInfo(ByVal cert As String) As System.Data.DataSet
            ' Single-element argument array; the SOAP body still wraps it in an element named
            ' after the operation.
            Dim results() As Object = Me.Invoke("GetQueryGroupInfo", New Object() {cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetQueryGroupInfoAsync(ByVal cert As String)
            Me.GetQueryGroupInfoAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The userState overload; with only cert to send, userState is the sole way a handler can
        ''' match a result to its request.
        ''' </summary>
        Public Overloads Sub GetQueryGroupInfoAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetQueryGroupInfoOperationCompleted Is Nothing) Then
                Me.GetQueryGroupInfoOperationCompleted = AddressOf Me.OnGetQueryGroupInfoOperationCompleted
            End If
            Me.InvokeAsync("GetQueryGroupInfo", New Object() {cert}, Me.GetQueryGroupInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetQueryGroupInfoOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetQueryGroupInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetQueryGroupInfoCompleted(Me, New GetQueryGroupInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes the same String GroupId as GetQueryGroupLogEntriesForGroup but is a separate
        ''' operation, so the two return whatever their own server methods produce.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQueryGroupLogInfo", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQueryGroupLogInfo(ByVal GroupId As String, ByVal cert As String) As System.Data.DataSet
            Dim results() As Object = Me.Invoke("GetQueryGroupLogInfo", New Object() {GroupId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetQueryGroupLogInfoAsync(ByVal GroupId As String, ByVal cert As String)
            Me.GetQueryGroupLogInfoAsync(GroupId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetQueryGroupLogInfoAsync(ByVal GroupId As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetQueryGroupLogInfoOperationCompleted Is Nothing) Then
                Me.GetQueryGroupLogInfoOperationCompleted = AddressOf Me.OnGetQueryGroupLogInfoOperationCompleted
            End If
            ' Same name-string lookup as the other async calls; the string must stay identical to
            ' the attributed method's operation name.
            Me.InvokeAsync("GetQueryGroupLogInfo", New Object() {GroupId, cert}, Me.GetQueryGroupLogInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetQueryGroupLogInfoOperationCompleted(ByVal arg As Object)
            ' Like every callback here, it raises the event only when a handler is attached,
            ' otherwise the DataSet and any error are discarded.
            If (Not (Me.GetQueryGroupLogInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetQueryGroupLogInfoCompleted(Me, New GetQueryGroupLogInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
