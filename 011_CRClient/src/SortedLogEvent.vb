''' <summary>
''' Wraps a log event with a sequence number; the constructor leaves Group at zero.
''' </summary>
Public Class SortedLogEvent
    Public Sequence As Integer
    Public Group As Integer
    Public LogEvent As CRAdmin.CRAdmin.CRLogEvent

    Sub New(ByVal Seq As Integer, ByVal le As CRAdmin.CRAdmin.CRLogEvent)
        Sequence = Seq
        LogEvent = le
    End Sub

End Class
