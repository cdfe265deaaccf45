''' <summary>
''' The progress a forecast generator reports to its builder window through
''' BackgroundWorker.ReportProgress: a status message and the percents of the current step and of the
''' whole run. A negative percent leaves that bar as it is.
''' </summary>
Public Class GenerationState

    Private m_Message As String
    Private m_CurrentPercent As Integer
    Private m_TotalPercent As Integer

    Public Sub New(ByVal Message As String, ByVal CurrentPercent As Integer, ByVal TotalPercent As Integer)
        m_Message = Message
        m_CurrentPercent = CurrentPercent
        m_TotalPercent = TotalPercent
    End Sub

    Public ReadOnly Property Message() As String
        Get
            Return m_Message
        End Get
    End Property

    Public ReadOnly Property CurrentPercent() As Integer
        Get
            Return m_CurrentPercent
        End Get
    End Property

    Public ReadOnly Property TotalPercent() As Integer
        Get
            Return m_TotalPercent
        End Get
    End Property

End Class
