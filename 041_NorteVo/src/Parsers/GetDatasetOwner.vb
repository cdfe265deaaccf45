' Turns a raw server reply into a status and a dataset owner name: the constructor stores the
' separator and calls ParseValue, which rewrites a missing, blank or separator-free reply as
' [ERROR] text, splits it on the separator and fills Owner or ErrorMessage from the second field.
Namespace Parsers
    Public Class GetDatasetOwner
        Public ReturnType As ReturnTypes
        Public appSeparator As String
        Public Owner As String
        Public ErrorMessage As String


        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            Dim RetValues() As String
            Dim separator(1) As String

            ErrorMessage = ""
            ' Owner is cleared so that a repeated call on the same instance never reports a name
            ' from an earlier reply.
            Owner = Nothing
            ReturnType = ReturnTypes.OK

            separator(0) = appSeparator

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
            End If
            If ReturnValue.Trim = "" Then
                ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
            End If
            If InStr(ReturnValue, appSeparator) = 0 Then
                ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
            End If

            ' Empty pieces are dropped: with "|" as separator, "[OK]||admin" still gives "admin",
            ' while "[OK]|" gives one field and leaves Owner as Nothing.
            RetValues = ReturnValue.Split(separator, System.StringSplitOptions.RemoveEmptyEntries)
            If RetValues.Length = 0 Then RetValues = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
            If RetValues(0) = "[OK]" Then
                ReturnType = ReturnTypes.OK
                If RetValues.GetUpperBound(0) >= 1 Then
                    Owner = RetValues(1)
                End If
            Else
                ReturnType = ReturnTypes.ERROR
                If RetValues.GetUpperBound(0) >= 1 Then
                    ErrorMessage = "Server Error: " & RetValues(1)
                End If
            End If
        End Sub

    End Class
End Namespace
