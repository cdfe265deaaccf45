' Client-side SOAP proxy calls to a remote service that runs SQL statements, returns query and
' table schemas, supplies connection objects, and moves, publishes and unpublishes stored queries,
' with a cert string sent on every call. Each operation has a blocking Function that passes its
' arguments to Invoke in a fixed order and casts element 0 of the reply, and most also have two
' Async overloads. The shorter Async overload supplies Nothing as userState, and the longer one
' caches a completion delegate on first use and hands the call to InvokeAsync. On completion the
' private On...Completed handler wraps results, error, cancel flag and userState in an
' operation-specific event-args object and raises the matching event only when a handler is
' attached. Databases are addressed by a ConnectionObject, by a connection string plus DBType, or
' by a WorldId.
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
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQueriesBasedOnSource", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQueriesBasedOnSource(ByVal SourceId As Integer, ByVal SourceType As String, ByVal cert As String) As String
            ' Invoke finds the SOAP attribute on the calling method by the name given, so this
            ' string must match the method name exactly. The array order must match the order the
            ' service expects: SourceId, SourceType, cert. The call blocks until the reply
            ' arrives, and a SOAP fault surfaces as an exception instead of a return value.
            Dim results() As Object = Me.Invoke("GetQueriesBasedOnSource", New Object() {SourceId, SourceType, cert})
            ' Element 0 of the reply array is always the return value. If the service sends no
            ' value, CType of Nothing to String yields Nothing, so callers cannot rely on getting
            ' an empty string back.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetQueriesBasedOnSourceAsync(ByVal SourceId As Integer, ByVal SourceType As String, ByVal cert As String)
            ' Passing Nothing as userState means the completion event cannot tell this call apart
            ' from other pending calls of the same operation started this way.
            Me.GetQueriesBasedOnSourceAsync(SourceId, SourceType, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetQueriesBasedOnSourceAsync(ByVal SourceId As Integer, ByVal SourceType As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is built once on the first async call and kept in the field, so every
            ' later call of this operation reuses the same callback instead of allocating a new
            ' one.
            If (Me.GetQueriesBasedOnSourceOperationCompleted Is Nothing) Then
                Me.GetQueriesBasedOnSourceOperationCompleted = AddressOf Me.OnGetQueriesBasedOnSourceOperationCompleted
            End If
            ' Returns at once without waiting. InvokeAsync captures the caller's synchronization
            ' context, so OnGetQueriesBasedOnSourceOperationCompleted runs back on that context
            ' (for example the UI thread of a forms application) rather than on a worker thread.
            Me.InvokeAsync("GetQueriesBasedOnSource", New Object() {SourceId, SourceType, cert}, Me.GetQueriesBasedOnSourceOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Takes Object because it must fit the SendOrPostCallback shape that InvokeAsync expects
        ''' for its completion callback.
        ''' </summary>
        Private Sub OnGetQueriesBasedOnSourceOperationCompleted(ByVal arg As Object)
            ' The hidden backing field of the event is Nothing while no handler is attached. In
            ' that case the whole outcome, including any Error the call produced, is dropped
            ' without notice, so attach the handler before starting the call.
            If (Not (Me.GetQueriesBasedOnSourceCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands this callback an InvokeCompletedEventArgs. Wiring the delegate
                ' to anything that passes another type would throw InvalidCastException here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw Results array is passed through unchanged, and the event-args type
                ' decides how to read it. Error, Cancelled and UserState are copied across so
                ' handlers can check for failure before touching the result.
                RaiseEvent GetQueriesBasedOnSourceCompleted(Me, New GetQueriesBasedOnSourceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/MoveQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function MoveQuery(ByVal QueryId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String) As String
            ' The argument order is QueryId, SourcePath, DestinationPath, cert. Swapping the two
            ' path strings still compiles, because both are String, but it reverses the move on
            ' the server.
            Dim results() As Object = Me.Invoke("MoveQuery", New Object() {QueryId, SourcePath, DestinationPath, cert})
            ' The server's String reply is returned as is, and Nothing is returned when the reply
            ' carries no value.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub MoveQueryAsync(ByVal QueryId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String)
            ' Forwards to the five-argument overload with no userState.
            Me.MoveQueryAsync(QueryId, SourcePath, DestinationPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub MoveQueryAsync(ByVal QueryId As Integer, ByVal SourcePath As String, ByVal DestinationPath As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is created lazily and shared by all MoveQuery async calls on this proxy
            ' instance.
            If (Me.MoveQueryOperationCompleted Is Nothing) Then
                Me.MoveQueryOperationCompleted = AddressOf Me.OnMoveQueryOperationCompleted
            End If
            ' The argument array must stay in the same order as the synchronous MoveQuery, since
            ' both target the same SOAP operation.
            Me.InvokeAsync("MoveQuery", New Object() {QueryId, SourcePath, DestinationPath, cert}, Me.MoveQueryOperationCompleted, userState)
        End Sub
        
        Private Sub OnMoveQueryOperationCompleted(ByVal arg As Object)
            ' Without a subscriber to MoveQueryCompleted, completion and any server error are
            ' silently ignored.
            If (Not (Me.MoveQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent MoveQueryCompleted(Me, New MoveQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RunNonQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RunNonQuery(ByVal co As ConnectionObject, ByVal sql As String, ByVal RunInTransaction As Boolean, ByVal TimeoutValue As Integer, ByRef RowsAffected As Integer, ByVal cert As String) As String
            ' RowsAffected is placed in the array as a boxed copy, so Invoke never writes to the
            ' caller's variable. Its incoming value is also sent to the server, because a ByRef
            ' parameter becomes an in/out SOAP element.
            Dim results() As Object = Me.Invoke("RunNonQuery", New Object() {co, sql, RunInTransaction, TimeoutValue, RowsAffected, cert})
            ' Out and ByRef values follow the return value in the reply array, so the single ByRef
            ' parameter is at index 1. For example, a reply of {"OK", 5} sets RowsAffected to 5
            ' and returns "OK". This assignment has to run before the Return, or the count would
            ' never reach the caller.
            RowsAffected = CType(results(1),Integer)
            ' The String result is read only after RowsAffected has been copied back.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RunNonQueryAsync(ByVal co As ConnectionObject, ByVal sql As String, ByVal RunInTransaction As Boolean, ByVal TimeoutValue As Integer, ByVal RowsAffected As Integer, ByVal cert As String)
            ' In the async form RowsAffected is ByVal, so the caller's variable is never updated.
            ' The row count comes back only inside the Results array handed to
            ' RunNonQueryCompleted.
            Me.RunNonQueryAsync(co, sql, RunInTransaction, TimeoutValue, RowsAffected, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RunNonQueryAsync(ByVal co As ConnectionObject, ByVal sql As String, ByVal RunInTransaction As Boolean, ByVal TimeoutValue As Integer, ByVal RowsAffected As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.RunNonQueryOperationCompleted Is Nothing) Then
                Me.RunNonQueryOperationCompleted = AddressOf Me.OnRunNonQueryOperationCompleted
            End If
            ' The same six values go to the server in the same order as in the synchronous call,
            ' including the initial RowsAffected.
            Me.InvokeAsync("RunNonQuery", New Object() {co, sql, RunInTransaction, TimeoutValue, RowsAffected, cert}, Me.RunNonQueryOperationCompleted, userState)
        End Sub
        
        Private Sub OnRunNonQueryOperationCompleted(ByVal arg As Object)
            If (Not (Me.RunNonQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Both the status string and the row count reach handlers only through
                ' invokeArgs.Results.
                RaiseEvent RunNonQueryCompleted(Me, New RunNonQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RunNonQueryViaConnectString", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RunNonQueryViaConnectString(ByVal connString As String, ByVal DBType As String, ByVal sql As String, ByVal RunInTransaction As Boolean, ByVal TimeoutValue As Integer, ByRef RowsAffected As Integer, ByVal cert As String) As String
            ' This call mirrors RunNonQuery, but the target is given as a connection string plus
            ' DBType instead of a ConnectionObject. That makes seven positional arguments, with
            ' RowsAffected sixth.
            Dim results() As Object = Me.Invoke("RunNonQueryViaConnectString", New Object() {connString, DBType, sql, RunInTransaction, TimeoutValue, RowsAffected, cert})
            ' RowsAffected is again index 1 of the reply, even though it is the sixth argument
            ' sent. Indexes in the reply count only the return value and out/ByRef values, not
            ' ordinary inputs.
            RowsAffected = CType(results(1),Integer)
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RunNonQueryViaConnectStringAsync(ByVal connString As String, ByVal DBType As String, ByVal sql As String, ByVal RunInTransaction As Boolean, ByVal TimeoutValue As Integer, ByVal RowsAffected As Integer, ByVal cert As String)
            ' Forwards with no userState. The RowsAffected passed here is only an input value.
            Me.RunNonQueryViaConnectStringAsync(connString, DBType, sql, RunInTransaction, TimeoutValue, RowsAffected, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RunNonQueryViaConnectStringAsync(ByVal connString As String, ByVal DBType As String, ByVal sql As String, ByVal RunInTransaction As Boolean, ByVal TimeoutValue As Integer, ByVal RowsAffected As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.RunNonQueryViaConnectStringOperationCompleted Is Nothing) Then
                Me.RunNonQueryViaConnectStringOperationCompleted = AddressOf Me.OnRunNonQueryViaConnectStringOperationCompleted
            End If
            ' The completion handler receives both the status string and the affected-row count
            ' through Results.
            Me.InvokeAsync("RunNonQueryViaConnectString", New Object() {connString, DBType, sql, RunInTransaction, TimeoutValue, RowsAffected, cert}, Me.RunNonQueryViaConnectStringOperationCompleted, userState)
        End Sub
        
        Private Sub OnRunNonQueryViaConnectStringOperationCompleted(ByVal arg As Object)
            If (Not (Me.RunNonQueryViaConnectStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RunNonQueryViaConnectStringCompleted(Me, New RunNonQueryViaConnectStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RunQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RunQuery(ByVal co As ConnectionObject, ByVal sql As String, ByVal TimeoutValue As Integer, ByVal cert As String) As System.Data.DataSet
            ' The rows are returned as a DataSet, which the SOAP layer deserializes from the XML
            ' reply. Large results therefore cost both transfer and parse time before this call
            ' returns.
            Dim results() As Object = Me.Invoke("RunQuery", New Object() {co, sql, TimeoutValue, cert})
            ' If the reply holds no DataSet, the cast yields Nothing, so callers must test for it
            ' before reading Tables.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RunQueryAsync(ByVal co As ConnectionObject, ByVal sql As String, ByVal TimeoutValue As Integer, ByVal cert As String)
            ' Forwards with no userState, so overlapping RunQuery calls look alike in
            ' RunQueryCompleted.
            Me.RunQueryAsync(co, sql, TimeoutValue, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RunQueryAsync(ByVal co As ConnectionObject, ByVal sql As String, ByVal TimeoutValue As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.RunQueryOperationCompleted Is Nothing) Then
                Me.RunQueryOperationCompleted = AddressOf Me.OnRunQueryOperationCompleted
            End If
            ' The argument order is co, sql, TimeoutValue, cert, the same as the synchronous
            ' RunQuery.
            Me.InvokeAsync("RunQuery", New Object() {co, sql, TimeoutValue, cert}, Me.RunQueryOperationCompleted, userState)
        End Sub
        
        Private Sub OnRunQueryOperationCompleted(ByVal arg As Object)
            ' The DataSet is delivered only to subscribers of RunQueryCompleted. Without one, the
            ' fetched data is discarded.
            If (Not (Me.RunQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RunQueryCompleted(Me, New RunQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RunQueryViaConnectString", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RunQueryViaConnectString(ByVal connString As String, ByVal DBType As String, ByVal sql As String, ByVal TimeoutValue As Integer, ByVal cert As String) As System.Data.DataSet
            ' The connection-string form of RunQuery puts DBType before sql, and TimeoutValue
            ' follows sql.
            Dim results() As Object = Me.Invoke("RunQueryViaConnectString", New Object() {connString, DBType, sql, TimeoutValue, cert})
            ' A missing DataSet in the reply becomes Nothing here.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RunQueryViaConnectStringAsync(ByVal connString As String, ByVal DBType As String, ByVal sql As String, ByVal TimeoutValue As Integer, ByVal cert As String)
            ' Forwards with no userState.
            Me.RunQueryViaConnectStringAsync(connString, DBType, sql, TimeoutValue, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RunQueryViaConnectStringAsync(ByVal connString As String, ByVal DBType As String, ByVal sql As String, ByVal TimeoutValue As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.RunQueryViaConnectStringOperationCompleted Is Nothing) Then
                Me.RunQueryViaConnectStringOperationCompleted = AddressOf Me.OnRunQueryViaConnectStringOperationCompleted
            End If
            ' The callback is cached in RunQueryViaConnectStringOperationCompleted after the first
            ' call.
            Me.InvokeAsync("RunQueryViaConnectString", New Object() {connString, DBType, sql, TimeoutValue, cert}, Me.RunQueryViaConnectStringOperationCompleted, userState)
        End Sub
        
        Private Sub OnRunQueryViaConnectStringOperationCompleted(ByVal arg As Object)
            If (Not (Me.RunQueryViaConnectStringCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers read the DataSet from the event args, which are built from the same
                ' Results array the synchronous call indexes at 0.
                RaiseEvent RunQueryViaConnectStringCompleted(Me, New RunQueryViaConnectStringCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RunQueryViaWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RunQueryViaWorld(ByVal WorldId As Integer, ByVal sql As String, ByVal TimeoutValue As Integer, ByVal cert As String) As System.Data.DataSet
            ' The target database is named only by WorldId, and no connection details are sent
            ' from this side.
            Dim results() As Object = Me.Invoke("RunQueryViaWorld", New Object() {WorldId, sql, TimeoutValue, cert})
            ' The cast yields Nothing when no DataSet comes back.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RunQueryViaWorldAsync(ByVal WorldId As Integer, ByVal sql As String, ByVal TimeoutValue As Integer, ByVal cert As String)
            ' Forwards with no userState.
            Me.RunQueryViaWorldAsync(WorldId, sql, TimeoutValue, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RunQueryViaWorldAsync(ByVal WorldId As Integer, ByVal sql As String, ByVal TimeoutValue As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.RunQueryViaWorldOperationCompleted Is Nothing) Then
                Me.RunQueryViaWorldOperationCompleted = AddressOf Me.OnRunQueryViaWorldOperationCompleted
            End If
            ' Four values go in the order WorldId, sql, TimeoutValue, cert.
            Me.InvokeAsync("RunQueryViaWorld", New Object() {WorldId, sql, TimeoutValue, cert}, Me.RunQueryViaWorldOperationCompleted, userState)
        End Sub
        
        Private Sub OnRunQueryViaWorldOperationCompleted(ByVal arg As Object)
            If (Not (Me.RunQueryViaWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' If RunQueryViaWorldCompleted has no subscriber, the result and any error are
                ' lost.
                RaiseEvent RunQueryViaWorldCompleted(Me, New RunQueryViaWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQuerySchema", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQuerySchema(ByVal co As ConnectionObject, ByVal sql As String, ByVal DBNameForDBTypeMapping As String, ByVal cert As String) As FileStructure()
            ' Unlike RunQuery, no timeout is passed. The third argument is DBNameForDBTypeMapping,
            ' sent as a plain string.
            Dim results() As Object = Me.Invoke("GetQuerySchema", New Object() {co, sql, DBNameForDBTypeMapping, cert})
            ' The schema arrives as an array of FileStructure. If results(0) is Nothing, the cast
            ' gives Nothing rather than an empty array, so check before reading Length.
            Return CType(results(0),FileStructure())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetQuerySchemaAsync(ByVal co As ConnectionObject, ByVal sql As String, ByVal DBNameForDBTypeMapping As String, ByVal cert As String)
            ' Forwards with no userState.
            Me.GetQuerySchemaAsync(co, sql, DBNameForDBTypeMapping, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetQuerySchemaAsync(ByVal co As ConnectionObject, ByVal sql As String, ByVal DBNameForDBTypeMapping As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetQuerySchemaOperationCompleted Is Nothing) Then
                Me.GetQuerySchemaOperationCompleted = AddressOf Me.OnGetQuerySchemaOperationCompleted
            End If
            ' The argument array keeps the same order as GetQuerySchema, since both target one
            ' SOAP operation.
            Me.InvokeAsync("GetQuerySchema", New Object() {co, sql, DBNameForDBTypeMapping, cert}, Me.GetQuerySchemaOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetQuerySchemaOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetQuerySchemaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers get the FileStructure array through the event args built from Results.
                RaiseEvent GetQuerySchemaCompleted(Me, New GetQuerySchemaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetQuerySchemaViaWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetQuerySchemaViaWorld(ByVal WorldId As Integer, ByVal sql As String, ByVal cert As String) As FileStructure()
            ' Only WorldId, sql and cert are sent. Neither a timeout nor a type-mapping name
            ' appears in this form.
            Dim results() As Object = Me.Invoke("GetQuerySchemaViaWorld", New Object() {WorldId, sql, cert})
            ' A missing schema in the reply is returned as Nothing.
            Return CType(results(0),FileStructure())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetQuerySchemaViaWorldAsync(ByVal WorldId As Integer, ByVal sql As String, ByVal cert As String)
            ' Forwards with no userState.
            Me.GetQuerySchemaViaWorldAsync(WorldId, sql, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetQuerySchemaViaWorldAsync(ByVal WorldId As Integer, ByVal sql As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetQuerySchemaViaWorldOperationCompleted Is Nothing) Then
                Me.GetQuerySchemaViaWorldOperationCompleted = AddressOf Me.OnGetQuerySchemaViaWorldOperationCompleted
            End If
            ' The callback delegate is reused across calls, as in the other operations.
            Me.InvokeAsync("GetQuerySchemaViaWorld", New Object() {WorldId, sql, cert}, Me.GetQuerySchemaViaWorldOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetQuerySchemaViaWorldOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetQuerySchemaViaWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetQuerySchemaViaWorldCompleted(Me, New GetQuerySchemaViaWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTableSchema", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTableSchema(ByVal co As ConnectionObject, ByVal TableName As String, ByVal cert As String) As FileStructure()
            ' The schema is requested by table name rather than by a SQL statement. TableName is
            ' passed through unchanged, with no quoting or checking on this side.
            Dim results() As Object = Me.Invoke("GetTableSchema", New Object() {co, TableName, cert})
            ' The same FileStructure() cast as GetQuerySchema, so a missing reply gives Nothing.
            Return CType(results(0),FileStructure())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTableSchemaAsync(ByVal co As ConnectionObject, ByVal TableName As String, ByVal cert As String)
            ' Forwards with no userState.
            Me.GetTableSchemaAsync(co, TableName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTableSchemaAsync(ByVal co As ConnectionObject, ByVal TableName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetTableSchemaOperationCompleted Is Nothing) Then
                Me.GetTableSchemaOperationCompleted = AddressOf Me.OnGetTableSchemaOperationCompleted
            End If
            ' The argument order is co, TableName, cert.
            Me.InvokeAsync("GetTableSchema", New Object() {co, TableName, cert}, Me.GetTableSchemaOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTableSchemaOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTableSchemaCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTableSchemaCompleted(Me, New GetTableSchemaCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetTableSchemaViaWorld", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetTableSchemaViaWorld(ByVal WorldId As Integer, ByVal TableName As String, ByVal cert As String) As FileStructure()
            ' The WorldId form of GetTableSchema, sending WorldId, TableName, cert.
            Dim results() As Object = Me.Invoke("GetTableSchemaViaWorld", New Object() {WorldId, TableName, cert})
            ' The cast yields Nothing when the service returns no schema.
            Return CType(results(0),FileStructure())
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetTableSchemaViaWorldAsync(ByVal WorldId As Integer, ByVal TableName As String, ByVal cert As String)
            ' Forwards with no userState.
            Me.GetTableSchemaViaWorldAsync(WorldId, TableName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetTableSchemaViaWorldAsync(ByVal WorldId As Integer, ByVal TableName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetTableSchemaViaWorldOperationCompleted Is Nothing) Then
                Me.GetTableSchemaViaWorldOperationCompleted = AddressOf Me.OnGetTableSchemaViaWorldOperationCompleted
            End If
            ' The completion delegate is created on first use and kept for later calls.
            Me.InvokeAsync("GetTableSchemaViaWorld", New Object() {WorldId, TableName, cert}, Me.GetTableSchemaViaWorldOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetTableSchemaViaWorldOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetTableSchemaViaWorldCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetTableSchemaViaWorldCompleted(Me, New GetTableSchemaViaWorldCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetWorldConnectionObject", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetWorldConnectionObject(ByVal WorldId As Integer, ByVal cert As String) As ConnectionObject
            ' The returned ConnectionObject has the same type as the co parameter of RunQuery,
            ' RunNonQuery, GetQuerySchema and GetTableSchema. A WorldId can therefore be resolved
            ' once and the object passed to those calls.
            Dim results() As Object = Me.Invoke("GetWorldConnectionObject", New Object() {WorldId, cert})
            ' A reply without an object gives Nothing, which would then be sent as co if passed
            ' straight on.
            Return CType(results(0),ConnectionObject)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetWorldConnectionObjectAsync(ByVal WorldId As Integer, ByVal cert As String)
            ' Forwards with no userState.
            Me.GetWorldConnectionObjectAsync(WorldId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetWorldConnectionObjectAsync(ByVal WorldId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetWorldConnectionObjectOperationCompleted Is Nothing) Then
                Me.GetWorldConnectionObjectOperationCompleted = AddressOf Me.OnGetWorldConnectionObjectOperationCompleted
            End If
            ' Only WorldId and cert are sent.
            Me.InvokeAsync("GetWorldConnectionObject", New Object() {WorldId, cert}, Me.GetWorldConnectionObjectOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetWorldConnectionObjectOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetWorldConnectionObjectCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the ConnectionObject through the event args built from Results.
                RaiseEvent GetWorldConnectionObjectCompleted(Me, New GetWorldConnectionObjectCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PublishQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PublishQuery(ByVal QueryId As Integer, ByVal cert As String) As String
            ' Identifies the query by QueryId alone. The String reply is returned without
            ' interpretation.
            Dim results() As Object = Me.Invoke("PublishQuery", New Object() {QueryId, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub PublishQueryAsync(ByVal QueryId As Integer, ByVal cert As String)
            ' Forwards with no userState.
            Me.PublishQueryAsync(QueryId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub PublishQueryAsync(ByVal QueryId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.PublishQueryOperationCompleted Is Nothing) Then
                Me.PublishQueryOperationCompleted = AddressOf Me.OnPublishQueryOperationCompleted
            End If
            ' Uses the same two-argument order as the synchronous PublishQuery.
            Me.InvokeAsync("PublishQuery", New Object() {QueryId, cert}, Me.PublishQueryOperationCompleted, userState)
        End Sub
        
        Private Sub OnPublishQueryOperationCompleted(ByVal arg As Object)
            ' If PublishQueryCompleted has no handler, the server's reply and any error are
            ' dropped.
            If (Not (Me.PublishQueryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent PublishQueryCompleted(Me, New PublishQueryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UnPublishQuery", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UnPublishQuery(ByVal QueryId As Integer, ByVal cert As String) As String
            ' Sends QueryId and cert, matching PublishQuery's argument order.
            Dim results() As Object = Me.Invoke("UnPublishQuery", New Object() {QueryId, cert})
            ' Returns the server's String reply unchanged, or Nothing when the reply carries no
            ' value.
            Return CType(results(0),String)
        End Function
        
    End Class
    
End Namespace
