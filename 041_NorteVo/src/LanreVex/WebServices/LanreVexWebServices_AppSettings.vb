' Calls a set of remote SOAP operations that read and write settings, addresses and identifiers,
' and offers each one in a blocking form and an event-based form built on the
' SoapHttpClientProtocol base class. A blocking method packs its arguments into an object array in
' declared order and passes it, with the operation name, to Invoke. It then casts the first
' returned element to its result type. Each pair of asynchronous overloads funnels into the
' overload that takes userState. That overload creates a completion delegate on first use, keeps
' it in a per-operation field and passes it to InvokeAsync, whose handler turns the library's
' completion arguments into an operation-specific event argument type and raises the matching
' Completed event. Every operation sends cert as the last element of its argument array.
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
        
        ''' <summary>
        ''' The attribute ties this method to its SOAP action and its request and response
        ''' namespaces. Because the style is document-literal wrapped, each parameter becomes a
        ''' child element of one wrapper element named after the operation, so renaming a parameter
        ''' changes the XML the service receives even if callers still compile.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetBlueSkyAnalyticsURL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetBlueSkyAnalyticsURL(ByVal BlueSkyAnalyticsURL As String, ByVal cert As String) As String
            ' Invoke uses the given name to find this method through reflection, reads the
            ' attribute above and the parameter list, serializes BlueSkyAnalyticsURL then cert,
            ' and blocks until the reply arrives. A SOAP fault or transport failure is raised here
            ' as an exception, not returned as a value.
            Dim results() As Object = Me.Invoke("SetBlueSkyAnalyticsURL", New Object() {BlueSkyAnalyticsURL, cert})
            ' results holds the return value first, followed by any out values. With no ByRef
            ' parameters it has a single element, and CType leaves a Nothing reply as Nothing for
            ' a String.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' With Nothing as userState, the completion event carries no caller token, so handlers
        ''' cannot tell overlapping calls of this operation apart from the event arguments alone.
        ''' </summary>
        Public Overloads Sub SetBlueSkyAnalyticsURLAsync(ByVal BlueSkyAnalyticsURL As String, ByVal cert As String)
            Me.SetBlueSkyAnalyticsURLAsync(BlueSkyAnalyticsURL, cert, Nothing)
        End Sub
        
        Public Overloads Sub SetBlueSkyAnalyticsURLAsync(ByVal BlueSkyAnalyticsURL As String, ByVal cert As String, ByVal userState As Object)
            ' The delegate is built only the first time this operation is started on this instance
            ' and is reused afterwards, so every later call routes to the same handler instead of
            ' allocating a new delegate.
            If (Me.SetBlueSkyAnalyticsURLOperationCompleted Is Nothing) Then
                Me.SetBlueSkyAnalyticsURLOperationCompleted = AddressOf Me.OnSetBlueSkyAnalyticsURLOperationCompleted
            End If
            ' InvokeAsync returns at once. When the exchange ends, the base class calls the stored
            ' delegate through the synchronization context captured at this call, which puts a UI
            ' caller's callback back on its own thread.
            Me.InvokeAsync("SetBlueSkyAnalyticsURL", New Object() {BlueSkyAnalyticsURL, cert}, Me.SetBlueSkyAnalyticsURLOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetBlueSkyAnalyticsURLOperationCompleted(ByVal arg As Object)
            ' SetBlueSkyAnalyticsURLCompletedEvent is the backing delegate Visual Basic generates
            ' for the event. When nothing is subscribed, the result is dropped without building
            ' event arguments, and any error is lost with it. Subscribe before starting the call,
            ' or the outcome is never seen.
            If (Not (Me.SetBlueSkyAnalyticsURLCompletedEvent) Is Nothing) Then
                ' InvokeAsync hands this callback an InvokeCompletedEventArgs typed as Object, so
                ' the cast recovers Results, Error, Cancelled and UserState. All four are copied
                ' across unchanged.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A failure is not thrown here. It travels in the Error argument of the event, so
                ' a handler has to check Error and Cancelled itself before it trusts Results.
                RaiseEvent SetBlueSkyAnalyticsURLCompleted(Me, New SetBlueSkyAnalyticsURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Same wrapped-literal binding as the analytics setter. Only the action, the wrapper
        ''' element name and the first parameter's element name differ.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetBlueSkyAnalyticsViewerURL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetBlueSkyAnalyticsViewerURL(ByVal BlueSkyAnalyticsViewerURL As String, ByVal cert As String) As String
            ' As in SetBlueSkyAnalyticsURL, the operation string, method name and parameter order
            ' must stay in step.
            Dim results() As Object = Me.Invoke("SetBlueSkyAnalyticsViewerURL", New Object() {BlueSkyAnalyticsViewerURL, cert})
            ' This class passes the string reply straight back without reading it. Any meaning of
            ' the reply is left to the caller.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' This overload only adds a Nothing userState and defers to the overload below, so
        ''' behavior changes belong there.
        ''' </summary>
        Public Overloads Sub SetBlueSkyAnalyticsViewerURLAsync(ByVal BlueSkyAnalyticsViewerURL As String, ByVal cert As String)
            Me.SetBlueSkyAnalyticsViewerURLAsync(BlueSkyAnalyticsViewerURL, cert, Nothing)
        End Sub
        
        Public Overloads Sub SetBlueSkyAnalyticsViewerURLAsync(ByVal BlueSkyAnalyticsViewerURL As String, ByVal cert As String, ByVal userState As Object)
            ' This delegate field is separate from the one used by SetBlueSkyAnalyticsURL. Each
            ' operation keeps its own field, so its completions never reach another operation's
            ' event.
            If (Me.SetBlueSkyAnalyticsViewerURLOperationCompleted Is Nothing) Then
                Me.SetBlueSkyAnalyticsViewerURLOperationCompleted = AddressOf Me.OnSetBlueSkyAnalyticsViewerURLOperationCompleted
            End If
            ' The array order here, BlueSkyAnalyticsViewerURL then cert, must match the
            ' synchronous form above, because both are serialized against the same method
            ' signature.
            Me.InvokeAsync("SetBlueSkyAnalyticsViewerURL", New Object() {BlueSkyAnalyticsViewerURL, cert}, Me.SetBlueSkyAnalyticsViewerURLOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetBlueSkyAnalyticsViewerURLOperationCompleted(ByVal arg As Object)
            ' If nothing is subscribed to SetBlueSkyAnalyticsViewerURLCompleted, the outcome is
            ' discarded, errors included, just as the analytics handler does.
            If (Not (Me.SetBlueSkyAnalyticsViewerURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args wrap the raw Results array, so the value a handler reads is the
                ' same element that the synchronous form returns from results(0).
                RaiseEvent SetBlueSkyAnalyticsViewerURLCompleted(Me, New SetBlueSkyAnalyticsViewerURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The binding differs from the other two setters only in the operation name that appears
        ''' in the action and wrapper element.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetBlueSkyControlCenterURL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetBlueSkyControlCenterURL(ByVal BlueSkyControlCenterURL As String, ByVal cert As String) As String
            ' As in SetBlueSkyAnalyticsURL, the operation string, method name and parameter order
            ' must stay in step.
            Dim results() As Object = Me.Invoke("SetBlueSkyControlCenterURL", New Object() {BlueSkyControlCenterURL, cert})
            ' The reply is cast to String without any check. Under Option Strict Off, a reply of
            ' another type would be converted or would fail only at run time.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SetBlueSkyControlCenterURLAsync(ByVal BlueSkyControlCenterURL As String, ByVal cert As String)
            ' Passes Nothing as userState, so a caller who needs to correlate concurrent requests
            ' should use the three-argument overload.
            Me.SetBlueSkyControlCenterURLAsync(BlueSkyControlCenterURL, cert, Nothing)
        End Sub
        
        Public Overloads Sub SetBlueSkyControlCenterURLAsync(ByVal BlueSkyControlCenterURL As String, ByVal cert As String, ByVal userState As Object)
            If (Me.SetBlueSkyControlCenterURLOperationCompleted Is Nothing) Then
                ' The handler is attached by AddressOf to this instance, so completions are raised
                ' from the same object whose method started the call.
                Me.SetBlueSkyControlCenterURLOperationCompleted = AddressOf Me.OnSetBlueSkyControlCenterURLOperationCompleted
            End If
            ' The arguments are {BlueSkyControlCenterURL, cert}, two elements in declared order,
            ' matching the request the synchronous method sends.
            Me.InvokeAsync("SetBlueSkyControlCenterURL", New Object() {BlueSkyControlCenterURL, cert}, Me.SetBlueSkyControlCenterURLOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetBlueSkyControlCenterURLOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetBlueSkyControlCenterURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised only when the check above finds a subscriber. An unhandled outcome
                ' produces no event args and no exception.
                RaiseEvent SetBlueSkyControlCenterURLCompleted(Me, New SetBlueSkyControlCenterURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The readers take only cert, so the request wrapper has a single child element and the
        ''' argument array is just {cert}.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetBlueSkyAnalyticsURL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBlueSkyAnalyticsURL(ByVal cert As String) As String
            ' This call blocks the calling thread for the whole round trip. Use the Async form
            ' when the caller must stay responsive.
            Dim results() As Object = Me.Invoke("GetBlueSkyAnalyticsURL", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetBlueSkyAnalyticsURLAsync(ByVal cert As String)
            ' Starts the read with no userState. The result arrives only through
            ' GetBlueSkyAnalyticsURLCompleted, never as a return value.
            Me.GetBlueSkyAnalyticsURLAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub GetBlueSkyAnalyticsURLAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetBlueSkyAnalyticsURLOperationCompleted Is Nothing) Then
                Me.GetBlueSkyAnalyticsURLOperationCompleted = AddressOf Me.OnGetBlueSkyAnalyticsURLOperationCompleted
            End If
            ' The one-element array mirrors the synchronous call, so both forms send the same SOAP
            ' body for the same cert.
            Me.InvokeAsync("GetBlueSkyAnalyticsURL", New Object() {cert}, Me.GetBlueSkyAnalyticsURLOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBlueSkyAnalyticsURLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBlueSkyAnalyticsURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event args are constructed per completion, so each handler call sees a fresh
                ' object holding only that call's results and error.
                RaiseEvent GetBlueSkyAnalyticsURLCompleted(Me, New GetBlueSkyAnalyticsURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetBlueSkyAnalyticsViewerURL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBlueSkyAnalyticsViewerURL(ByVal cert As String) As String
            ' The operation name must match the SoapDocumentMethodAttribute action above, because
            ' Invoke resolves this method's metadata by the name passed here.
            Dim results() As Object = Me.Invoke("GetBlueSkyAnalyticsViewerURL", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetBlueSkyAnalyticsViewerURLAsync(ByVal cert As String)
            Me.GetBlueSkyAnalyticsViewerURLAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub GetBlueSkyAnalyticsViewerURLAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetBlueSkyAnalyticsViewerURLOperationCompleted Is Nothing) Then
                Me.GetBlueSkyAnalyticsViewerURLOperationCompleted = AddressOf Me.OnGetBlueSkyAnalyticsViewerURLOperationCompleted
            End If
            ' userState is carried through InvokeAsync and returned unchanged as UserState in the
            ' completion event, which lets a handler match each reply to its request.
            Me.InvokeAsync("GetBlueSkyAnalyticsViewerURL", New Object() {cert}, Me.GetBlueSkyAnalyticsViewerURLOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBlueSkyAnalyticsViewerURLOperationCompleted(ByVal arg As Object)
            ' This check is the only guard on the event. Without a subscriber, the result of
            ' GetBlueSkyAnalyticsViewerURLAsync is dropped silently.
            If (Not (Me.GetBlueSkyAnalyticsViewerURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetBlueSkyAnalyticsViewerURLCompleted(Me, New GetBlueSkyAnalyticsViewerURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetBlueSkyControlCenterURL", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBlueSkyControlCenterURL(ByVal cert As String) As String
            ' Like the other readers, this one returns whatever string the service sends, and
            ' Nothing passes through as Nothing.
            Dim results() As Object = Me.Invoke("GetBlueSkyControlCenterURL", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetBlueSkyControlCenterURLAsync(ByVal cert As String)
            Me.GetBlueSkyControlCenterURLAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub GetBlueSkyControlCenterURLAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetBlueSkyControlCenterURLOperationCompleted Is Nothing) Then
                ' This field starts out as Nothing, and this check is the only place it is
                ' assigned, so the first Async call on an instance decides the delegate used from
                ' then on.
                Me.GetBlueSkyControlCenterURLOperationCompleted = AddressOf Me.OnGetBlueSkyControlCenterURLOperationCompleted
            End If
            Me.InvokeAsync("GetBlueSkyControlCenterURL", New Object() {cert}, Me.GetBlueSkyControlCenterURLOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBlueSkyControlCenterURLOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBlueSkyControlCenterURLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The repackaging is the same as for the other operations. Only the event and the
                ' event argument type are specific to GetBlueSkyControlCenterURL.
                RaiseEvent GetBlueSkyControlCenterURLCompleted(Me, New GetBlueSkyControlCenterURLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is the only operation here whose reply is Boolean rather than String.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/IsNorteNixCustomer", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function IsNorteNixCustomer(ByVal cert As String) As Boolean
            Dim results() As Object = Me.Invoke("IsNorteNixCustomer", New Object() {cert})
            ' CType turns results(0) into a Boolean. If results(0) were Nothing, Visual Basic
            ' conversion rules would give False, so an absent value reads the same as a negative
            ' answer.
            Return CType(results(0),Boolean)
        End Function
        
        Public Overloads Sub IsNorteNixCustomerAsync(ByVal cert As String)
            ' Starts IsNorteNixCustomer without blocking. The Boolean arrives through
            ' IsNorteNixCustomerCompleted.
            Me.IsNorteNixCustomerAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub IsNorteNixCustomerAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.IsNorteNixCustomerOperationCompleted Is Nothing) Then
                Me.IsNorteNixCustomerOperationCompleted = AddressOf Me.OnIsNorteNixCustomerOperationCompleted
            End If
            ' The request carries cert only, so the answer depends solely on that string and
            ' whatever the service holds.
            Me.InvokeAsync("IsNorteNixCustomer", New Object() {cert}, Me.IsNorteNixCustomerOperationCompleted, userState)
        End Sub
        
        Private Sub OnIsNorteNixCustomerOperationCompleted(ByVal arg As Object)
            If (Not (Me.IsNorteNixCustomerCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Handlers receive the Boolean inside Results, still boxed as Object. As with the
                ' other operations, they should check Error before using it.
                RaiseEvent IsNorteNixCustomerCompleted(Me, New IsNorteNixCustomerCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Setting comes first and cert last. For example, GetAppSettingsParameter("Timeout", c)
        ''' sends {"Timeout", c}, and the service receives the elements Setting and cert in that
        ''' order.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetAppSettingsParameter", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetAppSettingsParameter(ByVal Setting As String, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("GetAppSettingsParameter", New Object() {Setting, cert})
            ' The setting's value comes back as text. Any conversion to a number or flag is left
            ' to the caller.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetAppSettingsParameterAsync(ByVal Setting As String, ByVal cert As String)
            ' This overload defers to the userState overload with Nothing, keeping a single place
            ' that starts GetAppSettingsParameter asynchronously.
            Me.GetAppSettingsParameterAsync(Setting, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetAppSettingsParameterAsync(ByVal Setting As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetAppSettingsParameterOperationCompleted Is Nothing) Then
                Me.GetAppSettingsParameterOperationCompleted = AddressOf Me.OnGetAppSettingsParameterOperationCompleted
            End If
            ' Because both arguments are Strings, swapping Setting and cert here would still
            ' compile but would send the wrong values to the service.
            Me.InvokeAsync("GetAppSettingsParameter", New Object() {Setting, cert}, Me.GetAppSettingsParameterOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetAppSettingsParameterOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetAppSettingsParameterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised on the captured context, with the Setting lookup's reply in Results and
                ' any fault in Error.
                RaiseEvent GetAppSettingsParameterCompleted(Me, New GetAppSettingsParameterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This operation has the same shape as GetAppSettingsParameter and differs only in its
        ''' operation name, so choosing the wrong method sends the same lookup to a different remote
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetSystemSetting", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetSystemSetting(ByVal Setting As String, ByVal cert As String) As String
            ' The array is {Setting, cert}, identical in form to GetAppSettingsParameter. Only the
            ' name string decides which operation runs.
            Dim results() As Object = Me.Invoke("GetSystemSetting", New Object() {Setting, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetSystemSettingAsync(ByVal Setting As String, ByVal cert As String)
            Me.GetSystemSettingAsync(Setting, cert, Nothing)
        End Sub
        
        Public Overloads Sub GetSystemSettingAsync(ByVal Setting As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetSystemSettingOperationCompleted Is Nothing) Then
                Me.GetSystemSettingOperationCompleted = AddressOf Me.OnGetSystemSettingOperationCompleted
            End If
            ' The asynchronous request uses the same two-element array as the blocking form above.
            Me.InvokeAsync("GetSystemSetting", New Object() {Setting, cert}, Me.GetSystemSettingOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetSystemSettingOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetSystemSettingCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetSystemSettingCompleted(Me, New GetSystemSettingCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' GetBlueSkyHome and GetBlueSkyHomes differ by a single letter in both the method and the
        ''' operation name, so a slip in either string calls the other operation without any compile
        ''' error.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetBlueSkyHome", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBlueSkyHome(ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("GetBlueSkyHome", New Object() {cert})
            ' The reply is cast to String and returned as it comes. Nothing is cached, so each
            ' call makes a new round trip.
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetBlueSkyHomeAsync(ByVal cert As String)
            Me.GetBlueSkyHomeAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub GetBlueSkyHomeAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetBlueSkyHomeOperationCompleted Is Nothing) Then
                Me.GetBlueSkyHomeOperationCompleted = AddressOf Me.OnGetBlueSkyHomeOperationCompleted
            End If
            ' Only cert is sent. The singular and plural forms differ only in the operation name
            ' passed here.
            Me.InvokeAsync("GetBlueSkyHome", New Object() {cert}, Me.GetBlueSkyHomeOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBlueSkyHomeOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBlueSkyHomeCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetBlueSkyHomeCompleted(Me, New GetBlueSkyHomeCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetBlueSkyHomes", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetBlueSkyHomes(ByVal cert As String) As String
            ' The reply is one String even though the name is plural. This class does not split it
            ' or parse it.
            Dim results() As Object = Me.Invoke("GetBlueSkyHomes", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetBlueSkyHomesAsync(ByVal cert As String)
            Me.GetBlueSkyHomesAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub GetBlueSkyHomesAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetBlueSkyHomesOperationCompleted Is Nothing) Then
                Me.GetBlueSkyHomesOperationCompleted = AddressOf Me.OnGetBlueSkyHomesOperationCompleted
            End If
            ' This uses its own delegate field, separate from GetBlueSkyHome, so the two events
            ' can be subscribed independently.
            Me.InvokeAsync("GetBlueSkyHomes", New Object() {cert}, Me.GetBlueSkyHomesOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetBlueSkyHomesOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetBlueSkyHomesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetBlueSkyHomesCompleted(Me, New GetBlueSkyHomesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetConnectionInformation", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetConnectionInformation(ByVal cert As String) As String
            ' The connection details arrive as a single string, and this class does not parse or
            ' validate them.
            Dim results() As Object = Me.Invoke("GetConnectionInformation", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetConnectionInformationAsync(ByVal cert As String)
            Me.GetConnectionInformationAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub GetConnectionInformationAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetConnectionInformationOperationCompleted Is Nothing) Then
                Me.GetConnectionInformationOperationCompleted = AddressOf Me.OnGetConnectionInformationOperationCompleted
            End If
            ' The request carries cert alone, as in the synchronous GetConnectionInformation.
            Me.InvokeAsync("GetConnectionInformation", New Object() {cert}, Me.GetConnectionInformationOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetConnectionInformationOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetConnectionInformationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetConnectionInformationCompleted(Me, New GetConnectionInformationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUniqueId", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUniqueId(ByVal cert As String) As String
            ' Each call is a separate request and nothing is stored on this instance, so repeated
            ' calls reach the service every time.
            Dim results() As Object = Me.Invoke("GetUniqueId", New Object() {cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub GetUniqueIdAsync(ByVal cert As String)
            Me.GetUniqueIdAsync(cert, Nothing)
        End Sub
        
        Public Overloads Sub GetUniqueIdAsync(ByVal cert As String, ByVal userState As Object)
            If (Me.GetUniqueIdOperationCompleted Is Nothing) Then
                Me.GetUniqueIdOperationCompleted = AddressOf Me.OnGetUniqueIdOperationCompleted
            End If
            ' Overlapping GetUniqueIdAsync calls share one handler and one event, so distinct
            ' userState values are how a handler tells their replies apart.
            Me.InvokeAsync("GetUniqueId", New Object() {cert}, Me.GetUniqueIdOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUniqueIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUniqueIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUniqueIdCompleted(Me, New GetUniqueIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is the only operation here with three arguments: key, value, then cert.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/SetAppSettingsParameter", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function SetAppSettingsParameter(ByVal key As String, ByVal value As String, ByVal cert As String) As String
            ' For example, SetAppSettingsParameter("Mode", "On", c) sends {"Mode", "On", c}. Since
            ' all three are Strings, swapping key and value would still compile but would write
            ' the wrong entry.
            Dim results() As Object = Me.Invoke("SetAppSettingsParameter", New Object() {key, value, cert})
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub SetAppSettingsParameterAsync(ByVal key As String, ByVal value As String, ByVal cert As String)
            ' This overload passes Nothing as userState and adds no behavior of its own.
            Me.SetAppSettingsParameterAsync(key, value, cert, Nothing)
        End Sub
        
        Public Overloads Sub SetAppSettingsParameterAsync(ByVal key As String, ByVal value As String, ByVal cert As String, ByVal userState As Object)
            If (Me.SetAppSettingsParameterOperationCompleted Is Nothing) Then
                Me.SetAppSettingsParameterOperationCompleted = AddressOf Me.OnSetAppSettingsParameterOperationCompleted
            End If
            ' The three-element array must keep the same order as the synchronous form, or the
            ' asynchronous write would send different values from the blocking one.
            Me.InvokeAsync("SetAppSettingsParameter", New Object() {key, value, cert}, Me.SetAppSettingsParameterOperationCompleted, userState)
        End Sub
        
        Private Sub OnSetAppSettingsParameterOperationCompleted(ByVal arg As Object)
            If (Not (Me.SetAppSettingsParameterCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The last handler in the class follows the same pattern: the reply of
                ' SetAppSettingsParameter reaches subscribers only through this event, with any
                ' failure held in Error.
                RaiseEvent SetAppSettingsParameterCompleted(Me, New SetAppSettingsParameterCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
