' Parsers that turn one server reply string into typed result fields. Each class takes the reply
' and a separator in its constructor, stores the separator in appSeparator, then calls ParseValue,
' which fills ReturnType, ErrorMessage and, in all classes but CreateFolder, a result field (Value
' or an Integer id). Except in CreateFolder, a reply is read as a status field, "[OK]" or anything
' else, followed by one payload field. Missing, blank or separator-free replies are rewritten as
' an [ERROR] reply before splitting, so they reach the error branch. ParseValue can be called
' again on the same object and reads appSeparator each time.
Namespace Parsers
''' <summary>
''' Holds the outcome of one parsed reply. The caller reads the public fields after construction,
''' and any later ParseValue call overwrites them.
''' </summary>
Public Class AddUserRoleToProfile
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public Value As Boolean
    Public ErrorMessage As String
    ''' <summary>
    ''' appSeparator is assigned before ParseValue runs because ParseValue builds both its delimiter
    ''' and its substitute error replies from it.
    ''' </summary>
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Public Sub ParseValue(ByVal ReturnValue As String)
        Dim ReturnData() As String
        Dim Delimiters(1) As String
        ' These are reset at the start so a repeated call does not keep an earlier message.
        ' ReturnType starts as OK, and both branches below set it again.
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Delimiters(0) = appSeparator
        ' Nothing is replaced first, so the Trim call in the next check never runs on Nothing.
        If ReturnValue Is Nothing Then
            ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        End If
        ' A reply of only whitespace, such as "   ", counts as no response.
        If ReturnValue.Trim = "" Then
            ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        End If
        ' A reply with no separator is wrapped as an error. The substituted texts join [ERROR]
        ' with appSeparator, so they split into the status and its message.
        If InStr(ReturnValue, appSeparator) = 0 Then
            ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        End If
        ' Empty fields are dropped, so with separator "|" the reply "[OK]||TRUE" still puts TRUE
        ' at index 1. A reply made only of separators leaves no entries, so it is read as an
        ' invalid response.
        ReturnData = ReturnValue.Split(Delimiters, StringSplitOptions.RemoveEmptyEntries)
        ' For example, with separator "|" the reply "||" ends here and gives ErrorMessage "Server
        ' Error: Invalid response from the Server [||]".
        If ReturnData.Length = 0 Then ReturnData = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        ' The status match is exact and case-sensitive, so "[ok]|TRUE" goes to the error branch
        ' with ErrorMessage "Server Error: TRUE". Fields after index 1 are ignored.
        If ReturnData(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            ' ParseValue never clears Value, so an [OK] reply with no second field leaves it
            ' unchanged: False on a fresh object, or whatever an earlier call set.
            If ReturnData.GetUpperBound(0) >= 1 Then
                ' The payload test ignores case, so "true" and "True" both give True. Any other
                ' text, such as "1" or "yes", gives False.
                If ReturnData(1).ToUpper = "TRUE" Then
                    Value = True
                Else
                    Value = False
                End If
            End If
        Else
            ReturnType = ReturnTypes.ERROR
            ' An error reply with no message, such as "[ERROR]|", splits to one field.
            ' ErrorMessage then stays empty while ReturnType is ERROR.
            If ReturnData.GetUpperBound(0) >= 1 Then
                ErrorMessage = "Server Error: " & ReturnData(1)
            End If
        End If
    End Sub
End Class
''' <summary>
''' Parses the same way as AddUserRoleToProfile. An [OK] reply sets Value from whether the second
''' field reads TRUE in any case, and anything else sets ReturnType to ERROR.
''' </summary>
Public Class AddUserToRole
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public Value As Boolean
    Public ErrorMessage As String
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Public Sub ParseValue(ByVal ReturnValue As String)
        Dim ReturnData() As String
        Dim Delimiters(1) As String
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Delimiters(0) = appSeparator
        If ReturnValue Is Nothing Then
            ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        End If
        If ReturnValue.Trim = "" Then
            ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        End If
        ' For example, with separator "|" the reply "Done" becomes "[ERROR]|Invalid response from
        ' the Server [Done]". That yields ErrorMessage "Server Error: Invalid response from the
        ' Server [Done]".
        If InStr(ReturnValue, appSeparator) = 0 Then
            ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        End If
        ReturnData = ReturnValue.Split(Delimiters, StringSplitOptions.RemoveEmptyEntries)
        If ReturnData.Length = 0 Then ReturnData = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        If ReturnData(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            If ReturnData.GetUpperBound(0) >= 1 Then
                If ReturnData(1).ToUpper = "TRUE" Then
                    Value = True
                Else
                    Value = False
                End If
            End If
        Else
            ReturnType = ReturnTypes.ERROR
            If ReturnData.GetUpperBound(0) >= 1 Then
                ErrorMessage = "Server Error: " & ReturnData(1)
            End If
        End If
    End Sub
End Class
''' <summary>
''' Parses the same status-and-payload reply and reports a Boolean Value for an [OK] status.
''' </summary>
Public Class AddWorldToRole
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public Value As Boolean
    Public ErrorMessage As String
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Public Sub ParseValue(ByVal ReturnValue As String)
        Dim ReturnData() As String
        Dim Delimiters(1) As String
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Delimiters(0) = appSeparator
        If ReturnValue Is Nothing Then
            ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        End If
        If ReturnValue.Trim = "" Then
            ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        End If
        If InStr(ReturnValue, appSeparator) = 0 Then
            ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        End If
        ReturnData = ReturnValue.Split(Delimiters, StringSplitOptions.RemoveEmptyEntries)
        If ReturnData.Length = 0 Then ReturnData = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        ' Any first field other than exactly "[OK]" is an error. For example, "[FAIL]|Role
        ' missing" gives ErrorMessage "Server Error: Role missing".
        If ReturnData(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            If ReturnData.GetUpperBound(0) >= 1 Then
                If ReturnData(1).ToUpper = "TRUE" Then
                    Value = True
                Else
                    Value = False
                End If
            End If
        Else
            ReturnType = ReturnTypes.ERROR
            If ReturnData.GetUpperBound(0) >= 1 Then
                ErrorMessage = "Server Error: " & ReturnData(1)
            End If
        End If
    End Sub
End Class
''' <summary>
''' Parses the same status-and-payload reply as the role classes, with the payload read as a
''' Boolean.
''' </summary>
Public Class ChangeUserPassword
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public Value As Boolean
    Public ErrorMessage As String
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Public Sub ParseValue(ByVal ReturnValue As String)
        Dim ReturnData() As String
        Dim Delimiters(1) As String
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Delimiters(0) = appSeparator
        If ReturnValue Is Nothing Then
            ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        End If
        If ReturnValue.Trim = "" Then
            ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        End If
        If InStr(ReturnValue, appSeparator) = 0 Then
            ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        End If
        ReturnData = ReturnValue.Split(Delimiters, StringSplitOptions.RemoveEmptyEntries)
        If ReturnData.Length = 0 Then ReturnData = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        If ReturnData(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            If ReturnData.GetUpperBound(0) >= 1 Then
                ' An [OK] reply whose payload is FALSE or any other text still leaves ReturnType
                ' as OK, so OK together with Value False is a possible outcome.
                If ReturnData(1).ToUpper = "TRUE" Then
                    Value = True
                Else
                    Value = False
                End If
            End If
        Else
            ReturnType = ReturnTypes.ERROR
            If ReturnData.GetUpperBound(0) >= 1 Then
                ErrorMessage = "Server Error: " & ReturnData(1)
            End If
        End If
    End Sub
End Class
''' <summary>
''' Success here is a reply that is exactly "[OK]" in any case, with no payload and no result field.
''' </summary>
Public Class CreateFolder
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public ErrorMessage As String
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Public Sub ParseValue(ByVal ReturnValue As String)
        Dim ReturnData() As String
        Dim Delimiters(1) As String
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Delimiters(0) = appSeparator
        If ReturnValue Is Nothing Then
            ' These substitutes are joined with "-" rather than appSeparator. Unless the separator
            ' is "-", they split into one field, and the whole text starting with "[ERROR]-"
            ' becomes ErrorMessage.
            ReturnValue = "[ERROR]-Server Error, no response from the server"
        End If
        If ReturnValue.Trim = "" Then
            ReturnValue = "[ERROR]-Server Error, no response from the server"
        End If
        ' The whole reply is compared, so "[ok]" succeeds, but "[OK]|x" with separator "|" is an
        ' error with ErrorMessage "Server Error: x". No separator check comes before this.
        If ReturnValue.ToUpper = "[OK]" Then
            ReturnType = ReturnTypes.OK
        Else
            ReturnData = ReturnValue.Split(Delimiters, StringSplitOptions.RemoveEmptyEntries)
            ReturnType = ReturnTypes.ERROR
            ' A reply with no separator, such as "Denied", splits to one field and is copied as it
            ' is. A reply made only of separators splits to no fields, GetUpperBound returns -1,
            ' and the same Else branch applies.
            If ReturnData.GetUpperBound(0) >= 1 Then
                ErrorMessage = "Server Error: " & ReturnData(1)
            Else
                ErrorMessage = ReturnValue
            End If
        End If
    End Sub
End Class
''' <summary>
''' Reads the second field of an [OK] reply as an Integer id.
''' </summary>
Public Class CreatePerformanceBook
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public PerformanceBookId As Integer
    Public ErrorMessage As String
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Public Sub ParseValue(ByVal ReturnValue As String)
        Dim ReturnData() As String
        Dim Delimiters(1) As String
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Delimiters(0) = appSeparator
        If ReturnValue Is Nothing Then
            ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        End If
        If ReturnValue.Trim = "" Then
            ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        End If
        If InStr(ReturnValue, appSeparator) = 0 Then
            ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        End If
        ReturnData = ReturnValue.Split(Delimiters, StringSplitOptions.RemoveEmptyEntries)
        If ReturnData.Length = 0 Then ReturnData = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        If ReturnData(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            If ReturnData.GetUpperBound(0) >= 1 Then
                ' CInt accepts numeric text and rounds fractions to the nearest even integer, so
                ' "42" gives 42 and "12.5" gives 12. Text that is not a number throws out of
                ' ParseValue and out of the constructor. With no second field, the id stays 0 on a
                ' fresh object.
                PerformanceBookId = CInt(ReturnData(1))
            End If
        Else
            ReturnType = ReturnTypes.ERROR
            If ReturnData.GetUpperBound(0) >= 1 Then
                ErrorMessage = "Server Error: " & ReturnData(1)
            End If
        End If
    End Sub
End Class
''' <summary>
''' Has the same shape as CreatePerformanceBook but stores the payload in ReportId.
''' </summary>
Public Class CreatePerformanceBookReportRecord
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public ReportId As Integer
    Public ErrorMessage As String
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Public Sub ParseValue(ByVal ReturnValue As String)
        Dim ReturnData() As String
        Dim Delimiters(1) As String
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Delimiters(0) = appSeparator
        If ReturnValue Is Nothing Then
            ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        End If
        If ReturnValue.Trim = "" Then
            ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        End If
        If InStr(ReturnValue, appSeparator) = 0 Then
            ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        End If
        ReturnData = ReturnValue.Split(Delimiters, StringSplitOptions.RemoveEmptyEntries)
        If ReturnData.Length = 0 Then ReturnData = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        If ReturnData(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            If ReturnData.GetUpperBound(0) >= 1 Then
                ' As with PerformanceBookId, ReportId keeps its prior value when an [OK] reply has
                ' no second field. A non-numeric field raises an exception rather than setting
                ' ReturnType to ERROR.
                ReportId = CInt(ReturnData(1))
            End If
        Else
            ReturnType = ReturnTypes.ERROR
            If ReturnData.GetUpperBound(0) >= 1 Then
                ErrorMessage = "Server Error: " & ReturnData(1)
            End If
        End If
    End Sub
End Class
''' <summary>
''' Has the same shape as CreatePerformanceBook but stores the payload in ProfileId.
''' </summary>
Public Class CreateProfile
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public ProfileId As Integer
    Public ErrorMessage As String
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Public Sub ParseValue(ByVal ReturnValue As String)
        Dim ReturnData() As String
        Dim Delimiters(1) As String
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Delimiters(0) = appSeparator
        If ReturnValue Is Nothing Then
            ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        End If
        If ReturnValue.Trim = "" Then
            ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        End If
        If InStr(ReturnValue, appSeparator) = 0 Then
            ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        End If
        ReturnData = ReturnValue.Split(Delimiters, StringSplitOptions.RemoveEmptyEntries)
        If ReturnData.Length = 0 Then ReturnData = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        If ReturnData(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            If ReturnData.GetUpperBound(0) >= 1 Then
                ' For example, with separator "|" the reply "[OK]|17" gives ProfileId 17 with
                ' ReturnType OK. The reply "[OK]|abc" throws from CInt after ReturnType has
                ' already been set to OK.
                ProfileId = CInt(ReturnData(1))
            End If
        Else
            ReturnType = ReturnTypes.ERROR
            If ReturnData.GetUpperBound(0) >= 1 Then
                ' Only the second field is reported, so "[ERROR]|Name taken|extra" gives "Server
                ' Error: Name taken".
                ErrorMessage = "Server Error: " & ReturnData(1)
            End If
        End If
    End Sub
End Class
End Namespace
