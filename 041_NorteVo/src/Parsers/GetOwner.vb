' Holds two parsers for server replies about an owner. GetOwner uses the [OK]/[ERROR] status
' layout and keeps the second field as Owner or as error text, while GetOwnerInfo reads an owner
' name and a numeric ID with no status field. Each constructor sets the separator before calling
' its own ParseValue, and both parsers first rewrite null, blank or separator-free replies into an
' [ERROR] reply.
Namespace Parsers
    Public Class GetOwner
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

            ' Owner is not reset here, so a reused instance keeps an earlier name when a later
            ' reply is an error.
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
            ' Only a reply consisting solely of separators splits into nothing; it is then treated
            ' as an invalid response.
            If RetValues.Length = 0 Then RetValues = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
            If RetValues(0) = "[OK]" Then
                ReturnType = ReturnTypes.OK
                If RetValues.GetUpperBound(0) >= 1 Then
                    Owner = RetValues(1)
                End If
            Else
                ReturnType = ReturnTypes.ERROR
                If RetValues.GetUpperBound(0) >= 1 Then
                    ' "[ERROR]|no such user" gives "Server Error: no such user"; any first field
                    ' other than [OK] takes this branch.
                    ErrorMessage = "Server Error: " & RetValues(1)
                End If
            End If
        End Sub

    End Class

    ''' <summary>
    ''' Parses a reply of the form owner, separator, numeric ID. No status field is read, and
    ''' ReturnType is set to ERROR when the second field is not numeric.
    ''' </summary>
    Public Class GetOwnerInfo
        Public ReturnType As ReturnTypes
        Public appSeparator As String
        Public Owner As String
        Public OwnerId As Integer
        Public ErrorMessage As String


        ''' <summary>
        ''' The separator must be set first because ParseValue reads it for both the rewrites and
        ''' the split.
        ''' </summary>
        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            Dim RetValues() As String
            Dim separator(1) As String

            ' Defaults of "" and -1 remain when the reply has fewer than two fields. The
            ' substituted error texts join [ERROR] with the separator, so they are reported as ERROR.
            Owner = ""
            OwnerId = -1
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
            ' An empty split result has upper bound -1, so this block is skipped and the defaults
            ' remain; fields after the second are ignored.
            If RetValues.GetUpperBound(0) >= 1 Then
                ' A second field that is not numeric, for example an error message, is
                ' reported as ERROR.
                If IsNumeric(RetValues(1)) Then
                    ' With "|" as separator, "admin|42" gives Owner "admin" and OwnerId 42.
                    Owner = RetValues(0)
                    ' IsNumeric also accepts forms such as "7.6", which CInt rounds, so OwnerId
                    ' would become 8.
                    OwnerId = CInt(RetValues(1))
                Else
                    ReturnType = ReturnTypes.ERROR
                    ErrorMessage = "Server Error: " & RetValues(1)
                End If
            End If
        End Sub

    End Class
End Namespace
