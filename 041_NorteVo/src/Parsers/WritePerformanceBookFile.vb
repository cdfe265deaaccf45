' Turns the reply to a performance book file write into a status and a boolean Value. The
' constructor stores the separator and calls ParseValue, which reads field 0 as the status and
' field 1 as the boolean result or the error text.
Option Strict On
Option Explicit On

Namespace Parsers
Public Class WritePerformanceBookFile
#Region "Props"
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public Value As Boolean
    Public ErrorMessage As String
#End Region
#Region "Admin Functions"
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
        If InStr(ReturnValue, appSeparator) = 0 Then ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        ' A reply made only of separators leaves Parts empty, so it is read as an invalid response.
        Parts = ReturnValue.Split(Spacer, StringSplitOptions.RemoveEmptyEntries)
        If Parts.Length = 0 Then Parts = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        If Parts(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            If Parts.GetUpperBound(0) >= 1 Then
                ' Only 'TRUE' in any letter case gives True, so '[OK]|yes' with separator '|'
                ' gives False. A reply of '[OK]' with no separator is rewritten to an error, which
                ' leaves Value unchanged.
                If Parts(1).ToUpper = "TRUE" Then
                    Value = True
                Else
                    Value = False
                End If
            End If
        Else
            ' Any status text other than '[OK]', such as '[WARN]', also counts as an error.
            ReturnType = ReturnTypes.ERROR
            If Parts.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " & Parts(1)
        End If
    End Sub
#End Region
End Class
End Namespace
