Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace LanreVex
    
    Partial Public Class LanreVexWebServices
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserId", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserId(ByVal UserName As String, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("GetUserId", New Object() {UserName, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserIdAsync(ByVal UserName As String, ByVal cert As String)
            Me.GetUserIdAsync(UserName, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserIdAsync(ByVal UserName As String, ByVal cert As String, ByVal userState As Object)
            If (Me.GetUserIdOperationCompleted Is Nothing) Then
                Me.GetUserIdOperationCompleted = AddressOf Me.OnGetUserIdOperationCompleted
            End If
            Me.InvokeAsync("GetUserId", New Object() {UserName, cert}, Me.GetUserIdOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserIdOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserIdCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserIdCompleted(Me, New GetUserIdCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://tempuri.org/GetUserName", RequestNamespace:="http://tempuri.org/", ResponseNamespace:="http://tempuri.org/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function GetUserName(ByVal UserId As Integer, ByVal cert As String) As String
            Dim results() As Object = Me.Invoke("GetUserName", New Object() {UserId, cert})
            Return CType(results(0),String)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetUserNameAsync(ByVal UserId As Integer, ByVal cert As String)
            Me.GetUserNameAsync(UserId, cert, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetUserNameAsync(ByVal UserId As Integer, ByVal cert As String, ByVal userState As Object)
            If (Me.GetUserNameOperationCompleted Is Nothing) Then
                Me.GetUserNameOperationCompleted = AddressOf Me.OnGetUserNameOperationCompleted
            End If
            Me.InvokeAsync("GetUserName", New Object() {UserId, cert}, Me.GetUserNameOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetUserNameOperationCompleted(ByVal arg As Object)
            If (Not (Me.GetUserNameCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent GetUserNameCompleted(Me, New GetUserNameCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Overloads Sub CreateUserAsync(ByVal UserName As String, ByVal FirstName As String, ByVal LastName As String, ByVal Description As String, ByVal Password As String, ByVal Email As String, ByVal UserType As String, ByVal AllowScheduling As String, ByVal AllowControlCenter As String, ByVal AllowVMI As String, ByVal IsDisabled As String, ByVal cert As String, ByVal userState As Object)
            If (Me.CreateUserOperationCompleted Is Nothing) Then
                Me.CreateUserOperationCompleted = AddressOf Me.OnCreateUserOperationCompleted
            End If
            Me.InvokeAsync("CreateUser", New Object() {UserName, FirstName, LastName, Description, Password, Email, UserType, AllowScheduling, AllowControlCenter, AllowVMI, IsDisabled, cert}, Me.CreateUserOperationCompleted, userState)
        End Sub
        
        Private Sub OnCreateUserOperationCompleted(ByVal arg As Object)
            If (Not (Me.CreateUserCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent CreateUserCompleted(Me, New CreateUserCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
    End Class
    
End Namespace
