' Keeps CRLogEvent entries in a CollectionBase list and counts every Add in a separate counter
' that removals never lower. For example, after three adds and one removal the counter reads 3
' while LogEventCount returns 2.
Imports System.Xml.Serialization

Namespace CRAdmin
''' <summary>
''' XmlInclude tells XmlSerializer about the CRLogEvent type of the list items.
''' </summary>
<Serializable(), XmlInclude(GetType(CRLogEvent))> _
Public Class CRLogEventCollection : Inherits CollectionBase

#Region "Public Variables"
  Private m_LogEventCounter As Long = 0
#End Region

#Region "Collection Constructor"
  Public Sub New()
    Exit Sub
  End Sub
#End Region

#Region "Collection Methods"
  '' Adding
  Public Overloads Sub Add(ByVal Value As Object)
    ' DirectCast throws an InvalidCastException for anything that is not a CRLogEvent, and the
    ' counter is then left unchanged.
    InnerList.Add(DirectCast(Value, CRLogEvent))
    m_LogEventCounter += 1L
  End Sub
  Public Overloads Function Add(ByVal Value As CRLogEvent) As CRLogEvent
    InnerList.Add(Value)
    m_LogEventCounter += 1L
    Return Value
  End Function
  '' Get Last
  Public Property LogEventCounterID() As Long
    Get
      Return m_LogEventCounter
    End Get
    Set(ByVal Value As Long)
      ' Setting replaces the counter directly and the next Add continues from it, so a value of 40
      ' becomes 41.
      m_LogEventCounter = Value
    End Set
  End Property
  '' List supportive methods
  Public Function LogEventCount() As Integer
    Return Me.InnerList.Count
  End Function
  Public Property Item(ByVal idx As Integer) As CRLogEvent
    Get
      Return CType(InnerList.Item(idx), CRLogEvent)
    End Get
    Set(ByVal Value As CRLogEvent)
      InnerList.Item(idx) = Value
    End Set
  End Property
  Public Function ItemData(ByVal le As CRLogEvent) As CRLogEvent
    Dim j As Integer = InnerList.IndexOf(le)
    Return CType(InnerList.Item(j), CRLogEvent)
  End Function
  Public Function IndexOf(ByVal le As CRLogEvent) As Integer
    Return InnerList.IndexOf(le)
  End Function
  Public Sub Remove(ByVal le As CRLogEvent)
    InnerList.Remove(le)
  End Sub
  Public Sub Remove(ByVal Index As Integer)
    ' The entry at the given index is removed, even if the same object was added twice
    ' or the entry is empty.
    InnerList.RemoveAt(Index)
  End Sub
#End Region

End Class
End Namespace
