' Client-side proxy methods that send settings and status requests to a SOAP service, with every
' operation offered as a blocking call and as an event-based asynchronous pair. A blocking method
' hands its arguments to Invoke, which builds the document/literal wrapped request described by
' the method's attribute, waits for the reply and returns the first result element cast to String.
' An Async method stores a completion delegate in a per-operation field on first use and starts
' InvokeAsync with the same argument array. Later, the private On...OperationCompleted callback
' wraps the outcome in an operation-specific event args object and raises the matching Completed
' event. Each operation has its own delegate field and event, so different operations never share
' completion handling.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' The action URI and the tempuri.org namespaces must match what the service expects. With
        ''' Literal use and Wrapped style, the request body is one element named after the
        ''' operation, with children named after the parameters, so renaming the cert parameter
        ''' changes the XML that is sent.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/PingRepository", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function PingRepository(ByVal cert As String) As String
            ' Invoke looks up this operation's SOAP metadata by the name string, so the string
            ' must equal the name of the method carrying the attribute. A SOAP fault or transport
            ' failure surfaces here as an exception rather than as a return value.
            Dim results() As Object = Me.Invoke("PingRepository", New Object() {cert})
            ' results(0) holds the operation's return value. If the reply carries no value, CType
            ' turns Nothing into a Nothing string rather than throwing, so callers can receive a
            ' null string.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so completions of several calls started through this
        ''' overload cannot be told apart by their UserState.
        ''' </summary>
        Public Overloads Sub PingRepositoryAsync(ByVal cert As String)
            Me.PingRepositoryAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub PingRepositoryAsync(ByVal cert As String, ByVal userState As Object)
            ' The delegate is created only on the first asynchronous call and kept in the field,
            ' so later calls on the same instance reuse it instead of building a new one each
            ' time.
            If (Me.PingRepositoryOperationCompleted Is Nothing) Then
                Me.PingRepositoryOperationCompleted = AddressOf Me.OnPingRepositoryOperationCompleted
            End If
            ' InvokeAsync returns at once. A non-null userState must differ from that of every
            ' other call still pending on this proxy; it comes back unchanged in the completion
            ' arguments and is the key CancelAsync takes.
            Me.InvokeAsync("PingRepository", New Object() {cert}, Me.PingRepositoryOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' arg is the InvokeCompletedEventArgs the base class builds when the call ends, whether it
        ''' succeeded, failed or was cancelled.
        ''' </summary>
        Private Sub OnPingRepositoryOperationCompleted(ByVal arg As Object)
            ' PingRepositoryCompletedEvent is the hidden backing field Visual Basic declares for
            ' the PingRepositoryCompleted event. When no handler is attached, the outcome,
            ' including any error, is dropped silently.
            If (Not (Me.PingRepositoryCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are forwarded as they are, so a failed
                ' or cancelled call reaches handlers through this same event with Error or
                ' Cancelled set.
                RaiseEvent PingRepositoryCompleted(Me, New PingRepositoryCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same binding settings as PingRepository; only the operation name in the action URI
        ''' differs, and that is what the service uses to dispatch the request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/Ping", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function Ping(ByVal cert As String) As String
            ' The request shape matches PingRepository, one cert element, but the operation name
            ' differs, so the two are separate calls on the service.
            Dim results() As Object = Me.Invoke("Ping", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts Ping without a state object; the result arrives only through PingCompleted.
        ''' </summary>
        Public Overloads Sub PingAsync(ByVal cert As String)
            Me.PingAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub PingAsync(ByVal cert As String, ByVal userState As Object)
            ' This is a lazy one-time setup of the Ping completion delegate, separate from the
            ' fields of the other operations.
            If (Me.PingOperationCompleted Is Nothing) Then
                Me.PingOperationCompleted = AddressOf Me.OnPingOperationCompleted
            End If
            ' The argument array here must stay in step with the blocking Ping so that both forms
            ' send the same request.
            Me.InvokeAsync("Ping", New Object() {cert}, Me.PingOperationCompleted, userState)
        End Sub
        
        Private Sub OnPingOperationCompleted(ByVal arg As Object)
            ' With no PingCompleted handler attached, the finished asynchronous call has no
            ' visible effect.
            If (Not (Me.PingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The userState given to PingAsync is returned here, which lets a handler match
                ' this completion to the call that started it.
                RaiseEvent PingCompleted(Me, New PingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The attribute and signature together define the wire contract for TestWriteCapability;
        ''' the blocking and Async forms both rely on it.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TestWriteCapability", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TestWriteCapability(ByVal cert As String) As String
            ' The server's answer is returned as raw text; nothing here interprets it as success
            ' or failure.
            Dim results() As Object = Me.Invoke("TestWriteCapability", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Delegates to the three-argument overload with Nothing as userState.
        ''' </summary>
        Public Overloads Sub TestWriteCapabilityAsync(ByVal cert As String)
            Me.TestWriteCapabilityAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub TestWriteCapabilityAsync(ByVal cert As String, ByVal userState As Object)
            ' The Is Nothing check keeps delegate creation to the first call on this instance.
            If (Me.TestWriteCapabilityOperationCompleted Is Nothing) Then
                Me.TestWriteCapabilityOperationCompleted = AddressOf Me.OnTestWriteCapabilityOperationCompleted
            End If
            ' The call proceeds in the background; completion, error or cancellation is reported
            ' only through TestWriteCapabilityCompleted.
            Me.InvokeAsync("TestWriteCapability", New Object() {cert}, Me.TestWriteCapabilityOperationCompleted, userState)
        End Sub
        
        Private Sub OnTestWriteCapabilityOperationCompleted(ByVal arg As Object)
            ' The check on the hidden event field means the args object is built only when someone
            ' is listening.
            If (Not (Me.TestWriteCapabilityCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results array is passed on; the event args object decides how the result
                ' is exposed.
                RaiseEvent TestWriteCapabilityCompleted(Me, New TestWriteCapabilityCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Two parameters make two child elements, ThePath and cert, inside the wrapped request, so
        ''' their names and order form part of the contract.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/TestPathIsWritable", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TestPathIsWritable(ByVal ThePath As String, ByVal cert As String) As String
            ' The array order must follow the signature, ThePath first and cert second, because
            ' Invoke matches the array entries to the parameters by position.
            Dim results() As Object = Me.Invoke("TestPathIsWritable", New Object() {ThePath, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Keeps ThePath and cert in the same order when forwarding with a Nothing userState.
        ''' </summary>
        Public Overloads Sub TestPathIsWritableAsync(ByVal ThePath As String, ByVal cert As String)
            Me.TestPathIsWritableAsync(ThePath, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same two values as the blocking TestPathIsWritable, plus the state object that is handed
        ''' back on completion.
        ''' </summary>
        Public Overloads Sub TestPathIsWritableAsync(ByVal ThePath As String, ByVal cert As String, ByVal userState As Object)
            If (Me.TestPathIsWritableOperationCompleted Is Nothing) Then
                Me.TestPathIsWritableOperationCompleted = AddressOf Me.OnTestPathIsWritableOperationCompleted
            End If
            ' Reusing the array shape of the blocking form keeps the asynchronous request
            ' identical on the wire.
            Me.InvokeAsync("TestPathIsWritable", New Object() {ThePath, cert}, Me.TestPathIsWritableOperationCompleted, userState)
        End Sub
        
        Private Sub OnTestPathIsWritableOperationCompleted(ByVal arg As Object)
            ' As with the other callbacks, an operation that finishes with no handler attached
            ' leaves no trace.
            If (Not (Me.TestPathIsWritableCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Any exception from the request reaches the handler in Error rather than being
                ' thrown on the caller's thread.
                RaiseEvent TestPathIsWritableCompleted(Me, New TestPathIsWritableCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The operation takes only cert and returns the separator as a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSystemLineSeparator", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSystemLineSeparator(ByVal cert As String) As String
            ' Nothing is cached on the proxy, so each call goes to the server and returns its
            ' current value.
            Dim results() As Object = Me.Invoke("GetSystemLineSeparator", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' A parameterless-state shortcut to GetSystemLineSeparatorAsync.
        ''' </summary>
        Public Overloads Sub GetSystemLineSeparatorAsync(ByVal cert As String)
            Me.GetSystemLineSeparatorAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub GetSystemLineSeparatorAsync(ByVal cert As String, ByVal userState As Object)
            ' The delegate field starts as Nothing and is filled once, here.
            If (Me.GetSystemLineSeparatorOperationCompleted Is Nothing) Then
                Me.GetSystemLineSeparatorOperationCompleted = AddressOf Me.OnGetSystemLineSeparatorOperationCompleted
            End If
            ' The string result is available only after GetSystemLineSeparatorCompleted fires.
            Me.InvokeAsync("GetSystemLineSeparator", New Object() {cert}, Me.GetSystemLineSeparatorOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSystemLineSeparatorOperationCompleted(ByVal arg As Object)
            ' Skips work when no handler is attached to GetSystemLineSeparatorCompleted.
            If (Not (Me.GetSystemLineSeparatorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSystemLineSeparatorCompleted(Me, New GetSystemLineSeparatorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation mirrors GetSystemLineSeparator, with its own action URI.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSystemFieldSeparator", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSystemFieldSeparator(ByVal cert As String) As String
            ' The request is built exactly as for the line separator, with only the operation name
            ' changed.
            Dim results() As Object = Me.Invoke("GetSystemFieldSeparator", New Object() {cert})
            ' The returned string is passed through untouched, so any splitting or trimming is up
            ' to the caller.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetSystemFieldSeparatorAsync(ByVal cert As String)
            Me.GetSystemFieldSeparatorAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub GetSystemFieldSeparatorAsync(ByVal cert As String, ByVal userState As Object)
            ' This field is the completion delegate for this operation only, never shared with the
            ' line separator operation.
            If (Me.GetSystemFieldSeparatorOperationCompleted Is Nothing) Then
                Me.GetSystemFieldSeparatorOperationCompleted = AddressOf Me.OnGetSystemFieldSeparatorOperationCompleted
            End If
            ' The cert argument travels inside the wrapped GetSystemFieldSeparator element.
            Me.InvokeAsync("GetSystemFieldSeparator", New Object() {cert}, Me.GetSystemFieldSeparatorOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSystemFieldSeparatorOperationCompleted(ByVal arg As Object)
            ' Dispatches only when GetSystemFieldSeparatorCompleted has subscribers.
            If (Not (Me.GetSystemFieldSeparatorCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSystemFieldSeparatorCompleted(Me, New GetSystemFieldSeparatorCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The run modes come back as one string; the proxy does no parsing of the list.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetRunModesPermitted", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetRunModesPermitted(ByVal cert As String) As String
            ' Invoke blocks the calling thread until the service answers or the request fails.
            Dim results() As Object = Me.Invoke("GetRunModesPermitted", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetRunModesPermittedAsync(ByVal cert As String)
            Me.GetRunModesPermittedAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub GetRunModesPermittedAsync(ByVal cert As String, ByVal userState As Object)
            ' First-call creation of the completion delegate for GetRunModesPermitted.
            If (Me.GetRunModesPermittedOperationCompleted Is Nothing) Then
                Me.GetRunModesPermittedOperationCompleted = AddressOf Me.OnGetRunModesPermittedOperationCompleted
            End If
            ' A second call started with the same non-null userState while the first is still
            ' pending is rejected by the base class.
            Me.InvokeAsync("GetRunModesPermitted", New Object() {cert}, Me.GetRunModesPermittedOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetRunModesPermittedOperationCompleted(ByVal arg As Object)
            ' The hidden event field is Nothing whenever no handler is attached.
            If (Not (Me.GetRunModesPermittedCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetRunModesPermittedCompleted(Me, New GetRunModesPermittedCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same single cert parameter as the other read operations in this group.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSystemInformation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSystemInformation(ByVal cert As String) As String
            ' Returns the service's information string as a single value.
            Dim results() As Object = Me.Invoke("GetSystemInformation", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetSystemInformationAsync(ByVal cert As String)
            Me.GetSystemInformationAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub GetSystemInformationAsync(ByVal cert As String, ByVal userState As Object)
            ' The delegate is cached per instance, so separate proxy instances each create their
            ' own.
            If (Me.GetSystemInformationOperationCompleted Is Nothing) Then
                Me.GetSystemInformationOperationCompleted = AddressOf Me.OnGetSystemInformationOperationCompleted
            End If
            ' Starts the request without blocking the caller.
            Me.InvokeAsync("GetSystemInformation", New Object() {cert}, Me.GetSystemInformationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSystemInformationOperationCompleted(ByVal arg As Object)
            ' The InvokeCompletedEventArgs cast succeeds because InvokeAsync always calls back
            ' with that type.
            If (Not (Me.GetSystemInformationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSystemInformationCompleted(Me, New GetSystemInformationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is the read operation paired with SetZENTAVIOInformation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetZENTAVIOInformation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetZENTAVIOInformation(ByVal cert As String) As String
            ' The result is one string; any structure inside it is not examined here.
            Dim results() As Object = Me.Invoke("GetZENTAVIOInformation", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetZENTAVIOInformationAsync(ByVal cert As String)
            Me.GetZENTAVIOInformationAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' The optional userState is forwarded so the completion handler can identify the call.
        ''' </summary>
        Public Overloads Sub GetZENTAVIOInformationAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetZENTAVIOInformationOperationCompleted Is Nothing) Then
                Me.GetZENTAVIOInformationOperationCompleted = AddressOf Me.OnGetZENTAVIOInformationOperationCompleted
            End If
            Me.InvokeAsync("GetZENTAVIOInformation", New Object() {cert}, Me.GetZENTAVIOInformationOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The callback runs once per completed GetZENTAVIOInformationAsync call.
        ''' </summary>
        Private Sub OnGetZENTAVIOInformationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetZENTAVIOInformationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetZENTAVIOInformationCompleted(Me, New GetZENTAVIOInformationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Five parameters become five child elements, Server, UserName, Password, Port and cert,
        ''' in this order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetZENTAVIOInformation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetZENTAVIOInformation(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal Port As String, ByVal cert As String) As String
            ' Port is typed as String, so whatever text the caller gives is sent with no numeric
            ' check on this side.
            Dim results() As Object = Me.Invoke("SetZENTAVIOInformation", New Object() {Server, UserName, Password, Port, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes all five values through unchanged, with a Nothing userState.
        ''' </summary>
        Public Overloads Sub SetZENTAVIOInformationAsync(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal Port As String, ByVal cert As String)
            Me.SetZENTAVIOInformationAsync(Server, UserName, Password, Port, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' This overload also carries the optional userState, which is handed back when the call
        ''' completes.
        ''' </summary>
        Public Overloads Sub SetZENTAVIOInformationAsync(ByVal Server As String, ByVal UserName As String, ByVal Password As String, ByVal Port As String, ByVal cert As String, ByVal userState As Object)
            If (Me.SetZENTAVIOInformationOperationCompleted Is Nothing) Then
                Me.SetZENTAVIOInformationOperationCompleted = AddressOf Me.OnSetZENTAVIOInformationOperationCompleted
            End If
            ' This is the same five values in the same order as the blocking SetZENTAVIOInformation.
            ' Adding or moving a parameter means changing both forms and the attribute-bearing
            ' signature together.
            Me.InvokeAsync("SetZENTAVIOInformation", New Object() {Server, UserName, Password, Port, cert}, Me.SetZENTAVIOInformationOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetZENTAVIOInformationOperationCompleted(ByVal arg As Object)
            ' With no SetZENTAVIOInformationCompleted handler, the server's reply to the update is
            ' lost.
            If (Not (Me.SetZENTAVIOInformationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A handler should check Error and Cancelled, because a failed update arrives
                ' through this same event.
                RaiseEvent SetZENTAVIOInformationCompleted(Me, New SetZENTAVIOInformationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation takes only cert and returns the validation outcome as a string.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ValidateBasicSettings", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ValidateBasicSettings(ByVal cert As String) As String
            ' The validation result is returned as text; its format is decided by the service.
            Dim results() As Object = Me.Invoke("ValidateBasicSettings", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub ValidateBasicSettingsAsync(ByVal cert As String)
            Me.ValidateBasicSettingsAsync(cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' This is the asynchronous form of ValidateBasicSettings, with the same single argument.
        ''' </summary>
        Public Overloads Sub ValidateBasicSettingsAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.ValidateBasicSettingsOperationCompleted Is Nothing) Then
                Me.ValidateBasicSettingsOperationCompleted = AddressOf Me.OnValidateBasicSettingsOperationCompleted
            End If
            ' The completion is reported through ValidateBasicSettingsCompleted.
            Me.InvokeAsync("ValidateBasicSettings", New Object() {cert}, Me.ValidateBasicSettingsOperationCompleted, userState)
        End Sub
        
        Private Sub OnValidateBasicSettingsOperationCompleted(ByVal arg As Object)
            ' The callback does nothing when no handler is attached.
            If (Not (Me.ValidateBasicSettingsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ValidateBasicSettingsCompleted(Me, New ValidateBasicSettingsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The Path parameter name becomes a request element name, so renaming it changes the
        ''' message.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetBlueSkyHome", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetBlueSkyHome(ByVal Path As String, ByVal cert As String) As String
            ' Path comes first and cert second, matching the signature order.
            Dim results() As Object = Me.Invoke("SetBlueSkyHome", New Object() {Path, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards Path and cert with Nothing for userState.
        ''' </summary>
        Public Overloads Sub SetBlueSkyHomeAsync(ByVal Path As String, ByVal cert As String)
            Me.SetBlueSkyHomeAsync(Path, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Keeps the same argument order as the blocking SetBlueSkyHome.
        ''' </summary>
        Public Overloads Sub SetBlueSkyHomeAsync(ByVal Path As String, ByVal cert As String, ByVal userState As Object)
            If (Me.SetBlueSkyHomeOperationCompleted Is Nothing) Then
                Me.SetBlueSkyHomeOperationCompleted = AddressOf Me.OnSetBlueSkyHomeOperationCompleted
            End If
            ' The path is sent as given; no checks on it are made on the client side.
            Me.InvokeAsync("SetBlueSkyHome", New Object() {Path, cert}, Me.SetBlueSkyHomeOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetBlueSkyHomeOperationCompleted(ByVal arg As Object)
            ' Only subscribed handlers learn whether the path was accepted.
            If (Not (Me.SetBlueSkyHomeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetBlueSkyHomeCompleted(Me, New SetBlueSkyHomeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same shape as SetBlueSkyHome but a separate operation, so the two must not be swapped.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetPerformanceBooksHome", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetPerformanceBooksHome(ByVal Path As String, ByVal cert As String) As String
            ' The array order, Path then cert, must match the parameters this method declares.
            Dim results() As Object = Me.Invoke("SetPerformanceBooksHome", New Object() {Path, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SetPerformanceBooksHomeAsync(ByVal Path As String, ByVal cert As String)
            Me.SetPerformanceBooksHomeAsync(Path, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion of this call is reported through SetPerformanceBooksHomeCompleted, separately
        ''' from SetBlueSkyHome.
        ''' </summary>
        Public Overloads Sub SetPerformanceBooksHomeAsync(ByVal Path As String, ByVal cert As String, ByVal userState As Object)
            If (Me.SetPerformanceBooksHomeOperationCompleted Is Nothing) Then
                Me.SetPerformanceBooksHomeOperationCompleted = AddressOf Me.OnSetPerformanceBooksHomeOperationCompleted
            End If
            ' The request is started in the background with the cached completion delegate.
            Me.InvokeAsync("SetPerformanceBooksHome", New Object() {Path, cert}, Me.SetPerformanceBooksHomeOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetPerformanceBooksHomeOperationCompleted(ByVal arg As Object)
            ' Checks the hidden backing field of SetPerformanceBooksHomeCompleted.
            If (Not (Me.SetPerformanceBooksHomeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetPerformanceBooksHomeCompleted(Me, New SetPerformanceBooksHomeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Timeout is an Integer, so the request carries it as an XML integer element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetServerFileTimeout", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetServerFileTimeout(ByVal Timeout As Integer, ByVal cert As String) As String
            ' The Integer is boxed into the Object array. Zero and negative values are sent as
            ' given, since no range check is made here.
            Dim results() As Object = Me.Invoke("SetServerFileTimeout", New Object() {Timeout, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Forwards the timeout and cert with Nothing for userState.
        ''' </summary>
        Public Overloads Sub SetServerFileTimeoutAsync(ByVal Timeout As Integer, ByVal cert As String)
            Me.SetServerFileTimeoutAsync(Timeout, cert, Nothing)
        End Sub
        
        ''' <summary>
        ''' Same values and order as the blocking SetServerFileTimeout, plus the state object.
        ''' </summary>
        Public Overloads Sub SetServerFileTimeoutAsync(ByVal Timeout As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.SetServerFileTimeoutOperationCompleted Is Nothing) Then
                Me.SetServerFileTimeoutOperationCompleted = AddressOf Me.OnSetServerFileTimeoutOperationCompleted
            End If
            ' The boxed Timeout and cert form the request in declaration order.
            Me.InvokeAsync("SetServerFileTimeout", New Object() {Timeout, cert}, Me.SetServerFileTimeoutOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetServerFileTimeoutOperationCompleted(ByVal arg As Object)
            ' Raises SetServerFileTimeoutCompleted only when handlers exist.
            If (Not (Me.SetServerFileTimeoutCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SetServerFileTimeoutCompleted(Me, New SetServerFileTimeoutCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' UseCompression is a Boolean and is written as an XML boolean element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetUseCompression", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetUseCompression(ByVal UseCompression As Boolean, ByVal cert As String) As String
            ' The Boolean is boxed into the argument array ahead of cert, matching the signature
            ' order.
            Dim results() As Object = Me.Invoke("SetUseCompression", New Object() {UseCompression, cert})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Passes the flag and cert through with Nothing as userState.
        ''' </summary>
        Public Overloads Sub SetUseCompressionAsync(ByVal UseCompression As Boolean, ByVal cert As String)
            Me.SetUseCompressionAsync(UseCompression, cert, Nothing)
        End Sub
        
        Public Overloads Sub SetUseCompressionAsync(ByVal UseCompression As Boolean, ByVal cert As String, ByVal userState As Object)
            ' Lazy creation of the delegate keeps one instance per proxy for this operation.
            If (Me.SetUseCompressionOperationCompleted Is Nothing) Then
                Me.SetUseCompressionOperationCompleted = AddressOf Me.OnSetUseCompressionOperationCompleted
            End If
            ' The flag is sent as given; the proxy keeps no record of the setting.
            Me.InvokeAsync("SetUseCompression", New Object() {UseCompression, cert}, Me.SetUseCompressionOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetUseCompressionOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the server's reply to this setting change is discarded.
            If (Not (Me.SetUseCompressionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The result, any error, the cancelled flag and userState all reach the handler
                ' through SetUseCompressionCompleted.
                RaiseEvent SetUseCompressionCompleted(Me, New SetUseCompressionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
