' Reads the reply to a save request, which succeeds only when the whole reply is '[OK]' in any
' letter case. Any other reply sets ReturnType to ERROR, and ParseValue splits it on appSeparator
' and takes the second field as the message.
Option Strict On
Option Explicit On

Namespace Parsers
Public Class SaveQuery
#Region "Props"
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public ErrorMessage As String
#End Region
#Region "Admin Functions"
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    ''' <summary>
    ''' ParseValue(string ReturnValue)
    ''' </summary>
    Sub ParseValue(ByVal ReturnValue As String)
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Dim Parts() As String
        Dim Spacer(1) As String
        Spacer(0) = appSeparator
        If ReturnValue Is Nothing Then ReturnValue = "[ERROR]-Server Error, no response from the server"
        If ReturnValue.Trim = "" Then ReturnValue = "[ERROR]-Server Error, no response from the server"
        If ReturnValue.ToUpper = "[OK]" Then
            ReturnType = ReturnTypes.OK
        Else
            Parts = ReturnValue.Split(Spacer, StringSplitOptions.RemoveEmptyEntries)
            ReturnType = ReturnTypes.ERROR
            ' With fewer than two fields the whole reply becomes the message, so 'failed' gives
            ' ErrorMessage 'failed' without the 'Server Error: ' prefix.
            If Parts.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " & Parts(1) Else ErrorMessage = ReturnValue
        End If
    End Sub
#End Region
End Class
End Namespace
