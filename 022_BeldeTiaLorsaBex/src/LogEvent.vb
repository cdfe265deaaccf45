' Holds one log entry's fields plus a Success or Error status and message for the request behind
' it; a new instance starts as a successful Informational entry stamped with the current local
' time.
Imports System.Data.SqlTypes
Imports System.Data.SqlClient

Public Class LogEvent
    Public Enum LogEventRequestStatusTypes
        Success
        ''' <summary>
        ''' Brackets are needed because Error is a Visual Basic keyword.
        ''' </summary>
        [Error]
    End Enum

    Public RequestStatus As LogEventRequestStatusTypes
    Public RequestMessage As String

    Public LogEventPID As Long = 0
    Public LogEventID As Long = 0
    Public LogEventJobName As String = ""
    Public LogEventDateTime As DateTime = Nothing
    Public LogEventDateString As String
    Public LogEventType As LogEventTypes = LogEventTypes.Informational
    Public LogEventMessage As String = ""
    Public Sequence As Integer = 0
    Public Group As Integer = 0

    ''' <summary>
    ''' Stamps LogEventDateTime with the local time now, replacing the Nothing initializer.
    ''' LogEventDateString is left Nothing.
    ''' </summary>
    Public Sub New()
        LogEventDateTime = System.DateTime.Now
        RequestStatus = LogEventRequestStatusTypes.Success
        RequestMessage = ""
    End Sub

    ''' <summary>
    ''' Values count up from 0, so Informational, the field default, is 0 and Fatal is 3.
    ''' </summary>
    Public Enum LogEventTypes
        Informational
        Warning
        [Error]
        Fatal
    End Enum
End Class
