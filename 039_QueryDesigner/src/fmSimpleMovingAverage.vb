' Holds the moving-average mode and a term count, both persisted through ISerializable under their
' field names. Each value is read in its own Try block, so one bad entry leaves the other intact.
Imports System.Runtime.Serialization

<Serializable()> Public Class fmSimpleMovingAverage
    Inherits ForecastModelBase
    Implements ISerializable
  Public Enum SimpleMovingAverageTypes
    Automatic = 0
    RandomWalk = 1
    Custom = 2
  End Enum

  Sub New()
    MyBase.new()
  End Sub

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    Try
      m_SimpleMovingAverageType = CType(info.GetInt32("m_SimpleMovingAverageType"), SimpleMovingAverageTypes)
    Catch ex As Exception
      ' Nothing converts to the enum's zero value, Automatic, which is the same as the field
      ' default.
      m_SimpleMovingAverageType = Nothing
    End Try
    Try
      ' The term count falls back to 1 when the entry is absent or cannot be converted to Integer.
      m_NumTerms = CType(info.GetValue("m_NumTerms", GetType(Integer)), Integer)
    Catch ex As Exception
      m_NumTerms = 1
    End Try
  End Sub

  ''' <summary>
  ''' Only these two keys are written. The base model type is not, so after a round trip ModelType
  ''' is back to ExpertSelection.
  ''' </summary>
  Public Overloads Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
    info.AddValue("m_SimpleMovingAverageType", CInt(m_SimpleMovingAverageType))
    info.AddValue("m_NumTerms", m_NumTerms)
  End Sub

  Private m_SimpleMovingAverageType As SimpleMovingAverageTypes = SimpleMovingAverageTypes.Automatic
  Public Property SimpleMovingAverageType() As SimpleMovingAverageTypes
    Get
      Return m_SimpleMovingAverageType
    End Get
    Set(ByVal Value As SimpleMovingAverageTypes)
      m_SimpleMovingAverageType = Value
    End Set
  End Property

  Private m_NumTerms As Integer = 1
  Public Property NumTerms() As Integer
    Get
      Return m_NumTerms
    End Get
    Set(ByVal Value As Integer)
      m_NumTerms = Value
    End Set
  End Property

End Class
