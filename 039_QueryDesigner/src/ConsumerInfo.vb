''' <summary>
''' One data element a performance-book quadrant can consume from the page's event producers:
''' whether it is consumed and the value it takes when no producer has set one. It is one row of
''' the PerformanceBooksProducersConsumers grid.
''' </summary>
Public Class ConsumerInfo

    Private m_DataElement As String = ""
    Private m_Consume As Boolean = False
    Private m_DefaultValue As String = ""

    Public Property DataElement() As String
        Get
            Return m_DataElement
        End Get
        Set(ByVal value As String)
            m_DataElement = value
        End Set
    End Property

    Public Property Consume() As Boolean
        Get
            Return m_Consume
        End Get
        Set(ByVal value As Boolean)
            m_Consume = value
        End Set
    End Property

    Public Property DefaultValue() As String
        Get
            Return m_DefaultValue
        End Get
        Set(ByVal value As String)
            m_DefaultValue = value
        End Set
    End Property

End Class
