' Calls two operations of a SOAP web service, RegisterOnline and TestConnectivity, through the
' VelvaVia proxy class built on SoapHttpClientProtocol. Each operation can be called in three
' ways: blocking, as a Begin/End pair, or as a fire-and-forget Async call that reports back
' through a completion event. In the Async path, the proxy hands a lazily created callback to
' InvokeAsync. That callback wraps the service's results array in an event-args class whose Result
' property returns element 0 as a string. The proxy also switches default credentials on or off
' depending on whether the endpoint URL points at localhost.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols

Namespace WebReference
    
    ''' <summary>
    ''' Client proxy: each public method sends a SOAP request to the endpoint currently held in Url.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="VelvaViaSoap", [Namespace]:="http://tempuri.org/VelvaVia/VelvaVia")>  _
    Public Class VelvaVia
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created the first time RegisterOnlineAsync runs and reused by every later call.
        ''' </summary>
        Private RegisterOnlineOperationCompleted As System.Threading.SendOrPostCallback
        
        Private TestConnectivityOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor turned default credentials on by itself. The Url setter
        ''' then knows it may turn them off again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            ' The starting endpoint comes from application settings; callers can change it later
            ' through Url.
            Me.Url = My.MySettings.Default.GarvaBex_WebReference_VelvaVia
            ' For example, a URL with host localhost and port 8080 turns default credentials on
            ' without counting as the caller's choice. Any other URL sets the flag to true, so
            ' later Url changes leave the credentials alone.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are turned off only when all three hold: the current URL is local,
                ' the constructor set them, and the new URL is not local. Moving from
                ' localhost:8080 to a remote host drops them. MyBase.Url must be read here, before
                ' the assignment below overwrites it.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment, even False, counts as explicit, so the Url setter stops
                ' adjusting credentials from then on.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event RegisterOnlineCompleted As RegisterOnlineCompletedEventHandler
        
        Public Event TestConnectivityCompleted As TestConnectivityCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/VelvaVia/VelvaVia/RegisterOnline", RequestNamespace:="http://tempuri.org/VelvaVia/VelvaVia", ResponseNamespace:="http://tempuri.org/VelvaVia/VelvaVia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function RegisterOnline(ByVal GenericText As String) As String
            ' Invoke sends GenericText as a wrapped literal request and blocks until the reply
            ' arrives. The single return value comes back in element 0.
            Dim results() As Object = Me.Invoke("RegisterOnline", New Object() {GenericText})
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Pass the returned IAsyncResult to EndRegisterOnline, which waits if needed and then
        ''' returns the string or rethrows the call's error.
        ''' </summary>
        Public Function BeginRegisterOnline(ByVal GenericText As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("RegisterOnline", New Object() {GenericText}, callback, asyncState)
        End Function
        
        Public Function EndRegisterOnline(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub RegisterOnlineAsync(ByVal GenericText As String)
            Me.RegisterOnlineAsync(GenericText, Nothing)
        End Sub
        
        Public Overloads Sub RegisterOnlineAsync(ByVal GenericText As String, ByVal userState As Object)
            ' The delegate is built once and kept in the field so repeated calls don't allocate a
            ' new one.
            If (Me.RegisterOnlineOperationCompleted Is Nothing) Then
                Me.RegisterOnlineOperationCompleted = AddressOf Me.OnRegisterOnlineOperationCompleted
            End If
            ' InvokeAsync returns at once. When the call finishes, the base class invokes the
            ' callback with InvokeCompletedEventArgs, passing userState along so a handler can
            ' tell overlapping calls apart.
            Me.InvokeAsync("RegisterOnline", New Object() {GenericText}, Me.RegisterOnlineOperationCompleted, userState)
        End Sub
        
        Private Sub OnRegisterOnlineOperationCompleted(ByVal arg As Object)
            ' With no subscriber, the result and any error are dropped.
            If (Not (Me.RegisterOnlineCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent RegisterOnlineCompleted(Me, New RegisterOnlineCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/VelvaVia/VelvaVia/TestConnectivity", RequestNamespace:="http://tempuri.org/VelvaVia/VelvaVia", ResponseNamespace:="http://tempuri.org/VelvaVia/VelvaVia", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function TestConnectivity() As String
            ' New Object(-1) {} is an empty array because this operation takes no parameters.
            Dim results() As Object = Me.Invoke("TestConnectivity", New Object(-1) {})
            Return CType(results(0),String)
        End Function
        
        Public Function BeginTestConnectivity(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Same Begin/End contract as RegisterOnline: EndTestConnectivity must receive this
            ' IAsyncResult.
            Return Me.BeginInvoke("TestConnectivity", New Object(-1) {}, callback, asyncState)
        End Function
        
        Public Function EndTestConnectivity(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        Public Overloads Sub TestConnectivityAsync()
            Me.TestConnectivityAsync(Nothing)
        End Sub
        
        Public Overloads Sub TestConnectivityAsync(ByVal userState As Object)
            ' Lazily created and reused, like the RegisterOnline callback.
            If (Me.TestConnectivityOperationCompleted Is Nothing) Then
                Me.TestConnectivityOperationCompleted = AddressOf Me.OnTestConnectivityOperationCompleted
            End If
            Me.InvokeAsync("TestConnectivity", New Object(-1) {}, Me.TestConnectivityOperationCompleted, userState)
        End Sub
        
        Private Sub OnTestConnectivityOperationCompleted(ByVal arg As Object)
            ' Raises TestConnectivityCompleted with the results, error, cancel flag and userState
            ' copied from the base class's arguments.
            If (Not (Me.TestConnectivityCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent TestConnectivityCompleted(Me, New TestConnectivityCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Cancels a pending Async call that was started with the same userState object.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class RegisterOnlineCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the service's return values as delivered; element 0 is the string response.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly, namely the proxy's completion handler, constructs
        ''' it.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Throws if the call failed or was cancelled, so check Error and Cancelled before
                ' reading Result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class TestConnectivityCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same layout as RegisterOnlineCompletedEventArgs: element 0 holds the TestConnectivity
        ''' reply.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As String
            Get
                ' Rethrows the stored error, or reports cancellation, before any result is
                ' returned.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),String)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Handler signature for RegisterOnlineCompleted; e.Result gives the reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub RegisterOnlineCompletedEventHandler(ByVal sender As Object, ByVal e As RegisterOnlineCompletedEventArgs)
    
    ''' <summary>
    ''' Handler signature for TestConnectivityCompleted; e.Result gives the reply.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.1433")>  _
    Public Delegate Sub TestConnectivityCompletedEventHandler(ByVal sender As Object, ByVal e As TestConnectivityCompletedEventArgs)
    
End Namespace
