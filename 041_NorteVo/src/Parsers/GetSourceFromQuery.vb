' Parses a server reply that names a source path and a source type: the constructor sets
' AppSeparator and calls ParseValue, which rewrites null, blank or separator-free replies as
' [ERROR] text, splits on the separator and, on [OK], reads the third and fourth fields while
' skipping the second.
Namespace Parsers
    Public Class GetSourceFromQuery
        Public ReturnType As ReturnTypes
        Public AppSeparator As String
        Public SourcePath As String
        Public SourceType As String
        Public ErrorMessage As String


        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            AppSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            Dim RetValues() As String
            Dim separator(1) As String

            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            separator(0) = AppSeparator

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" & AppSeparator & "Server Error, no response from the server"
            End If
            If ReturnValue.Trim = "" Then
                ReturnValue = "[ERROR]" & AppSeparator & "Server Error, no response from the server"
            End If
            If InStr(ReturnValue, AppSeparator) = 0 Then
                ReturnValue = "[ERROR]" & AppSeparator & "Invalid response from the Server [" & ReturnValue & "]"
            End If

            RetValues = ReturnValue.Split(separator, System.StringSplitOptions.RemoveEmptyEntries)
            If RetValues.Length = 0 Then RetValues = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
            If RetValues(0) = "[OK]" Then
                ReturnType = ReturnTypes.OK
                ' With "|" as separator, "[OK]|x|src/a|table" sets SourcePath "src/a" and
                ' SourceType "table"; because empty pieces are dropped, "[OK]||src/a|table" shifts
                ' them, giving SourcePath "table" and no SourceType.
                If RetValues.GetUpperBound(0) >= 2 Then
                    SourcePath = RetValues(2)
                End If
                If RetValues.GetUpperBound(0) >= 3 Then
                    SourceType = RetValues(3)
                End If

            Else
                ReturnType = ReturnTypes.ERROR
                If RetValues.GetUpperBound(0) >= 1 Then
                    ' Error replies keep the usual layout, so the detail is the second field, not
                    ' the third.
                    ErrorMessage = "Server Error: " & RetValues(1)
                End If
            End If
        End Sub

    End Class
End Namespace
