' Splits a server reply into a status and tab XML: New keeps the separator and calls ParseValue,
' which rewrites null, blank or separator-free replies as [ERROR] text, splits on the separator
' and stores the second field as TabsXML on [OK] or as error detail otherwise.
Namespace Parsers
    Public Class GetPerformanceBooksTabs
        Public ReturnType As ReturnTypes
        Public appSeparator As String
        Public TabsXML As String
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
            If ReturnValue.Trim = "" Then
                ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
            End If
            If InStr(ReturnValue, appSeparator) = 0 Then
                ' The raw reply is kept inside the brackets so it reaches ErrorMessage.
                ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
            End If

            RetValues = ReturnValue.Split(separator, System.StringSplitOptions.RemoveEmptyEntries)
            ' Reaching here needs a reply of separators only, such as "||" with "|" as separator,
            ' since RemoveEmptyEntries then leaves no pieces.
            If RetValues.Length = 0 Then RetValues = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
            If RetValues(0) = "[OK]" Then
                ReturnType = ReturnTypes.OK
                If RetValues.GetUpperBound(0) >= 1 Then
                    ' TabsXML is never cleared by ParseValue, so on a reused instance it keeps its
                    ' old text when this line is skipped.
                    TabsXML = RetValues(1)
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
