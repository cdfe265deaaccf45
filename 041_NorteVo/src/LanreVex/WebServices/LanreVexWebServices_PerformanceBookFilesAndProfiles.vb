' Wraps remote SOAP operations on performance book report files, data files, profiled XML, data
' filtering and profile assignments as methods of a client proxy that inherits
' SoapHttpClientProtocol. Each operation has four parts: a blocking function that calls Invoke and
' casts the first result, a short Async overload that passes Nothing as user state, a full Async
' overload that stores a completion callback in a per-operation field and calls InvokeAsync, and a
' private handler that turns the finished call into a typed completion event. The base class uses
' the operation name string to find the proxy method's SOAP attributes and parameter list, so that
' string must match the method name. Argument arrays must list values in the same order as the
' method's parameters.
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
        ''' Runs when an asynchronous ReadPerformanceBookReportFile call finishes, on the
        ''' synchronization context captured when the call started. The test reads the event's
        ''' hidden backing field, so nothing is built when no handler is subscribed; a failed call
        ''' with no listener is then dropped without any exception reaching the caller.
        ''' </summary>
        Private Sub OnReadPerformanceBookReportFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReadPerformanceBookReportFileCompletedEvent) Is Nothing) Then
                ' The base class passes an InvokeCompletedEventArgs here, so the direct cast
                ' holds. Its Results, Error, Cancelled and UserState go into the
                ' operation-specific args, so subscribers see the outcome together with their own
                ' state object.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadPerformanceBookReportFileCompleted(Me, New ReadPerformanceBookReportFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/WritePerformanceBookReportFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function WritePerformanceBookReportFile(ByVal ReportId As Integer, ByVal ReportXML As String, ByVal cert As String) As String
            ' Blocks until the response arrives, and a SOAP fault surfaces as an exception from
            ' Invoke rather than as a return value. ReportId, ReportXML and cert are sent in this
            ' order. Invoke puts the return value at index 0 of its result array, so results(0)
            ' holds the service's string reply.
            Dim results() As Object = Me.Invoke("WritePerformanceBookReportFile", New Object() {ReportId, ReportXML, cert})
            ' CType of a Nothing element gives a Nothing string, so callers should expect Nothing
            ' as well as text.
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub WritePerformanceBookReportFileAsync(ByVal ReportId As Integer, ByVal ReportXML As String, ByVal cert As String)
            ' Use this overload when callers do not need to tell overlapping completions apart;
            ' the completion event then reports Nothing as UserState.
            Me.WritePerformanceBookReportFileAsync(ReportId, ReportXML, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub WritePerformanceBookReportFileAsync(ByVal ReportId As Integer, ByVal ReportXML As String, ByVal cert As String, ByVal userState As Object)
            ' The callback is created once and kept in the field, so repeated calls on this
            ' instance reuse one delegate instead of allocating a new one each time.
            If (Me.WritePerformanceBookReportFileOperationCompleted Is Nothing) Then
                Me.WritePerformanceBookReportFileOperationCompleted = AddressOf Me.OnWritePerformanceBookReportFileOperationCompleted
            End If
            ' Returns at once. The request is sent in the background, and the field's callback is
            ' later posted with the result. A non-Nothing userState is also the key that
            ' CancelAsync takes to cancel this call, and the base class rejects a new call that
            ' reuses a userState still held by an outstanding call.
            Me.InvokeAsync("WritePerformanceBookReportFile", New Object() {ReportId, ReportXML, cert}, Me.WritePerformanceBookReportFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Same as the other handlers: when nothing subscribes to
        ''' WritePerformanceBookReportFileCompleted, the outcome of the write, including any error,
        ''' is discarded.
        ''' </summary>
        Private Sub OnWritePerformanceBookReportFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.WritePerformanceBookReportFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WritePerformanceBookReportFileCompleted(Me, New WritePerformanceBookReportFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/DoesPerformanceBookReportExist", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function DoesPerformanceBookReportExist(ByVal ReportPath As String, ByVal cert As String) As String
            ' ReportPath and cert are sent positionally. The reply comes back as a string, not a
            ' Boolean, so callers must interpret its text themselves instead of testing it as True
            ' or False.
            Dim results() As Object = Me.Invoke("DoesPerformanceBookReportExist", New Object() {ReportPath, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub DoesPerformanceBookReportExistAsync(ByVal ReportPath As String, ByVal cert As String)
            ' Forwards with Nothing as user state, so the completion event carries Nothing in
            ' UserState.
            Me.DoesPerformanceBookReportExistAsync(ReportPath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub DoesPerformanceBookReportExistAsync(ByVal ReportPath As String, ByVal cert As String, ByVal userState As Object)
            ' This is lazy creation of the shared completion delegate; only the first asynchronous
            ' call on this instance assigns the field.
            If (Me.DoesPerformanceBookReportExistOperationCompleted Is Nothing) Then
                Me.DoesPerformanceBookReportExistOperationCompleted = AddressOf Me.OnDoesPerformanceBookReportExistOperationCompleted
            End If
            ' The argument array holds ReportPath first and cert second, matching the method
            ' signature that the base class reads by name.
            Me.InvokeAsync("DoesPerformanceBookReportExist", New Object() {ReportPath, cert}, Me.DoesPerformanceBookReportExistOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises DoesPerformanceBookReportExistCompleted only when a handler is attached.
        ''' Otherwise the result and any error go nowhere.
        ''' </summary>
        Private Sub OnDoesPerformanceBookReportExistOperationCompleted(ByVal arg As Object)
            If (Not (Me.DoesPerformanceBookReportExistCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DoesPerformanceBookReportExistCompleted(Me, New DoesPerformanceBookReportExistCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ReadPerformanceBookDataFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ReadPerformanceBookDataFile(ByVal DataFilePath As String, ByVal cert As String) As System.Data.DataSet
            ' The reply element is deserialized as a DataSet because the method's declared return
            ' type is DataSet. CType then throws InvalidCastException if results(0) holds some
            ' other type, and yields Nothing if the element was empty.
            Dim results() As Object = Me.Invoke("ReadPerformanceBookDataFile", New Object() {DataFilePath, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub ReadPerformanceBookDataFileAsync(ByVal DataFilePath As String, ByVal cert As String)
            ' This overload adds no behaviour of its own; it fills in Nothing for userState.
            Me.ReadPerformanceBookDataFileAsync(DataFilePath, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ReadPerformanceBookDataFileAsync(ByVal DataFilePath As String, ByVal cert As String, ByVal userState As Object)
            ' The field is shared by every ReadPerformanceBookDataFileAsync call on this proxy
            ' instance, so setting it once is enough for all of them.
            If (Me.ReadPerformanceBookDataFileOperationCompleted Is Nothing) Then
                Me.ReadPerformanceBookDataFileOperationCompleted = AddressOf Me.OnReadPerformanceBookDataFileOperationCompleted
            End If
            ' DataFilePath and cert go out in the order of the method's parameters. When the call
            ' finishes, OnReadPerformanceBookDataFileOperationCompleted receives the DataSet
            ' inside InvokeCompletedEventArgs.Results.
            Me.InvokeAsync("ReadPerformanceBookDataFile", New Object() {DataFilePath, cert}, Me.ReadPerformanceBookDataFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the finished DataSet call in ReadPerformanceBookDataFileCompletedEventArgs for
        ''' subscribers. Without a subscriber, the returned DataSet is discarded.
        ''' </summary>
        Private Sub OnReadPerformanceBookDataFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.ReadPerformanceBookDataFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ReadPerformanceBookDataFileCompleted(Me, New ReadPerformanceBookDataFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfiledXMLPath", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfiledXMLPath(ByVal QueryId As Integer, ByVal cert As String) As String
            ' Only QueryId and cert are sent here. The related GetProfiledXML also sends a user
            ' name, and GetProfiledXMLData takes a path plus a user id. The string reply is taken
            ' from index 0.
            Dim results() As Object = Me.Invoke("GetProfiledXMLPath", New Object() {QueryId, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProfiledXMLPathAsync(ByVal QueryId As Integer, ByVal cert As String)
            ' Uses Nothing as user state, which leaves the call without a caller-supplied key for
            ' telling it apart or cancelling it.
            Me.GetProfiledXMLPathAsync(QueryId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProfiledXMLPathAsync(ByVal QueryId As Integer, ByVal cert As String, ByVal userState As Object)
            ' One delegate per proxy instance serves every asynchronous GetProfiledXMLPath call;
            ' the Is Nothing test keeps it from being rebuilt.
            If (Me.GetProfiledXMLPathOperationCompleted Is Nothing) Then
                Me.GetProfiledXMLPathOperationCompleted = AddressOf Me.OnGetProfiledXMLPathOperationCompleted
            End If
            ' The argument order is QueryId, then cert. Changing the order here without changing
            ' the method signature would send values under the wrong parameter names.
            Me.InvokeAsync("GetProfiledXMLPath", New Object() {QueryId, cert}, Me.GetProfiledXMLPathOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Hands the outcome to GetProfiledXMLPathCompleted subscribers, on the context that
        ''' started the call.
        ''' </summary>
        Private Sub OnGetProfiledXMLPathOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProfiledXMLPathCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProfiledXMLPathCompleted(Me, New GetProfiledXMLPathCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfiledXML", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfiledXML(ByVal QueryId As Integer, ByVal UserName As String, ByVal cert As String) As String
            ' Three arguments go out positionally: QueryId, UserName, then cert. The boxed Integer
            ' and the two strings are serialized under the parameter names of this method.
            Dim results() As Object = Me.Invoke("GetProfiledXML", New Object() {QueryId, UserName, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProfiledXMLAsync(ByVal QueryId As Integer, ByVal UserName As String, ByVal cert As String)
            ' Delegates to the four-argument overload with Nothing as userState.
            Me.GetProfiledXMLAsync(QueryId, UserName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProfiledXMLAsync(ByVal QueryId As Integer, ByVal UserName As String, ByVal cert As String, ByVal userState As Object)
            ' Wires OnGetProfiledXMLOperationCompleted the first time this instance runs
            ' GetProfiledXMLAsync, and reuses it for later calls.
            If (Me.GetProfiledXMLOperationCompleted Is Nothing) Then
                Me.GetProfiledXMLOperationCompleted = AddressOf Me.OnGetProfiledXMLOperationCompleted
            End If
            ' The array must match the sync method's parameters exactly, because InvokeAsync
            ' resolves the operation by the name GetProfiledXML.
            Me.InvokeAsync("GetProfiledXML", New Object() {QueryId, UserName, cert}, Me.GetProfiledXMLOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' When nothing subscribes to GetProfiledXMLCompleted, the returned XML string and any
        ''' error are discarded.
        ''' </summary>
        Private Sub OnGetProfiledXMLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProfiledXMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProfiledXMLCompleted(Me, New GetProfiledXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfiledXMLData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfiledXMLData(ByVal PhysicalXMLPath As String, ByVal UserId As Integer, ByVal cert As String) As String
            ' The parameter types are mixed: PhysicalXMLPath is a string, UserId an Integer and
            ' cert a string. Each value is serialized according to its position against these
            ' declared parameters.
            Dim results() As Object = Me.Invoke("GetProfiledXMLData", New Object() {PhysicalXMLPath, UserId, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProfiledXMLDataAsync(ByVal PhysicalXMLPath As String, ByVal UserId As Integer, ByVal cert As String)
            ' Passes Nothing for userState; the completion event reports that Nothing back.
            Me.GetProfiledXMLDataAsync(PhysicalXMLPath, UserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProfiledXMLDataAsync(ByVal PhysicalXMLPath As String, ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The per-operation callback field is assigned lazily, so the first asynchronous call
            ' on this proxy sets it up.
            If (Me.GetProfiledXMLDataOperationCompleted Is Nothing) Then
                Me.GetProfiledXMLDataOperationCompleted = AddressOf Me.OnGetProfiledXMLDataOperationCompleted
            End If
            ' Uses the same positional order as GetProfiledXMLData: path, user id, cert.
            Me.InvokeAsync("GetProfiledXMLData", New Object() {PhysicalXMLPath, UserId, cert}, Me.GetProfiledXMLDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Builds GetProfiledXMLDataCompletedEventArgs from the base class results only when a
        ''' handler is attached.
        ''' </summary>
        Private Sub OnGetProfiledXMLDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProfiledXMLDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProfiledXMLDataCompleted(Me, New GetProfiledXMLDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/FilterPerformanceBookData", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function FilterPerformanceBookData(ByVal XMLString As String, ByVal Field As String, ByVal Op As String, ByVal Value1 As String, ByVal Value2 As String, ByVal cert As String) As String
            ' Six values go out strictly by position: XMLString, Field, Op, Value1, Value2, cert.
            ' Every one is a String, so swapping two arguments at a call site still compiles but
            ' sends values under the wrong parameter names. Take particular care with Value1 and
            ' Value2.
            Dim results() As Object = Me.Invoke("FilterPerformanceBookData", New Object() {XMLString, Field, Op, Value1, Value2, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub FilterPerformanceBookDataAsync(ByVal XMLString As String, ByVal Field As String, ByVal Op As String, ByVal Value1 As String, ByVal Value2 As String, ByVal cert As String)
            ' Forwards all six arguments unchanged and adds Nothing as user state.
            Me.FilterPerformanceBookDataAsync(XMLString, Field, Op, Value1, Value2, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub FilterPerformanceBookDataAsync(ByVal XMLString As String, ByVal Field As String, ByVal Op As String, ByVal Value1 As String, ByVal Value2 As String, ByVal cert As String, ByVal userState As Object)
            ' The handler delegate is created once per proxy instance and shared by every
            ' FilterPerformanceBookDataAsync call.
            If (Me.FilterPerformanceBookDataOperationCompleted Is Nothing) Then
                Me.FilterPerformanceBookDataOperationCompleted = AddressOf Me.OnFilterPerformanceBookDataOperationCompleted
            End If
            ' This array must follow the same six-value order as the synchronous call, or the
            ' service receives shifted parameters.
            Me.InvokeAsync("FilterPerformanceBookData", New Object() {XMLString, Field, Op, Value1, Value2, cert}, Me.FilterPerformanceBookDataOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Without a FilterPerformanceBookDataCompleted subscriber, the filtered result string is
        ''' never seen.
        ''' </summary>
        Private Sub OnFilterPerformanceBookDataOperationCompleted(ByVal arg As Object)
            If (Not (Me.FilterPerformanceBookDataCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent FilterPerformanceBookDataCompleted(Me, New FilterPerformanceBookDataCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddProfileToPerformanceBook", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddProfileToPerformanceBook(ByVal PBId As Integer, ByVal ProfileId As Integer, ByVal cert As String) As String
            ' PBId comes before ProfileId. Both are Integers, so reversing them at a call site
            ' compiles silently. RemoveProfileFromPerformanceBook has the same signature and
            ' differs only in its operation name string.
            Dim results() As Object = Me.Invoke("AddProfileToPerformanceBook", New Object() {PBId, ProfileId, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub AddProfileToPerformanceBookAsync(ByVal PBId As Integer, ByVal ProfileId As Integer, ByVal cert As String)
            ' Calls the full overload with Nothing as userState.
            Me.AddProfileToPerformanceBookAsync(PBId, ProfileId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub AddProfileToPerformanceBookAsync(ByVal PBId As Integer, ByVal ProfileId As Integer, ByVal cert As String, ByVal userState As Object)
            ' Assigns the shared callback only once, on the first asynchronous add made through
            ' this instance.
            If (Me.AddProfileToPerformanceBookOperationCompleted Is Nothing) Then
                Me.AddProfileToPerformanceBookOperationCompleted = AddressOf Me.OnAddProfileToPerformanceBookOperationCompleted
            End If
            ' When this pattern is copied for a new operation, both this name string and the one
            ' in Invoke must change together.
            Me.InvokeAsync("AddProfileToPerformanceBook", New Object() {PBId, ProfileId, cert}, Me.AddProfileToPerformanceBookOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises AddProfileToPerformanceBookCompleted with the service's string reply, or with the
        ''' error and cancellation flags.
        ''' </summary>
        Private Sub OnAddProfileToPerformanceBookOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddProfileToPerformanceBookCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddProfileToPerformanceBookCompleted(Me, New AddProfileToPerformanceBookCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveProfileFromPerformanceBook", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveProfileFromPerformanceBook(ByVal PBId As Integer, ByVal ProfileId As Integer, ByVal cert As String) As String
            ' Same argument order as the add call, PBId then ProfileId then cert; only the
            ' operation name sent differs.
            Dim results() As Object = Me.Invoke("RemoveProfileFromPerformanceBook", New Object() {PBId, ProfileId, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RemoveProfileFromPerformanceBookAsync(ByVal PBId As Integer, ByVal ProfileId As Integer, ByVal cert As String)
            ' Supplies Nothing as user state, so overlapping removals cannot be told apart by
            ' UserState.
            Me.RemoveProfileFromPerformanceBookAsync(PBId, ProfileId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RemoveProfileFromPerformanceBookAsync(ByVal PBId As Integer, ByVal ProfileId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The callback field is set the first time a removal runs asynchronously on this
            ' instance and reused after that.
            If (Me.RemoveProfileFromPerformanceBookOperationCompleted Is Nothing) Then
                Me.RemoveProfileFromPerformanceBookOperationCompleted = AddressOf Me.OnRemoveProfileFromPerformanceBookOperationCompleted
            End If
            ' InvokeAsync looks up the RemoveProfileFromPerformanceBook method by this name to
            ' serialize the three values.
            Me.InvokeAsync("RemoveProfileFromPerformanceBook", New Object() {PBId, ProfileId, cert}, Me.RemoveProfileFromPerformanceBookOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Forwards the removal outcome to RemoveProfileFromPerformanceBookCompleted subscribers,
        ''' if there are any.
        ''' </summary>
        Private Sub OnRemoveProfileFromPerformanceBookOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveProfileFromPerformanceBookCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveProfileFromPerformanceBookCompleted(Me, New RemoveProfileFromPerformanceBookCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemovePerformanceBookFromAllProfiles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemovePerformanceBookFromAllProfiles(ByVal PBId As Integer, ByVal cert As String) As String
            ' Takes only a PBId and cert. RemoveProfileFromAllPerformanceBooks below has the same
            ' shape but takes a ProfileId, so the two integer-plus-cert calls are easy to mix up.
            Dim results() As Object = Me.Invoke("RemovePerformanceBookFromAllProfiles", New Object() {PBId, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RemovePerformanceBookFromAllProfilesAsync(ByVal PBId As Integer, ByVal cert As String)
            ' Adds Nothing as userState and forwards the call.
            Me.RemovePerformanceBookFromAllProfilesAsync(PBId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RemovePerformanceBookFromAllProfilesAsync(ByVal PBId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The completion delegate is created once and then shared by every asynchronous call
            ' to this operation.
            If (Me.RemovePerformanceBookFromAllProfilesOperationCompleted Is Nothing) Then
                Me.RemovePerformanceBookFromAllProfilesOperationCompleted = AddressOf Me.OnRemovePerformanceBookFromAllProfilesOperationCompleted
            End If
            ' Sends PBId and cert in that order and returns immediately.
            Me.InvokeAsync("RemovePerformanceBookFromAllProfiles", New Object() {PBId, cert}, Me.RemovePerformanceBookFromAllProfilesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' If nobody subscribes, the string reply and any error are dropped.
        ''' </summary>
        Private Sub OnRemovePerformanceBookFromAllProfilesOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemovePerformanceBookFromAllProfilesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemovePerformanceBookFromAllProfilesCompleted(Me, New RemovePerformanceBookFromAllProfilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/RemoveProfileFromAllPerformanceBooks", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RemoveProfileFromAllPerformanceBooks(ByVal ProfileId As Integer, ByVal cert As String) As String
            ' The single Integer here is a ProfileId, not a PBId, although the signature mirrors
            ' RemovePerformanceBookFromAllProfiles.
            Dim results() As Object = Me.Invoke("RemoveProfileFromAllPerformanceBooks", New Object() {ProfileId, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub RemoveProfileFromAllPerformanceBooksAsync(ByVal ProfileId As Integer, ByVal cert As String)
            ' Passes Nothing as user state.
            Me.RemoveProfileFromAllPerformanceBooksAsync(ProfileId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub RemoveProfileFromAllPerformanceBooksAsync(ByVal ProfileId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The first asynchronous call on this instance wires
            ' OnRemoveProfileFromAllPerformanceBooksOperationCompleted into the field.
            If (Me.RemoveProfileFromAllPerformanceBooksOperationCompleted Is Nothing) Then
                Me.RemoveProfileFromAllPerformanceBooksOperationCompleted = AddressOf Me.OnRemoveProfileFromAllPerformanceBooksOperationCompleted
            End If
            ' The name string must match the proxy method so the base class finds its SOAP
            ' binding.
            Me.InvokeAsync("RemoveProfileFromAllPerformanceBooks", New Object() {ProfileId, cert}, Me.RemoveProfileFromAllPerformanceBooksOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises RemoveProfileFromAllPerformanceBooksCompleted only when a handler is attached.
        ''' </summary>
        Private Sub OnRemoveProfileFromAllPerformanceBooksOperationCompleted(ByVal arg As Object)
            If (Not (Me.RemoveProfileFromAllPerformanceBooksCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RemoveProfileFromAllPerformanceBooksCompleted(Me, New RemoveProfileFromAllPerformanceBooksCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetProfilesForPerformanceBook", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetProfilesForPerformanceBook(ByVal PBId As Integer, ByVal cert As String) As System.Data.DataSet
            ' Returns a DataSet rather than a string. CType throws InvalidCastException if
            ' results(0) is of another type.
            Dim results() As Object = Me.Invoke("GetProfilesForPerformanceBook", New Object() {PBId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetProfilesForPerformanceBookAsync(ByVal PBId As Integer, ByVal cert As String)
            ' Forwards with Nothing as userState.
            Me.GetProfilesForPerformanceBookAsync(PBId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetProfilesForPerformanceBookAsync(ByVal PBId As Integer, ByVal cert As String, ByVal userState As Object)
            ' The callback is built once per instance and reused across calls.
            If (Me.GetProfilesForPerformanceBookOperationCompleted Is Nothing) Then
                Me.GetProfilesForPerformanceBookOperationCompleted = AddressOf Me.OnGetProfilesForPerformanceBookOperationCompleted
            End If
            ' Sends PBId and cert positionally; the DataSet reply later arrives in the completion
            ' event's results.
            Me.InvokeAsync("GetProfilesForPerformanceBook", New Object() {PBId, cert}, Me.GetProfilesForPerformanceBookOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Wraps the DataSet outcome for GetProfilesForPerformanceBookCompleted subscribers.
        ''' </summary>
        Private Sub OnGetProfilesForPerformanceBookOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetProfilesForPerformanceBookCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetProfilesForPerformanceBookCompleted(Me, New GetProfilesForPerformanceBookCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetPerformanceBookProfiles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetPerformanceBookProfiles(ByVal PBId As Integer, ByVal ProfileIds() As Object, ByVal cert As String) As System.Data.DataSet
            ' ProfileIds is placed inside the argument array as one element. Passing it to Invoke
            ' on its own would spread its items into separate arguments and misalign every
            ' parameter. Because its items are typed Object, each is serialized by its runtime
            ' type, and the reply is cast to DataSet.
            Dim results() As Object = Me.Invoke("SetPerformanceBookProfiles", New Object() {PBId, ProfileIds, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        '''<remarks/>
        Public Overloads Sub SetPerformanceBookProfilesAsync(ByVal PBId As Integer, ByVal ProfileIds() As Object, ByVal cert As String)
            ' Passes the same ProfileIds array reference along, with Nothing as userState.
            Me.SetPerformanceBookProfilesAsync(PBId, ProfileIds, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub SetPerformanceBookProfilesAsync(ByVal PBId As Integer, ByVal ProfileIds() As Object, ByVal cert As String, ByVal userState As Object)
            ' The callback field is assigned once, so every asynchronous call for this operation
            ' shares one delegate.
            If (Me.SetPerformanceBookProfilesOperationCompleted Is Nothing) Then
                Me.SetPerformanceBookProfilesOperationCompleted = AddressOf Me.OnSetPerformanceBookProfilesOperationCompleted
            End If
            ' As in the synchronous call, ProfileIds stays a single nested array element between
            ' PBId and cert.
            Me.InvokeAsync("SetPerformanceBookProfiles", New Object() {PBId, ProfileIds, cert}, Me.SetPerformanceBookProfilesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Raises SetPerformanceBookProfilesCompleted with the DataSet result, error and
        ''' cancellation flag, but only when a handler is attached.
        ''' </summary>
        Private Sub OnSetPerformanceBookProfilesOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetPerformanceBookProfilesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetPerformanceBookProfilesCompleted(Me, New SetPerformanceBookProfilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
