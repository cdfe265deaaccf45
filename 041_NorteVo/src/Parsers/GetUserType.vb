' Turns one server reply string into a status and a user type. The constructor stores the
' separator and then calls ParseValue. ParseValue splits the reply, sets ReturnType from the first
' field, and puts the second field into UserType on success or into ErrorMessage on failure.
Option Strict On
Option Explicit On

Namespace Parsers
Public Class GetUserType

    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public UserType As String
    Public ErrorMessage As String
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Sub ParseValue(ByVal ReturnValue As String)
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Dim Parts() As String
        Dim Spacer(1) As String
        Spacer(0) = appSeparator
        If ReturnValue Is Nothing Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If ReturnValue.Trim = "" Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        ' A reply without the separator is wrapped as an error, joined with appSeparator so
        ' that its message reaches ErrorMessage.
        If InStr(ReturnValue, appSeparator) = 0 Then ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        Parts = ReturnValue.Split(Spacer, StringSplitOptions.RemoveEmptyEntries)
        If Parts.Length = 0 Then Parts = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        ' The status test is case-sensitive. With separator '|', '[OK]|Admin' gives UserType
        ' 'Admin', while '[ok]|Admin' goes to the error branch and ErrorMessage becomes 'Server
        ' Error: Admin'.
        If Parts(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            If Parts.GetUpperBound(0) >= 1 Then UserType = Parts(1)
        Else
            ReturnType = ReturnTypes.ERROR
            If Parts.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " & Parts(1)
        End If
    End Sub

End Class
End Namespace
