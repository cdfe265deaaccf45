' Forwards calls for role profile assignment, security object lists, per-user layout XML strings,
' workbook run statistics, a stats event log and alert records to a remote SOAP service. Each
' operation has a blocking method that packs its arguments into an object array, hands it to the
' inherited Invoke and casts element zero of the reply. Each also has an async pair whose short
' overload forwards Nothing as user state and whose full overload lazily stores one completion
' delegate per operation and calls InvokeAsync. The matching On...OperationCompleted handler then
' raises that operation's Completed event, so handlers must be attached before an async call
' starts.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion callback for the SetProfileForRoles async call. InvokeAsync posts it through
        ''' the synchronization context that was current when the call began, so in a UI application
        ''' the handlers run on that thread.
        ''' </summary>
        Private Sub OnSetProfileForRolesOperationCompleted(ByVal arg As Object)
            ' SetProfileForRolesCompletedEvent is the hidden delegate field Visual Basic creates
            ' for the SetProfileForRolesCompleted event. It is Nothing when no handler is
            ' attached, and then the results, any Error and the Cancelled flag are dropped without
            ' notice.
            If (Not (Me.SetProfileForRolesCompletedEvent) Is Nothing) Then
                ' The cast holds for calls started through InvokeAsync, because the protocol base
                ' class hands this args type to the completion callback.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged. Results holds
                ' the deserialized return value at index zero, just as the blocking methods read
                ' it, so a handler should check Error and Cancelled before using it.
                RaiseEvent SetProfileForRolesCompleted(Me, New SetProfileForRolesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SOAPAction and namespaces here must match the service description. With Literal use
        ''' and Wrapped style, the body is one element named after the operation whose children are
        ''' named after the parameters, so renaming RoleId, ProfileIds or cert changes what the
        ''' server receives.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetRolesProfiles", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetRolesProfiles(ByVal RoleId As Integer, ByVal ProfileIds() As Object, ByVal cert As String) As System.Data.DataSet
            ' Invoke looks up this method's SOAP metadata by the name string, so the string must
            ' equal the method name, and the array must follow the signature order. For RoleId 5
            ' and ProfileIds {3, 8} the array is {5, {3, 8}, cert}. A SOAP fault or transport
            ' failure surfaces as an exception here, not as a return value.
            Dim results() As Object = Me.Invoke("SetRolesProfiles", New Object() {RoleId, ProfileIds, cert})
            ' Element zero of the reply array is the deserialized return value. If the reply
            ' carries no value, the cast yields Nothing rather than an empty DataSet.
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Every call started through this overload reports UserState Nothing, so overlapping calls
        ''' of this operation cannot be told apart in the completion handler.
        ''' </summary>
        Public Overloads Sub SetRolesProfilesAsync(ByVal RoleId As Integer, ByVal ProfileIds() As Object, ByVal cert As String)
            Me.SetRolesProfilesAsync(RoleId, ProfileIds, cert, Nothing)
        End Sub
        
        Public Overloads Sub SetRolesProfilesAsync(ByVal RoleId As Integer, ByVal ProfileIds() As Object, ByVal cert As String, ByVal userState As Object)
            ' The delegate is built on first use and kept in a per-instance field. Every async
            ' SetRolesProfiles call on this proxy therefore shares one callback, and only
            ' userState distinguishes them.
            If (Me.SetRolesProfilesOperationCompleted Is Nothing) Then
                Me.SetRolesProfilesOperationCompleted = AddressOf Me.OnSetRolesProfilesOperationCompleted
            End If
            ' InvokeAsync returns at once, and the reply, error or cancellation arrives later
            ' through the stored callback. The same userState object is the key the base class's
            ' CancelAsync uses to cancel this pending call.
            Me.InvokeAsync("SetRolesProfiles", New Object() {RoleId, ProfileIds, cert}, Me.SetRolesProfilesOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Same pattern as the other completion handlers: it unwraps the library's args and
        ''' re-raises them as this operation's typed args class, only when a handler is attached.
        ''' </summary>
        Private Sub OnSetRolesProfilesOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetRolesProfilesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetRolesProfilesCompleted(Me, New SetRolesProfilesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only the cert string. The operation name in the SOAPAction, the Invoke string and
        ''' the InvokeAsync string must stay identical for the sync and async paths to reach the
        ''' same server operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSecurityObjectsList", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSecurityObjectsList(ByVal cert As String) As System.Data.DataSet
            ' Even a single argument goes in an Object array of length one, because Invoke expects
            ' one entry per parameter, in order.
            Dim results() As Object = Me.Invoke("GetSecurityObjectsList", New Object() {cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        ''' <summary>
        ''' Delegates to the full overload with Nothing as user state, so both overloads share one
        ''' completion path.
        ''' </summary>
        Public Overloads Sub GetSecurityObjectsListAsync(ByVal cert As String)
            Me.GetSecurityObjectsListAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The async variant gives the same reply as GetSecurityObjectsList, delivered through
        ''' GetSecurityObjectsListCompleted instead of a return value.
        ''' </summary>
        Public Overloads Sub GetSecurityObjectsListAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetSecurityObjectsListOperationCompleted Is Nothing) Then
                Me.GetSecurityObjectsListOperationCompleted = AddressOf Me.OnGetSecurityObjectsListOperationCompleted
            End If
            ' The argument array must match the one built in the blocking method; any drift
            ' between the two would make sync and async calls send different requests.
            Me.InvokeAsync("GetSecurityObjectsList", New Object() {cert}, Me.GetSecurityObjectsListOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' When no handler is subscribed, the returned DataSet is discarded, and the blocking
        ''' method is the only way to get it.
        ''' </summary>
        Private Sub OnGetSecurityObjectsListOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSecurityObjectsListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSecurityObjectsListCompleted(Me, New GetSecurityObjectsListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' XMLString travels as an ordinary string element, so XML serialization escapes its markup
        ''' as text rather than embedding it as child nodes. The layout reaches the server as the
        ''' same character sequence.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SavePortalLayoutFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SavePortalLayoutFile(ByVal UserName As String, ByVal XMLString As String, ByVal cert As String) As String
            ' UserName, XMLString and cert are all String, so swapping two of them in this array
            ' would still compile and serialize. The server would simply receive each value under
            ' the other's element.
            Dim results() As Object = Me.Invoke("SavePortalLayoutFile", New Object() {UserName, XMLString, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards Nothing as user state, so the completion handler cannot tell which layout save
        ''' it belongs to if several overlap.
        ''' </summary>
        Public Overloads Sub SavePortalLayoutFileAsync(ByVal UserName As String, ByVal XMLString As String, ByVal cert As String)
            Me.SavePortalLayoutFileAsync(UserName, XMLString, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' All SavePortalLayoutFile async calls on this proxy share the stored callback. Start one
        ''' only after subscribing to SavePortalLayoutFileCompleted, or the returned string is lost.
        ''' </summary>
        Public Overloads Sub SavePortalLayoutFileAsync(ByVal UserName As String, ByVal XMLString As String, ByVal cert As String, ByVal userState As Object)
            If (Me.SavePortalLayoutFileOperationCompleted Is Nothing) Then
                Me.SavePortalLayoutFileOperationCompleted = AddressOf Me.OnSavePortalLayoutFileOperationCompleted
            End If
            ' The array order UserName, XMLString, cert mirrors the blocking call, so both paths
            ' produce the same request body.
            Me.InvokeAsync("SavePortalLayoutFile", New Object() {UserName, XMLString, cert}, Me.SavePortalLayoutFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnSavePortalLayoutFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.SavePortalLayoutFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SavePortalLayoutFileCompleted(Me, New SavePortalLayoutFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Reads the layout back as a string. The reply's first element is cast to String, which
        ''' yields Nothing when the server returns no value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetPortalLayoutFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetPortalLayoutFile(ByVal UserName As String, ByVal cert As String) As String
            ' For a given user name the array is {UserName, cert}. Order matters because Invoke
            ' pairs entries with parameters by position, not by name.
            Dim results() As Object = Me.Invoke("GetPortalLayoutFile", New Object() {UserName, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetPortalLayoutFileAsync(ByVal UserName As String, ByVal cert As String)
            Me.GetPortalLayoutFileAsync(UserName, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same lazy callback setup as the other operations. The callback field is assigned only
        ''' while it is Nothing, so later calls reuse the first delegate.
        ''' </summary>
        Public Overloads Sub GetPortalLayoutFileAsync(ByVal UserName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetPortalLayoutFileOperationCompleted Is Nothing) Then
                Me.GetPortalLayoutFileOperationCompleted = AddressOf Me.OnGetPortalLayoutFileOperationCompleted
            End If
            Me.InvokeAsync("GetPortalLayoutFile", New Object() {UserName, cert}, Me.GetPortalLayoutFileOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The typed args object gets the raw Results array, and reading its value follows the same
        ''' index-zero convention as the blocking GetPortalLayoutFile.
        ''' </summary>
        Private Sub OnGetPortalLayoutFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetPortalLayoutFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetPortalLayoutFileCompleted(Me, New GetPortalLayoutFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Has the same shape as SavePortalLayoutFile, with only the operation name differing. When
        ''' editing either pair, change the attribute action, the Invoke and InvokeAsync strings,
        ''' the callback field and the event together.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SaveChartLayoutFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SaveChartLayoutFile(ByVal UserName As String, ByVal XMLString As String, ByVal cert As String) As String
            ' Three string arguments in signature order. A swap between UserName and XMLString
            ' would compile cleanly yet store the layout under the wrong element.
            Dim results() As Object = Me.Invoke("SaveChartLayoutFile", New Object() {UserName, XMLString, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SaveChartLayoutFileAsync(ByVal UserName As String, ByVal XMLString As String, ByVal cert As String)
            Me.SaveChartLayoutFileAsync(UserName, XMLString, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field for SaveChartLayoutFile is separate from the portal one, so
        ''' completions of the two operations never cross into each other's events.
        ''' </summary>
        Public Overloads Sub SaveChartLayoutFileAsync(ByVal UserName As String, ByVal XMLString As String, ByVal cert As String, ByVal userState As Object)
            If (Me.SaveChartLayoutFileOperationCompleted Is Nothing) Then
                Me.SaveChartLayoutFileOperationCompleted = AddressOf Me.OnSaveChartLayoutFileOperationCompleted
            End If
            Me.InvokeAsync("SaveChartLayoutFile", New Object() {UserName, XMLString, cert}, Me.SaveChartLayoutFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnSaveChartLayoutFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.SaveChartLayoutFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SaveChartLayoutFileCompleted(Me, New SaveChartLayoutFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Returns the chart layout string for a user name, or Nothing when the reply has no value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetChartLayoutFile", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetChartLayoutFile(ByVal UserName As String, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("GetChartLayoutFile", New Object() {UserName, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetChartLayoutFileAsync(ByVal UserName As String, ByVal cert As String)
            Me.GetChartLayoutFileAsync(UserName, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is passed through to GetChartLayoutFileCompleted and lets a handler match a
        ''' reply to the request that caused it.
        ''' </summary>
        Public Overloads Sub GetChartLayoutFileAsync(ByVal UserName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetChartLayoutFileOperationCompleted Is Nothing) Then
                Me.GetChartLayoutFileOperationCompleted = AddressOf Me.OnGetChartLayoutFileOperationCompleted
            End If
            Me.InvokeAsync("GetChartLayoutFile", New Object() {UserName, cert}, Me.GetChartLayoutFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetChartLayoutFileOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetChartLayoutFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetChartLayoutFileCompleted(Me, New GetChartLayoutFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The counts, seconds and cube sizes are 32-bit Integer values serialized as xsd int. A
        ''' caller holding a Long must convert first, and converting any value above 2,147,483,647
        ''' throws OverflowException before the request is built.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/UpdateOlapWorkbookStatsPostRun", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function UpdateOlapWorkbookStatsPostRun(ByVal ReportId As Integer, ByVal ReportName As String, ByVal UserId As Integer, ByVal UserName As String, ByVal RecCount As Integer, ByVal RunTimeSeconds As Integer, ByVal CompCubeSize As Integer, ByVal UnCompCubeSize As Integer, ByVal cert As String) As String
            ' The nine entries follow the signature exactly. For ReportId 12, RecCount 4000 and
            ' RunTimeSeconds 95, the array reads {12, ReportName, UserId, UserName, 4000, 95,
            ' CompCubeSize, UnCompCubeSize, cert}. Several neighbouring Integer slots share a
            ' type, so a misordering compiles and sends wrong statistics.
            Dim results() As Object = Me.Invoke("UpdateOlapWorkbookStatsPostRun", New Object() {ReportId, ReportName, UserId, UserName, RecCount, RunTimeSeconds, CompCubeSize, UnCompCubeSize, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub UpdateOlapWorkbookStatsPostRunAsync(ByVal ReportId As Integer, ByVal ReportName As String, ByVal UserId As Integer, ByVal UserName As String, ByVal RecCount As Integer, ByVal RunTimeSeconds As Integer, ByVal CompCubeSize As Integer, ByVal UnCompCubeSize As Integer, ByVal cert As String)
            Me.UpdateOlapWorkbookStatsPostRunAsync(ReportId, ReportName, UserId, UserName, RecCount, RunTimeSeconds, CompCubeSize, UnCompCubeSize, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same argument list as the blocking method plus userState. The array passed to
        ''' InvokeAsync must be kept identical to the one in UpdateOlapWorkbookStatsPostRun.
        ''' </summary>
        Public Overloads Sub UpdateOlapWorkbookStatsPostRunAsync(ByVal ReportId As Integer, ByVal ReportName As String, ByVal UserId As Integer, ByVal UserName As String, ByVal RecCount As Integer, ByVal RunTimeSeconds As Integer, ByVal CompCubeSize As Integer, ByVal UnCompCubeSize As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.UpdateOlapWorkbookStatsPostRunOperationCompleted Is Nothing) Then
                Me.UpdateOlapWorkbookStatsPostRunOperationCompleted = AddressOf Me.OnUpdateOlapWorkbookStatsPostRunOperationCompleted
            End If
            Me.InvokeAsync("UpdateOlapWorkbookStatsPostRun", New Object() {ReportId, ReportName, UserId, UserName, RecCount, RunTimeSeconds, CompCubeSize, UnCompCubeSize, cert}, Me.UpdateOlapWorkbookStatsPostRunOperationCompleted, userState)
        End Sub
        
        Private Sub OnUpdateOlapWorkbookStatsPostRunOperationCompleted(ByVal arg As Object)
            If (Not (Me.UpdateOlapWorkbookStatsPostRunCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent UpdateOlapWorkbookStatsPostRunCompleted(Me, New UpdateOlapWorkbookStatsPostRunCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' EventNumValue is Decimal and is serialized as xsd decimal, so a value such as 0.1 is
        ''' sent exactly rather than through binary floating-point rounding.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/AddStatsLogEntry", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function AddStatsLogEntry(ByVal ObjectId As Integer, ByVal ObjectName As String, ByVal ObjectType As String, ByVal TriggeredBy As String, ByVal EventType As String, ByVal EventValue As String, ByVal EventNumValue As Decimal, ByVal cert As String) As String
            ' Eight entries in signature order: ObjectId, then five strings, then EventNumValue,
            ' then cert. The run of five String slots is where a swapped argument would go
            ' unnoticed by the compiler.
            Dim results() As Object = Me.Invoke("AddStatsLogEntry", New Object() {ObjectId, ObjectName, ObjectType, TriggeredBy, EventType, EventValue, EventNumValue, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub AddStatsLogEntryAsync(ByVal ObjectId As Integer, ByVal ObjectName As String, ByVal ObjectType As String, ByVal TriggeredBy As String, ByVal EventType As String, ByVal EventValue As String, ByVal EventNumValue As Decimal, ByVal cert As String)
            Me.AddStatsLogEntryAsync(ObjectId, ObjectName, ObjectType, TriggeredBy, EventType, EventValue, EventNumValue, cert, Nothing)
        End Sub
        
        Public Overloads Sub AddStatsLogEntryAsync(ByVal ObjectId As Integer, ByVal ObjectName As String, ByVal ObjectType As String, ByVal TriggeredBy As String, ByVal EventType As String, ByVal EventValue As String, ByVal EventNumValue As Decimal, ByVal cert As String, ByVal userState As Object)
            If (Me.AddStatsLogEntryOperationCompleted Is Nothing) Then
                Me.AddStatsLogEntryOperationCompleted = AddressOf Me.OnAddStatsLogEntryOperationCompleted
            End If
            ' Builds the same eight-entry array as AddStatsLogEntry. The reply string reaches
            ' AddStatsLogEntryCompleted handlers only if one is attached when the call completes.
            Me.InvokeAsync("AddStatsLogEntry", New Object() {ObjectId, ObjectName, ObjectType, TriggeredBy, EventType, EventValue, EventNumValue, cert}, Me.AddStatsLogEntryOperationCompleted, userState)
        End Sub
        
        Private Sub OnAddStatsLogEntryOperationCompleted(ByVal arg As Object)
            If (Not (Me.AddStatsLogEntryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent AddStatsLogEntryCompleted(Me, New AddStatsLogEntryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' DaysBack is sent as given. The proxy does no check for zero or negative values, so their
        ''' meaning is left to the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetStatsEventLog", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetStatsEventLog(ByVal DaysBack As Integer, ByVal cert As String) As System.Data.DataSet
            ' For DaysBack 30 the array is {30, cert}, and the DataSet returned is element zero of
            ' the reply.
            Dim results() As Object = Me.Invoke("GetStatsEventLog", New Object() {DaysBack, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetStatsEventLogAsync(ByVal DaysBack As Integer, ByVal cert As String)
            Me.GetStatsEventLogAsync(DaysBack, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetStatsEventLogAsync(ByVal DaysBack As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetStatsEventLogOperationCompleted Is Nothing) Then
                Me.GetStatsEventLogOperationCompleted = AddressOf Me.OnGetStatsEventLogOperationCompleted
            End If
            ' Shares the per-instance GetStatsEventLog callback with every other async call of
            ' this operation on the same proxy.
            Me.InvokeAsync("GetStatsEventLog", New Object() {DaysBack, cert}, Me.GetStatsEventLogOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetStatsEventLogOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetStatsEventLogCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetStatsEventLogCompleted(Me, New GetStatsEventLogCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' OlderThanDays is passed through unchecked, so the proxy sends 0 or a negative count
        ''' exactly as received.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ClearStatsEventLogOlderThan", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClearStatsEventLogOlderThan(ByVal OlderThanDays As Integer, ByVal cert As String) As String
            ' The reply is read as a String from element zero, and an empty reply gives Nothing.
            Dim results() As Object = Me.Invoke("ClearStatsEventLogOlderThan", New Object() {OlderThanDays, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ClearStatsEventLogOlderThanAsync(ByVal OlderThanDays As Integer, ByVal cert As String)
            Me.ClearStatsEventLogOlderThanAsync(OlderThanDays, cert, Nothing)
        End Sub
        
        Public Overloads Sub ClearStatsEventLogOlderThanAsync(ByVal OlderThanDays As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.ClearStatsEventLogOlderThanOperationCompleted Is Nothing) Then
                Me.ClearStatsEventLogOlderThanOperationCompleted = AddressOf Me.OnClearStatsEventLogOlderThanOperationCompleted
            End If
            Me.InvokeAsync("ClearStatsEventLogOlderThan", New Object() {OlderThanDays, cert}, Me.ClearStatsEventLogOlderThanOperationCompleted, userState)
        End Sub
        
        Private Sub OnClearStatsEventLogOlderThanOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClearStatsEventLogOlderThanCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClearStatsEventLogOlderThanCompleted(Me, New ClearStatsEventLogOlderThanCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' iMonth and iYear are sent as two separate Integer elements with no range check here. A
        ''' month of 13 or 0 reaches the server as is.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ClearStatsEventLogByMonthYear", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClearStatsEventLogByMonthYear(ByVal iMonth As Integer, ByVal iYear As Integer, ByVal cert As String) As String
            ' Month comes before year. Since both are Integer, swapping them compiles and sends
            ' the year in the month element: for iMonth 3 the array must start {3, iYear, cert}.
            Dim results() As Object = Me.Invoke("ClearStatsEventLogByMonthYear", New Object() {iMonth, iYear, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ClearStatsEventLogByMonthYearAsync(ByVal iMonth As Integer, ByVal iYear As Integer, ByVal cert As String)
            Me.ClearStatsEventLogByMonthYearAsync(iMonth, iYear, cert, Nothing)
        End Sub
        
        Public Overloads Sub ClearStatsEventLogByMonthYearAsync(ByVal iMonth As Integer, ByVal iYear As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.ClearStatsEventLogByMonthYearOperationCompleted Is Nothing) Then
                Me.ClearStatsEventLogByMonthYearOperationCompleted = AddressOf Me.OnClearStatsEventLogByMonthYearOperationCompleted
            End If
            Me.InvokeAsync("ClearStatsEventLogByMonthYear", New Object() {iMonth, iYear, cert}, Me.ClearStatsEventLogByMonthYearOperationCompleted, userState)
        End Sub
        
        Private Sub OnClearStatsEventLogByMonthYearOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClearStatsEventLogByMonthYearCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClearStatsEventLogByMonthYearCompleted(Me, New ClearStatsEventLogByMonthYearCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Takes only the cert string and sends no filter argument.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ClearStatsEventLogAll", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ClearStatsEventLogAll(ByVal cert As String) As String
            ' A one-element array, as Invoke requires one entry per parameter even when there is
            ' only one.
            Dim results() As Object = Me.Invoke("ClearStatsEventLogAll", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ClearStatsEventLogAllAsync(ByVal cert As String)
            Me.ClearStatsEventLogAllAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub ClearStatsEventLogAllAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.ClearStatsEventLogAllOperationCompleted Is Nothing) Then
                Me.ClearStatsEventLogAllOperationCompleted = AddressOf Me.OnClearStatsEventLogAllOperationCompleted
            End If
            ' Nothing in the proxy asks for confirmation or guards repeat calls, so each
            ' invocation is sent to the server as a separate request.
            Me.InvokeAsync("ClearStatsEventLogAll", New Object() {cert}, Me.ClearStatsEventLogAllOperationCompleted, userState)
        End Sub
        
        Private Sub OnClearStatsEventLogAllOperationCompleted(ByVal arg As Object)
            If (Not (Me.ClearStatsEventLogAllCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ClearStatsEventLogAllCompleted(Me, New ClearStatsEventLogAllCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Looks up by ReportId alone and returns the reply's first element as a DataSet, or
        ''' Nothing if the server sends no value.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAlertRecord", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAlertRecord(ByVal ReportId As Integer, ByVal cert As String) As System.Data.DataSet
            ' For ReportId 42 the array is {42, cert}. The Invoke name string must keep matching
            ' this method's name for the SOAP metadata lookup to succeed.
            Dim results() As Object = Me.Invoke("GetAlertRecord", New Object() {ReportId, cert})
            Return CType(results(0),System.Data.DataSet)
        End Function
        
        Public Overloads Sub GetAlertRecordAsync(ByVal ReportId As Integer, ByVal cert As String)
            Me.GetAlertRecordAsync(ReportId, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetAlertRecordAsync(ByVal ReportId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetAlertRecordOperationCompleted Is Nothing) Then
                Me.GetAlertRecordOperationCompleted = AddressOf Me.OnGetAlertRecordOperationCompleted
            End If
            ' The GetAlertRecord callback field is created on the first async call and reused
            ' afterwards, like every other operation's callback here.
            Me.InvokeAsync("GetAlertRecord", New Object() {ReportId, cert}, Me.GetAlertRecordOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The final completion handler follows the shared pattern: an unattached
        ''' GetAlertRecordCompleted event means the alert DataSet and any error from the call are
        ''' discarded.
        ''' </summary>
        Private Sub OnGetAlertRecordOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAlertRecordCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetAlertRecordCompleted(Me, New GetAlertRecordCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
