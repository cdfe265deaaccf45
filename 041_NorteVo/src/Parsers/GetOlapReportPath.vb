' Parses a server reply into a status and a report path: New keeps the separator and calls
' ParseValue, which rewrites missing or malformed replies as [ERROR] text, splits on the separator
' and reads the second field as ReportPath on [OK] or as error detail otherwise.
Namespace Parsers
    Public Class GetOlapReportPath
        Public ReturnType As ReturnTypes
        Public appSeparator As String
        Public ReportPath As String
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            Dim RetValues() As String
            Dim separator(1) As String

            ' ReportPath is not cleared, so on a reused instance it survives an error reply.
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
                ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
            End If

            RetValues = ReturnValue.Split(separator, System.StringSplitOptions.RemoveEmptyEntries)
            ' Only a reply of separators alone, such as "||" with "|" as separator, splits into
            ' nothing and takes this fallback.
            If RetValues.Length = 0 Then RetValues = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
            If RetValues(0) = "[OK]" Then
                ReturnType = ReturnTypes.OK
                If RetValues.GetUpperBound(0) >= 1 Then
                    ReportPath = RetValues(1)
                End If
            Else
                ReturnType = ReturnTypes.ERROR
                If RetValues.GetUpperBound(0) >= 1 Then
                    ' "[ERROR]|not found" gives "Server Error: not found".
                    ErrorMessage = "Server Error: " & RetValues(1)
                End If
            End If
        End Sub


    End Class
End Namespace
