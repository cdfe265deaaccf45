' Parses a server reply holding query XML: the constructor sets the separator and calls
' ParseValue, which maps null, blank or separator-free replies to [ERROR] text, splits on the
' separator and sets QueryXML on [OK] or ErrorMessage otherwise from the second field.
Namespace Parsers
    Public Class GetQuery
        Public ReturnType As ReturnTypes
        Public appSeparator As String
        Public QueryXML As String
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            Dim RetValues() As String
            Dim separator(1) As String

            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            separator(0) = appSeparator

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
            End If
            ' Placed after the null check because Trim would throw on Nothing; whitespace-only
            ' replies count as no response.
            If ReturnValue.Trim = "" Then
                ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
            End If
            If InStr(ReturnValue, appSeparator) = 0 Then
                ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
            End If

            RetValues = ReturnValue.Split(separator, System.StringSplitOptions.RemoveEmptyEntries)
            If RetValues.Length = 0 Then RetValues = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
            ' The match is against the whole first field, so "[OK] " with a trailing space is
            ' treated as an error.
            If RetValues(0) = "[OK]" Then
                ReturnType = ReturnTypes.OK
                If RetValues.GetUpperBound(0) >= 1 Then
                    QueryXML = RetValues(1)
                End If
            Else
                ReturnType = ReturnTypes.ERROR
                If RetValues.GetUpperBound(0) >= 1 Then
                    ' With no second field, ErrorMessage stays "" despite ReturnType ERROR.
                    ErrorMessage = "Server Error: " & RetValues(1)
                End If
            End If
        End Sub

    End Class
End Namespace
