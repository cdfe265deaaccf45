' Turns the reply to a performance book attribute update into a status and a count of affected
' rows. The constructor stores the separator and calls ParseValue. ParseValue splits the reply on
' appSeparator, reads field 0 as the status, and reads field 1 as the count or the error text.
Option Strict On
Option Explicit On

Namespace Parsers
Public Class UpdatePerformanceBookAttributes
#Region "Props"
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public RowsAffected As Integer
    Public ErrorMessage As String
#End Region
#Region "Admin Functions"
    ''' <summary>
    ''' UpdatePerformanceBookAttributes(string ReturnValue, string BlueSkySeparator)
    ''' </summary>
    ''' <param name="ReturnValue">String returned by the WebService function</param>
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
        If ReturnValue Is Nothing Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If ReturnValue.Trim = "" Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If InStr(ReturnValue, appSeparator) = 0 Then ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        ' RemoveEmptyEntries drops blank fields. A reply made only of separators leaves Parts
        ' empty, so it is read as an invalid response.
        Parts = ReturnValue.Split(Spacer, StringSplitOptions.RemoveEmptyEntries)
        If Parts.Length = 0 Then Parts = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        If Parts(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            If Parts.GetUpperBound(0) >= 1 Then
                ' RowsAffected changes only for numeric text. With separator '|', '[OK]|3' gives
                ' 3, while '[OK]|none' leaves it at its previous value, which is 0 on a new
                ' instance. CInt rounds a decimal such as '2.5' to the nearest even whole number,
                ' 2.
                If IsNumeric(Parts(1)) Then
                    RowsAffected = CInt(Parts(1))
                End If
            End If
        Else
            ReturnType = ReturnTypes.ERROR
            If Parts.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " & Parts(1)
        End If
    End Sub
#End Region
End Class
End Namespace
