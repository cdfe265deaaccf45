' Reads a numeric ID from a server reply: the constructor stores the separator before calling
' ParseValue, which normalises bad replies into [ERROR] text, splits on the separator and, when
' the first field is [OK], converts the second with CInt.
Namespace Parsers
    Public Class GetObjectIdFromPath
        Public ReturnType As ReturnTypes
        Public appSeparator As String
        Public ID As Integer
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            Dim RetValues() As String
            Dim separator(1) As String

            ErrorMessage = ""
            ' ID is left untouched here, so a reused instance that gets an error reply still holds
            ' the previous ID beside ReturnType ERROR.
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

            RetValues = ReturnValue.Split(separator, System.StringSplitOptions.RemoveEmptyEntries)
            If RetValues.Length = 0 Then RetValues = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
            If RetValues(0) = "[OK]" Then
                ReturnType = ReturnTypes.OK
                If RetValues.GetUpperBound(0) >= 1 Then
                    ' A non-numeric field makes CInt throw out of ParseValue; a fraction is
                    ' rounded, so "7.5" becomes 8.
                    ID = CInt(RetValues(1))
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
