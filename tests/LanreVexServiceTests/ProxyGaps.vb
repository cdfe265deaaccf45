' Test-side stop-gap: the proxy in 041 calls a CreateUserAsync overload with a userState that its files do not hold yet
' (LanreVexWebServices.29.vb). Delete this file once the proxy has it.
Namespace LanreVex
    Partial Public Class LanreVexWebServices
        Public Overloads Sub CreateUserAsync(ByVal UserName As String, ByVal FirstName As String, ByVal LastName As String, ByVal Description As String, ByVal Password As String, ByVal Email As String, ByVal UserType As String, ByVal AllowScheduling As String, ByVal AllowControlCenter As String, ByVal AllowVMI As String, ByVal IsDisabled As String, ByVal cert As String, ByVal userState As Object)
            Me.InvokeAsync("CreateUser", New Object() {UserName, FirstName, LastName, Description, Password, Email, UserType, AllowScheduling, AllowControlCenter, AllowVMI, IsDisabled, cert}, Nothing, userState)
        End Sub
    End Class
End Namespace
