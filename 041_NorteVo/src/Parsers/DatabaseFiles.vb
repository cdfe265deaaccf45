Namespace Parsers
#Region "Database Files"

    ''' <summary>
    ''' Parses the reply to a role creation: a marker, then the new role id. With "|" as the
    ''' separator, "[OK]|17" gives RoleId = 17.
    ''' </summary>
    Public Class CreateRole
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public appSeparator As String

        ''' <summary>The identifier of the object that was created</summary>
        Public RoleId As Integer

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        ''' <summary>
        ''' The separator must be stored before ParseValue runs, because parsing reads appSeparator.
        ''' </summary>
        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        ''' <summary>
        ''' This method is public and can be called again. It resets ErrorMessage and ReturnType but
        ''' not the parsed value fields, which keep their last contents when a reply lacks them.
        ''' </summary>
        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            ' The second entry is Nothing, so only appSeparator splits the reply. With
            ' RemoveEmptyEntries, two separators in a row leave no empty element, and every later
            ' field moves down one index.
            Dim SplitArray As String() = New String(1) {appSeparator, Nothing}

            ' This must run before the Trim test below, which throws NullReferenceException on
            ' Nothing.
            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"
            End If

            ' Whitespace-only replies count as no response. The fixed text joins [ERROR] with the
            ' separator, so it splits into the status and its message.
            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, appSeparator) = 0 Then
                ' A reply without the separator is turned into an error, and that includes a bare
                ' "[OK]". The added text joins [ERROR] with the separator, so the error branch
                ' gets the message as its second field.
                ReturnValue = "[ERROR]" + appSeparator + "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            ' Only the first field decides success. Any other marker, not just "[ERROR]", takes
            ' the error branch.
            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                If ReturnArray.GetUpperBound(0) >= 1 Then
                    ' CType turns numeric text such as "42" into 42. Non-numeric text throws
                    ' InvalidCastException out of the constructor instead of setting ReturnType to
                    ' ERROR. A reply with no second field leaves RoleId at its previous value,
                    ' which is 0 on a new instance.
                    RoleId = CType(ReturnArray(1), Integer)
                End If

            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                ' Only the second field is kept and any later fields are ignored. An error text
                ' that contains the separator is cut at its first occurrence.
                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Same reply layout as CreateRole, with the second field read as the new user id.
    ''' </summary>
    Public Class CreateUser
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public appSeparator As String

        ''' <summary>The identifier of the object that was created</summary>
        Public UserId As Integer

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {appSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, appSeparator) = 0 Then
                ' As in CreateRole, a reply without the separator becomes an error with its
                ' message.
                ReturnValue = "[ERROR]" + appSeparator + "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                If ReturnArray.GetUpperBound(0) >= 1 Then
                    ' Same conversion rule as RoleId: "42" gives 42, and non-numeric text throws
                    ' InvalidCastException. A missing field leaves UserId unchanged.
                    UserId = CType(ReturnArray(1), Integer)
                End If

            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Unlike the other parsers, this one has no separator check. Success is a reply that is
    ''' exactly "[OK]" with nothing after it.
    ''' </summary>
    Public Class DeleteFolder
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public appSeparator As String

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {appSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]-Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]-Server Error, no response from the server"

            ' ToUpper lets "[ok]" match as well. "[OK]" followed by the separator and more text,
            ' or by a trailing space, counts as an error.
            If ReturnValue.ToUpper() = "[OK]" Then
                ReturnType = ReturnTypes.OK
            Else
                ' Split the first element from the string, this is the return type
                ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)

                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then
                    ErrorMessage = "Server Error: " + ReturnArray(1)
                Else
                    ' With no second field, for example a reply that lacks the separator, the
                    ' whole reply becomes ErrorMessage without the "Server Error: " prefix.
                    ErrorMessage = ReturnValue
                End If
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Parses a delete reply whose second field is the affected row count.
    ''' </summary>
    Public Class DeleteObject
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public appSeparator As String

        ''' <summary>The number of rows affected by the delete statement</summary>
        Public RowsAffected As Integer

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {appSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, appSeparator) = 0 Then
                ReturnValue = "[ERROR]" + appSeparator + "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                If ReturnArray.GetUpperBound(0) >= 1 Then
                    ' "0" gives RowsAffected = 0. Non-numeric text throws InvalidCastException
                    ' from the constructor, and a missing field leaves the previous count in
                    ' place.
                    RowsAffected = CType(ReturnArray(1), Integer)
                End If

            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Parses a reply whose second field is a true/false flag.
    ''' </summary>
    Public Class DeleteSecurityObject
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public appSeparator As String

        ''' <summary>A boolean value to indicate success</summary>
        Public Value As Boolean

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {appSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, appSeparator) = 0 Then
                ReturnValue = "[ERROR]" + appSeparator + "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                If ReturnArray.GetUpperBound(0) >= 1 Then
                    ' Only "true", in any letter case, sets True. "1", "yes" or any other text
                    ' gives False. A missing field leaves Value as it was, which is False on a new
                    ' instance.
                    If ReturnArray(1).ToUpper() = "TRUE" Then
                        Value = True
                    Else
                        Value = False
                    End If
                End If
            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Parses a reply whose second field says whether a file exists.
    ''' </summary>
    Public Class DoesFileExist
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public appSeparator As String

        ''' <summary>A boolean value to indicate success</summary>
        Public FileExists As Boolean

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {appSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, appSeparator) = 0 Then
                ReturnValue = "[ERROR]" + appSeparator + "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                If ReturnArray.GetUpperBound(0) >= 1 Then
                    ' Only "true", in any letter case, counts as existing. Any other text gives
                    ' False, and a missing field leaves FileExists unchanged.
                    If ReturnArray(1).ToUpper() = "TRUE" Then
                        FileExists = True
                    Else
                        FileExists = False
                    End If
                End If
            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Parses a reply whose second field says whether a profile exists.
    ''' </summary>
    Public Class DoesProfileExist
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public appSeparator As String

        ''' <summary>A boolean value to indicate success</summary>
        Public Value As Boolean

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {appSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, appSeparator) = 0 Then
                ReturnValue = "[ERROR]" + appSeparator + "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                If ReturnArray.GetUpperBound(0) >= 1 Then
                    ' Any text other than "true", in any letter case, gives False. A missing field
                    ' leaves Value unchanged.
                    If ReturnArray(1).ToUpper() = "TRUE" Then
                        Value = True
                    Else
                        Value = False
                    End If
                End If
            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Parses a reply whose second field says whether a role exists.
    ''' </summary>
    Public Class DoesRoleExist
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public appSeparator As String

        ''' <summary>A boolean value to indicate success</summary>
        Public Value As Boolean

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {appSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, appSeparator) = 0 Then
                ReturnValue = "[ERROR]" + appSeparator + "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                If ReturnArray.GetUpperBound(0) >= 1 Then
                    ' Any text other than "true", in any letter case, gives False. A missing field
                    ' leaves Value unchanged.
                    If ReturnArray(1).ToUpper() = "TRUE" Then
                        Value = True
                    Else
                        Value = False
                    End If
                End If
            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Parses a reply whose second field says whether a user exists.
    ''' </summary>
    Public Class DoesUserExist
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public appSeparator As String

        ''' <summary>A boolean value to indicate success</summary>
        Public Value As Boolean

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {appSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, appSeparator) = 0 Then
                ReturnValue = "[ERROR]" + appSeparator + "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                If ReturnArray.GetUpperBound(0) >= 1 Then
                    ' Any text other than "true", in any letter case, gives False. A missing field
                    ' leaves Value unchanged.
                    If ReturnArray(1).ToUpper() = "TRUE" Then
                        Value = True
                    Else
                        Value = False
                    End If
                End If
            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Parses a reply whose second field is a true/false existence flag, stored in FileExists.
    ''' </summary>
    Public Class DoesWorldOrQueryExist
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public appSeparator As String

        ''' <summary>A boolean value to indicate success</summary>
        Public FileExists As Boolean

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {appSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, appSeparator) = 0 Then
                ReturnValue = "[ERROR]" + appSeparator + "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                If ReturnArray.GetUpperBound(0) >= 1 Then
                    ' Any text other than "true", in any letter case, gives False. A missing field
                    ' leaves FileExists unchanged.
                    If ReturnArray(1).ToUpper() = "TRUE" Then
                        FileExists = True
                    Else
                        FileExists = False
                    End If
                End If
            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Parses an export reply: a marker, the row count, then the export file name. With "|" as the
    ''' separator, "[OK]|12|out.xml" gives RowsAffected = 12 and XMLDataFile = "out.xml".
    ''' </summary>
    Public Class ExportQueryToPerformanceBooksXML
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public AppSeparator As String

        ''' <summary>The number of rows affected by the update</summary>
        Public RowsAffected As Integer

        ''' <summary>The name of the export XML file</summary>
        Public XMLDataFile As String

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            AppSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {AppSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" & AppSeparator & "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" & AppSeparator & "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, AppSeparator) = 0 Then
                ReturnValue = "[ERROR]" & AppSeparator & "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                If ReturnArray.GetUpperBound(0) >= 1 Then
                    ' The count is converted before the file name is read, so non-numeric text
                    ' here throws before XMLDataFile is set. If the count field is empty, the
                    ' split drops it, the file name moves to index 1, and the conversion is tried
                    ' on the file name.
                    RowsAffected = CType(ReturnArray(1), Integer)
                End If

                ' A reply with only two fields leaves XMLDataFile at its previous value, which is
                ' Nothing on a new instance.
                If ReturnArray.GetUpperBound(0) >= 2 Then
                    XMLDataFile = ReturnArray(2)
                End If
            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Parses a reply whose second field is the application document text.
    ''' </summary>
    Public Class GetApplicationDoc
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public appSeparator As String

        ''' <summary>The grid layout for the the application document</summary>
        Public ApplicationDocXML As String

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {appSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, appSeparator) = 0 Then
                ReturnValue = "[ERROR]" + appSeparator + "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                ' Only the text up to the next separator is kept, so a document that contains the
                ' separator is truncated. A missing field leaves ApplicationDocXML unchanged.
                If ReturnArray.GetUpperBound(0) >= 1 Then ApplicationDocXML = ReturnArray(1)
            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Parses connection details from four fields after the marker: server, user name, password and
    ''' port.
    ''' </summary>
    Public Class GetZENTAVIOInformation
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public AppSeparator As String

        ''' <summary>The ZENTAVIO server name or IP</summary>
        Public Server As String

        ''' <summary>The ZENTAVIO user name</summary>
        Public UserName As String

        ''' <summary>The ZENTAVIO password</summary>
        Public Password As String

        ''' <summary>The ZENTAVIO server port</summary>
        Public Port As String

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            AppSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {AppSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" & AppSeparator & "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" & AppSeparator & "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, AppSeparator) = 0 Then
                ReturnValue = "[ERROR]" & AppSeparator & "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                ' Empty fields are dropped by the split, so later values shift left. With "|" as
                ' the separator, "[OK]|srv||pw" gives UserName = "pw" and leaves Password and Port
                ' unset. The fields must stay in the order server, user name, password, port.
                If ReturnArray.GetUpperBound(0) >= 1 Then Server = ReturnArray(1)
                If ReturnArray.GetUpperBound(0) >= 2 Then UserName = ReturnArray(2)
                If ReturnArray.GetUpperBound(0) >= 3 Then Password = ReturnArray(3)
                If ReturnArray.GetUpperBound(0) >= 4 Then Port = ReturnArray(4)

                ' A reply with fewer than five fields, or a blank fifth field, gets port "7570".
                ' The Nothing test has to come before the Trim test, because Trim on Nothing
                ' throws NullReferenceException. Port keeps any value from an earlier ParseValue
                ' call, so the default only applies when no port was ever set.
                If Port Is Nothing Then Port = "7570"
                If Port.Trim = "" Then Port = "7570"
            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Parses a reply that carries two folder paths: the BlueSky home, then the PerformanceBooks
    ''' home.
    ''' </summary>
    Public Class GetBlueSkyHomes
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public AppSeparator As String

        ''' <summary>The BlueSky home folder</summary>
        Public BlueSkyHome As String

        ''' <summary>The PerformanceBooks home folder</summary>
        Public PerformanceBookHome As String

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            AppSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {AppSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" & AppSeparator & "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" & AppSeparator & "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, AppSeparator) = 0 Then
                ReturnValue = "[ERROR]" & AppSeparator & "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                ' If the first path is empty, the split drops it and the second path lands in
                ' BlueSkyHome. A path that contains the separator is cut at it.
                If ReturnArray.GetUpperBound(0) >= 1 Then BlueSkyHome = ReturnArray(1)
                If ReturnArray.GetUpperBound(0) >= 2 Then PerformanceBookHome = ReturnArray(2)
            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Generic parser for a reply whose second field is a true/false flag.
    ''' </summary>
    Public Class GetBooleanResponse
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public appSeparator As String

        ''' <summary>A boolean value to identify success</summary>
        Public Value As Boolean

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {appSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, appSeparator) = 0 Then
                ReturnValue = "[ERROR]" + appSeparator + "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                If ReturnArray.GetUpperBound(0) >= 1 Then
                    ' Only "true", in any letter case, sets True. Any other text gives False, and
                    ' a missing field leaves Value unchanged.
                    If ReturnArray(1).ToUpper() = "TRUE" Then
                        Value = True
                    Else
                        Value = False
                    End If
                End If
            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Parses a reply whose second field is a user name.
    ''' </summary>
    Public Class GetCleanUserName
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public appSeparator As String

        ''' <summary>The name of the user</summary>
        Public UserName As String

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {appSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, appSeparator) = 0 Then
                ReturnValue = "[ERROR]" + appSeparator + "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                ' A missing field leaves UserName at its previous value, which is Nothing on a new
                ' instance.
                If ReturnArray.GetUpperBound(0) >= 1 Then UserName = ReturnArray(1)
            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Parses a reply whose second field is the dataset text.
    ''' </summary>
    Public Class GetDataset
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public appSeparator As String

        ''' <summary>The XML of the dataset to return</summary>
        Public DatasetXML As String

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {appSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, appSeparator) = 0 Then
                ReturnValue = "[ERROR]" + appSeparator + "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                ' Dataset text that contains the separator is cut at its first occurrence, and any
                ' later fields are ignored.
                If ReturnArray.GetUpperBound(0) >= 1 Then DatasetXML = ReturnArray(1)
            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Parses a reply whose second field is a dataset description.
    ''' </summary>
    Public Class GetDatasetDescription
        ''' <summary>The type of response returned by the parser</summary>
        Public ReturnType As ReturnTypes

        ''' <summary>The separator character to use between items in the return string</summary>
        Public appSeparator As String

        ''' <summary>The dataset description for the user</summary>
        Public Description As String

        ''' <summary>An error message if the entry was not found</summary>
        Public ErrorMessage As String

        Public Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
            appSeparator = BlueSkySeparator
            ParseValue(ReturnValue)
        End Sub

        Public Sub ParseValue(ByVal ReturnValue As String)
            ErrorMessage = ""
            ReturnType = ReturnTypes.OK

            ' Split the source string
            Dim ReturnArray As String()
            Dim SplitArray As String() = New String(1) {appSeparator, Nothing}

            If ReturnValue Is Nothing Then
                ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"
            End If

            If ReturnValue.Trim() = "" Then ReturnValue = "[ERROR]" + appSeparator + "Server Error, no response from the server"

            ' check for the separator string
            If InStr(ReturnValue, appSeparator) = 0 Then
                ReturnValue = "[ERROR]" + appSeparator + "Invalid response from the Server [" + ReturnValue + "]"
            End If

            ' Split the first element from the string, this is the return type
            ReturnArray = ReturnValue.Split(SplitArray, StringSplitOptions.RemoveEmptyEntries)
            If ReturnArray.Length = 0 Then ReturnArray = New String() {"[ERROR]", "Invalid response from the Server [" + ReturnValue + "]"}

            If ReturnArray(0) = "[OK]" Then
                ' Good to go, return type already set
                ReturnType = ReturnTypes.OK

                ' A description that contains the separator is cut at it. A missing field leaves
                ' Description unchanged.
                If ReturnArray.GetUpperBound(0) >= 1 Then Description = ReturnArray(1)
            Else
                ' Got an error, set the return type accordingly
                ReturnType = ReturnTypes.ERROR

                If ReturnArray.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " + ReturnArray(1)
            End If
        End Sub
    End Class

#End Region
End Namespace
