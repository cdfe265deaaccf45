''' <summary>
''' Pairs a LogEvent with a sequence number; the constructor leaves Group at 0.
''' </summary>
Public Class SortedLogEvent
    Public Sequence As Integer
    Public Group As Integer
    Public LogEvent As LogEvent

    Public Sub New(ByVal Seq As Integer, ByVal le As LogEvent)
        Sequence = Seq
        LogEvent = le
    End Sub
End Class
