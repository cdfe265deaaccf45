' Holds one log entry (process and event ids, job name, time, severity and message) and serializes
' it two ways: as XML attributes for XmlSerializer and as named values through ISerializable.
' GetObjectData writes each field under its own name. The special constructor reads the fields
' back and gives each missing or unreadable value its own fallback, so a partial record still
' loads.
Imports System.Runtime.Serialization
Imports System.Xml.Serialization

Namespace CRAdmin
<Serializable> _
Public Class CRLogEvent : Implements ISerializable


#Region "Enumerations"
  Enum LogEventTypes
    Informational = 0
    Warning = 1
    [Error] = 2
    Fatal = 3
  End Enum
#End Region

#Region "Public Variables"
  <XmlAttribute("LogEventPID")> Public LogEventPID As Long = 0
  <XmlAttribute("LogEventID")> Public LogEventID As Long = 0
  <XmlAttribute("LogEventJobName")> Public LogEventJobName As String = ""
  <XmlAttribute("LogEventDateTime")> Public LogEventDateTime As Date = #12:00:00 AM#
  <XmlAttribute("LogEventType")> Public LogEventType As LogEventTypes
  ''' <summary>
  ''' Without an XmlAttribute, XmlSerializer writes this field as a child element instead of an
  ''' attribute.
  ''' </summary>
  Public LogEventMessage As String
#End Region

#Region "Constructor"
  Public Sub New()
    LogEventDateTime = Date.Now
    LogEventType = LogEventTypes.Informational
    LogEventMessage = ""
  End Sub
#End Region

  ''' <summary>
  ''' Each value is read in its own Try, so one bad entry does not stop the rest. A missing job name
  ''' or message becomes Nothing, not the empty string that the parameterless constructor sets.
  ''' </summary>
  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    Try
      LogEventPID = CLng(info.GetValue("LogEventPID", GetType(Long)))
    Catch ex As Exception
      LogEventPID = 0
    End Try

    Try
      LogEventID = CType(info.GetValue("LogEventID", GetType(Long)), Long)
    Catch ex As Exception
      LogEventID = 0
    End Try

    Try
      LogEventJobName = CStr(info.GetValue("LogEventJobName", GetType(String)))
    Catch ex As Exception
      LogEventJobName = Nothing
    End Try

    Try
      LogEventDateTime = #12:00:00 AM#
      LogEventDateTime = CDate(info.GetValue("LogEventDateTime", GetType(DateTime)))
    Catch ex As Exception
      LogEventDateTime = #12:00:00 AM#
    End Try

    Try
      ' The stored Integer is matched against the four known severities; any other number, for
      ' example 7, becomes Informational.
      Select Case CType(info.GetValue("LogEventType", GetType(Integer)), LogEventTypes)
        Case LogEventTypes.Informational
          LogEventType = LogEventTypes.Informational
        Case LogEventTypes.Warning
          LogEventType = LogEventTypes.Warning
        Case LogEventTypes.Error
          LogEventType = LogEventTypes.Error
        Case LogEventTypes.Fatal
          LogEventType = LogEventTypes.Fatal
        Case Else
          LogEventType = LogEventTypes.Informational
      End Select
    Catch ex As Exception
      LogEventType = LogEventTypes.Informational
    End Try

    Try
      LogEventMessage = CStr(info.GetValue("LogEventMessage", GetType(String)))
    Catch ex As Exception
      LogEventMessage = Nothing
    End Try
  End Sub

  Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
    info.AddValue("LogEventPID", LogEventPID)
    info.AddValue("LogEventID", LogEventID)
    info.AddValue("LogEventJobName", LogEventJobName)
    info.AddValue("LogEventDateTime", LogEventDateTime)
    ' The severity is stored as an Integer, which is why the constructor reads it back with
    ' GetType(Integer).
    info.AddValue("LogEventType", CInt(LogEventType))
    info.AddValue("LogEventMessage", LogEventMessage)
  End Sub

End Class
End Namespace
