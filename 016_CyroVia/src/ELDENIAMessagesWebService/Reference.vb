' Client proxy for the SOAP operation ELDENIAMessages, which takes two strings and returns an
' array of objects. The synchronous call goes through Invoke. The asynchronous call goes through
' InvokeAsync, whose callback raises ELDENIAMessagesCompleted with an args object that unwraps the
' same array. The endpoint comes from application settings. Default credentials are switched on
' automatically when the endpoint is localhost on a port of 1024 or above, and a flag tracks
' whether a caller set them explicitly so that changing Url does not override that choice.
Option Strict Off
Option Explicit On

Imports System
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace ELDENIAMessagesWebService
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="ELDENIAMessageClassSoap", [Namespace]:="http://tempuri.org/ELDENIAMessages/ELDENIAMessageClass"),  _
     System.Xml.Serialization.XmlIncludeAttribute(GetType(Object()))>  _
    Public Class ELDENIAMessageClass
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first asynchronous call and reused for later ones.
        ''' </summary>
        Private ELDENIAMessagesOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller assigns UseDefaultCredentials, or when the starting endpoint is not
        ''' local. Only the Url setter consults it.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.CyroVia_ELDENIAMessagesWebService_ELDENIAMessageClass
            ' For example, host localhost with port 8080 counts as local, so default credentials
            ' are sent. The same host on the default HTTP port 80 does not count.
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
                ' Default credentials are turned off only when all three hold: the old endpoint
                ' was local, they were set automatically rather than by a caller, and the new
                ' endpoint is not local.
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
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event ELDENIAMessagesCompleted As ELDENIAMessagesCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/ELDENIAMessages/ELDENIAMessageClass/ELDENIAMessages", RequestNamespace:="http://tempuri.org/ELDENIAMessages/ELDENIAMessageClass", ResponseNamespace:="http://tempuri.org/ELDENIAMessages/ELDENIAMessageClass", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function ELDENIAMessages(ByVal AppId As String, ByVal LiveOrTrial As String) As Object()
            ' Invoke returns the response parts, and element 0 is the operation's return value,
            ' cast to an object array.
            Dim results() As Object = Me.Invoke("ELDENIAMessages", New Object() {AppId, LiveOrTrial})
            Return CType(results(0),Object())
        End Function
        
        '''<remarks/>
        Public Overloads Sub ELDENIAMessagesAsync(ByVal AppId As String, ByVal LiveOrTrial As String)
            Me.ELDENIAMessagesAsync(AppId, LiveOrTrial, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub ELDENIAMessagesAsync(ByVal AppId As String, ByVal LiveOrTrial As String, ByVal userState As Object)
            ' Binding the callback once keeps a single delegate instance for every InvokeAsync
            ' call.
            If (Me.ELDENIAMessagesOperationCompleted Is Nothing) Then
                Me.ELDENIAMessagesOperationCompleted = AddressOf Me.OnELDENIAMessagesOperationCompleted
            End If
            Me.InvokeAsync("ELDENIAMessages", New Object() {AppId, LiveOrTrial}, Me.ELDENIAMessagesOperationCompleted, userState)
        End Sub
        
        Private Sub OnELDENIAMessagesOperationCompleted(ByVal arg As Object)
            ' ELDENIAMessagesCompletedEvent is the backing field Visual Basic creates for the
            ' event, so nothing is raised when no handler is attached.
            If (Not (Me.ELDENIAMessagesCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ELDENIAMessagesCompleted(Me, New ELDENIAMessagesCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Nothing or an empty string gives False. Any other string is parsed by System.Uri, which
        ''' throws UriFormatException for a malformed or relative address.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            ' The host must be literally localhost, in any letter case. A loopback IP address, or
            ' a port below 1024, gives False.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927")>  _
    Public Delegate Sub ELDENIAMessagesCompletedEventHandler(ByVal sender As Object, ByVal e As ELDENIAMessagesCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.4927"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class ELDENIAMessagesCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' Keeps the whole response array. Result later unwraps element 0 only.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Object()
            Get
                ' Throws if the call failed or was cancelled, so Result is never read from a
                ' failed call's response.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),Object())
            End Get
        End Property
    End Class
    
End Namespace
