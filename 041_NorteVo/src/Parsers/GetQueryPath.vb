' Reduces a server reply to a status and a query path: New stores the separator and runs
' ParseValue, which rewrites missing or malformed replies as [ERROR] text, splits on the separator
' and reads the second field as QueryPath or as error detail.
Namespace Parsers
    Public Class GetQueryPath
        Public ReturnType As ReturnTypes
        Public appSeparator As String
        Public QueryPath As String
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            Dim RetValues() As String
            Dim separator(1) As String

            ' QueryPath is not reset, so a reused instance keeps its old path after an error
            ' reply.
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            separator(0) = appSeparator

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
            End If
            If ReturnValue.Trim = "" Then
                ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
            End If
            If InStr(ReturnValue, appSeparator) = 0 Then
                ' Bracketing the raw reply keeps it visible in ErrorMessage when the reply lacked
                ' the separator.
                ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
            End If

            ' Dropping empty pieces means "[OK]||q1" with "|" as separator still yields "q1", and
            ' "[OK]|" yields no QueryPath.
            RetValues = ReturnValue.Split(separator, System.StringSplitOptions.RemoveEmptyEntries)
            If RetValues.Length = 0 Then RetValues = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
            If RetValues(0) = "[OK]" Then
                ReturnType = ReturnTypes.OK
                If RetValues.GetUpperBound(0) >= 1 Then
                    QueryPath = RetValues(1)
                End If
            Else
                ReturnType = ReturnTypes.ERROR
                If RetValues.GetUpperBound(0) >= 1 Then
                    ' "[ERROR]|denied" gives "Server Error: denied".
                    ErrorMessage = "Server Error: " & RetValues(1)
                End If
            End If
        End Sub

    End Class
End Namespace
