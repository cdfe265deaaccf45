' Holds parsers for replies to sign-on, user and world requests, one class per reply kind. Each
' constructor calls ParseValue at once, so a new instance is already filled. ParseValue resets
' ReturnType and ErrorMessage, splits the reply into fields and reads field 0 as the status, which
' must be exactly '[OK]' for success. Ping splits on a fixed '-' and reads the separator out of
' the reply into AppSeparator, while every other class takes the separator as a constructor
' argument. On success the later fields fill the class's own result fields; on any other status,
' field 1 becomes ErrorMessage with a 'Server Error: ' prefix.
Option Strict On
Option Explicit On

Namespace Parsers
''' <summary>
''' Reads the sign-on reply, whose fields are joined by '-': status, separator, server OS,
''' compression flag, home and run mode options. A field that itself contains '-' splits in two and
''' shifts every later field by one place.
''' </summary>
Public Class Ping
#Region "Props"
    Public ReturnType As ReturnTypes
    Public AppSeparator As String
    Public ServerOS As String
    Public UseCompression As Boolean
    Public BlueSkyHome As String
    Public RunModeOptions As String
    Public ErrorMessage As String
#End Region
#Region "Sign On Functions"
    Sub New(ByVal ReturnValue As String)
        ParseValue(ReturnValue)
    End Sub
    Sub ParseValue(ByVal ReturnValue As String)
        Dim Parts() As String
        ' This default is applied only when field 3 is present. If the reply stops earlier,
        ' UseCompression keeps its previous value, which is False on a new instance.
        Dim cUseCompression As String = "TRUE"
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        ' Text fields are cleared so that a second call does not keep old values. RunModeOptions
        ' and UseCompression are not cleared here.
        AppSeparator = ""
        ServerOS = ""
        BlueSkyHome = ""
        ' A missing or blank reply is replaced by an error text joined with '-', so the split
        ' below yields '[ERROR]' and the message.
        If ReturnValue Is Nothing Then ReturnValue = "[ERROR]-Server Error, no response from the server"
        If ReturnValue.Trim = "" Then ReturnValue = "[ERROR]-Server Error, no response from the server"
        If InStr(ReturnValue, "-") = 0 Then ReturnValue = "[ERROR]-Invalid response from the Server [" & ReturnValue & "]"
        ' RemoveEmptyEntries drops empty fields, so '[OK]--WIN' gives only '[OK]' and 'WIN', and
        ' WIN then lands in AppSeparator rather than ServerOS.
        Parts = ReturnValue.Split("-".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
        If Parts.Length = 0 Then Parts = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        If Parts(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            If Parts.GetUpperBound(0) >= 1 Then AppSeparator = Parts(1)
            ' Each later field is read only if the reply reaches that index, so a short reply
            ' leaves the remaining fields cleared.
            If Parts.GetUpperBound(0) >= 2 Then ServerOS = Parts(2)
            If Parts.GetUpperBound(0) >= 3 Then
                cUseCompression = Parts(3)
                If cUseCompression Is Nothing Then cUseCompression = "TRUE"
                If cUseCompression.Trim = "" Then cUseCompression = "TRUE"
                ' Example: '[OK]-|-WIN-false-home' gives AppSeparator '|', ServerOS 'WIN' and
                ' UseCompression False. A whitespace-only field 3 counts as TRUE.
                If cUseCompression.ToUpper = "TRUE" Then UseCompression = True Else UseCompression = False
            End If
            If Parts.GetUpperBound(0) >= 4 Then
                BlueSkyHome = Parts(4)
            End If
            If Parts.GetUpperBound(0) >= 5 Then
                ' RunModeOptions is written only when a sixth field exists, and fields beyond
                ' index 5 are ignored.
                RunModeOptions = Parts(5)
            End If
        Else
            ReturnType = ReturnTypes.ERROR
            ' An error reply with no message field, such as '[ERROR]-', splits to one part and
            ' leaves ErrorMessage empty.
            If Parts.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " & Parts(1)
        End If
    End Sub
#End Region
End Class
#Region "User Functions"
''' <summary>
''' Parses the reply to a user update into ReturnType, a boolean Value and ErrorMessage. Value is
''' written only when field 1 exists, so '[OK]' followed by just the separator leaves it at its
''' previous value.
''' </summary>
Public Class UpdateUser
#Region "Props"
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public Value As Boolean
    Public ErrorMessage As String
#End Region
#Region "User Functions"
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Sub ParseValue(ByVal ReturnValue As String)
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Dim Parts() As String
        Dim Spacer(1) As String
        ' Spacer is passed to the string-array overload of Split, so appSeparator is matched as a
        ' whole string rather than as separate characters.
        Spacer(0) = appSeparator
        If ReturnValue Is Nothing Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If ReturnValue.Trim = "" Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        ' The substituted text joins [ERROR] with appSeparator, so it splits into the status
        ' and its message.
        If InStr(ReturnValue, appSeparator) = 0 Then ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        Parts = ReturnValue.Split(Spacer, StringSplitOptions.RemoveEmptyEntries)
        If Parts.Length = 0 Then Parts = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        If Parts(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            If Parts.GetUpperBound(0) >= 1 Then
                ' The comparison ignores case, so 'true' and 'True' give True, while any other
                ' text, such as '1' or 'yes', gives False.
                If Parts(1).ToUpper = "TRUE" Then
                    Value = True
                Else
                    Value = False
                End If
            End If
        Else
            ReturnType = ReturnTypes.ERROR
            If Parts.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " & Parts(1)
        End If
    End Sub
#End Region
End Class
''' <summary>
''' Parses a role update reply the same way as UpdateUser: field 0 chooses OK or ERROR, and field 1
''' gives the boolean Value or the error text.
''' </summary>
Public Class UpdateRole
#Region "Props"
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public Value As Boolean
    Public ErrorMessage As String
#End Region
#Region "User Functions"
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Sub ParseValue(ByVal ReturnValue As String)
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Dim Parts() As String
        Dim Spacer(1) As String
        Spacer(0) = appSeparator
        If ReturnValue Is Nothing Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If ReturnValue.Trim = "" Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        ' A reply without the separator, such as 'TRUE', is rewritten to an error whose message
        ' quotes it: 'Server Error: Invalid response from the Server [TRUE]'.
        If InStr(ReturnValue, appSeparator) = 0 Then ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        Parts = ReturnValue.Split(Spacer, StringSplitOptions.RemoveEmptyEntries)
        If Parts.Length = 0 Then Parts = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        If Parts(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            If Parts.GetUpperBound(0) >= 1 Then
                If Parts(1).ToUpper = "TRUE" Then
                    Value = True
                Else
                    Value = False
                End If
            End If
        Else
            ReturnType = ReturnTypes.ERROR
            If Parts.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " & Parts(1)
        End If
    End Sub
#End Region
End Class
''' <summary>
''' Parses a profile update reply into the same three results as UpdateUser and UpdateRole.
''' </summary>
Public Class UpdateProfile
#Region "Props"
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public Value As Boolean
    Public ErrorMessage As String
#End Region
#Region "User Functions"
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Sub ParseValue(ByVal ReturnValue As String)
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Dim Parts() As String
        Dim Spacer(1) As String
        Spacer(0) = appSeparator
        If ReturnValue Is Nothing Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If ReturnValue.Trim = "" Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If InStr(ReturnValue, appSeparator) = 0 Then ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        Parts = ReturnValue.Split(Spacer, StringSplitOptions.RemoveEmptyEntries)
        If Parts.Length = 0 Then Parts = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        ' Only the first field is checked for status, and fields after field 1 are ignored, so
        ' '[OK]|TRUE|x' with separator '|' still gives Value True.
        If Parts(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            If Parts.GetUpperBound(0) >= 1 Then
                If Parts(1).ToUpper = "TRUE" Then
                    Value = True
                Else
                    Value = False
                End If
            End If
        Else
            ReturnType = ReturnTypes.ERROR
            If Parts.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " & Parts(1)
        End If
    End Sub
#End Region
End Class
''' <summary>
''' Parses a move reply, keeping the flag as text rather than as a Boolean.
''' </summary>
Public Class MoveObject
#Region "Props"
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public BooleanFlag As String
    Public ErrorMessage As String
#End Region
#Region "User Functions"
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Sub ParseValue(ByVal ReturnValue As String)
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Dim Parts() As String
        Dim Spacer(1) As String
        Spacer(0) = appSeparator
        If ReturnValue Is Nothing Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If ReturnValue.Trim = "" Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If InStr(ReturnValue, appSeparator) = 0 Then ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        Parts = ReturnValue.Split(Spacer, StringSplitOptions.RemoveEmptyEntries)
        If Parts.Length = 0 Then Parts = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        If Parts(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            If Parts.GetUpperBound(0) >= 1 Then
                If Parts(1).ToUpper = "TRUE" Then
                    ' CStr of a Boolean yields 'True' or 'False', so BooleanFlag holds one of
                    ' those two words whatever case the server sent. If field 1 is absent, it
                    ' keeps its previous value, which is Nothing on a new instance.
                    BooleanFlag = CStr(True)
                Else
                    BooleanFlag = CStr(False)
                End If
            End If
        Else
            ReturnType = ReturnTypes.ERROR
            If Parts.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " & Parts(1)
        End If
    End Sub
#End Region
End Class
''' <summary>
''' Parses a sign-on check reply: field 1 is the boolean result, followed by home, analytics URL,
''' server certificate and user id in fields 2 to 5. Each field is read only when present, so a
''' shorter reply leaves the later fields as they were.
''' </summary>
Public Class ValidateUserSignon
#Region "Props"
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public Value As Boolean
    Public BlueSkyHome As String
    Public BlueSkyAnalyticsURL As String
    Public ServerCertificate As String
    Public UserId As Integer
    ''' <summary>
    ''' Holds the raw text of field 5. It stays empty when the reply has fewer than six fields, and
    ''' UserId then stays 0 on a new instance.
    ''' </summary>
    Public sUserId As String = ""
    Public ErrorMessage As String
#End Region
#Region "User Functions"
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Sub ParseValue(ByVal ReturnValue As String)
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Dim Parts() As String
        Dim Spacer(1) As String
        Spacer(0) = appSeparator
        If ReturnValue Is Nothing Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If ReturnValue.Trim = "" Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If InStr(ReturnValue, appSeparator) = 0 Then ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        Parts = ReturnValue.Split(Spacer, StringSplitOptions.RemoveEmptyEntries)
        If Parts.Length = 0 Then Parts = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        If Parts(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            If Parts.GetUpperBound(0) >= 1 Then
                If Parts(1).ToUpper = "TRUE" Then
                    Value = True
                Else
                    Value = False
                End If
            End If
            If Parts.GetUpperBound(0) >= 2 Then BlueSkyHome = Parts(2)
            If Parts.GetUpperBound(0) >= 3 Then BlueSkyAnalyticsURL = Parts(3)
            If Parts.GetUpperBound(0) >= 4 Then ServerCertificate = Parts(4)
            If Parts.GetUpperBound(0) >= 5 Then
                sUserId = Parts(5)
                ' Example with separator '|': '[OK]|TRUE|home|url|cert|42' sets UserId to 42,
                ' while 'abc' in that place sets -1. A numeric value outside the Integer range
                ' makes CInt throw OverflowException.
                If IsNumeric(sUserId) Then
                    UserId = CInt(sUserId)
                Else
                    UserId = -1
                End If
            End If
        Else
            ' On an error reply none of the sign-on fields is touched, so values from an earlier
            ' successful call on the same instance remain.
            ReturnType = ReturnTypes.ERROR
            If Parts.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " & Parts(1)
        End If
    End Sub
#End Region
End Class
''' <summary>
''' Parses a scheduling permission reply and keeps field 1 as raw text in Value, without any check
''' of its content.
''' </summary>
Public Class UserCanSchedule
#Region "Props"
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public Value As String
    Public ErrorMessage As String
#End Region
#Region "User Functions"
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Sub ParseValue(ByVal ReturnValue As String)
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Dim Parts() As String
        Dim Spacer(1) As String
        Spacer(0) = appSeparator
        If ReturnValue Is Nothing Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If ReturnValue.Trim = "" Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If InStr(ReturnValue, appSeparator) = 0 Then ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        Parts = ReturnValue.Split(Spacer, StringSplitOptions.RemoveEmptyEntries)
        If Parts.Length = 0 Then Parts = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        If Parts(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            ' Value is whatever the server sent, such as 'TRUE' or a longer text, and stays
            ' unchanged when field 1 is absent.
            If Parts.GetUpperBound(0) >= 1 Then Value = Parts(1)
        Else
            ReturnType = ReturnTypes.ERROR
            If Parts.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " & Parts(1)
        End If
    End Sub
#End Region
End Class
#End Region
#Region "World Functions"
''' <summary>
''' Parses a world path reply; on success, field 1 is stored in WorldPath.
''' </summary>
Public Class GetWorldPath
#Region "Props"
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public WorldPath As String
    Public ErrorMessage As String
#End Region
#Region "World Functions"
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Sub ParseValue(ByVal ReturnValue As String)
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Dim Parts() As String
        Dim Spacer(1) As String
        Spacer(0) = appSeparator
        If ReturnValue Is Nothing Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If ReturnValue.Trim = "" Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If InStr(ReturnValue, appSeparator) = 0 Then ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        Parts = ReturnValue.Split(Spacer, StringSplitOptions.RemoveEmptyEntries)
        If Parts.Length = 0 Then Parts = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        If Parts(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            ' Only field 1 is kept, so a path that itself contains the separator is cut at its
            ' first occurrence.
            If Parts.GetUpperBound(0) >= 1 Then WorldPath = Parts(1)
        Else
            ReturnType = ReturnTypes.ERROR
            If Parts.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " & Parts(1)
        End If
    End Sub
#End Region
End Class
''' <summary>
''' Parses a world reply whose field 1 carries XML text into WorldXML.
''' </summary>
Public Class GetWorld
#Region "Props"
    Public ReturnType As ReturnTypes
    Public appSeparator As String
    Public WorldXML As String
    Public ErrorMessage As String
#End Region
#Region "World Functions"
    Sub New(ByVal ReturnValue As String, ByVal BlueSkySeparator As String)
        appSeparator = BlueSkySeparator
        ParseValue(ReturnValue)
    End Sub
    Sub ParseValue(ByVal ReturnValue As String)
        ErrorMessage = ""
        ReturnType = ReturnTypes.OK
        Dim Parts() As String
        Dim Spacer(1) As String
        Spacer(0) = appSeparator
        If ReturnValue Is Nothing Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If ReturnValue.Trim = "" Then ReturnValue = "[ERROR]" & appSeparator & "Server Error, no response from the server"
        If InStr(ReturnValue, appSeparator) = 0 Then ReturnValue = "[ERROR]" & appSeparator & "Invalid response from the Server [" & ReturnValue & "]"
        Parts = ReturnValue.Split(Spacer, StringSplitOptions.RemoveEmptyEntries)
        If Parts.Length = 0 Then Parts = New String() {"[ERROR]", "Invalid response from the Server [" & ReturnValue & "]"}
        If Parts(0) = "[OK]" Then
            ReturnType = ReturnTypes.OK
            ' XML that contains the separator is split as well, and only the text before the first
            ' separator is kept. Blank segments around it are dropped by RemoveEmptyEntries.
            If Parts.GetUpperBound(0) >= 1 Then WorldXML = Parts(1)
        Else
            ReturnType = ReturnTypes.ERROR
            If Parts.GetUpperBound(0) >= 1 Then ErrorMessage = "Server Error: " & Parts(1)
        End If
    End Sub
#End Region
End Class
#End Region
End Namespace
