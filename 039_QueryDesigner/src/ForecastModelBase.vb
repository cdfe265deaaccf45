' Stores the forecast model type shared by every model class and persists it with custom
' ISerializable serialization. GetObjectData writes the enum as an integer under one key, and the
' deserialization constructor reads that key back.
Imports System.Runtime.Serialization

<Serializable()> Public Class ForecastModelBase
  Implements ISerializable

  Public Enum ModelTypes
    ExpertSelection = 0
    ExponentialSmoothing = 1
    BoxJenkins = 2
    Discrete = 3
    Intermittent = 4
    SimpleMovingAverage = 5
    VerySimpleModels = 6
    CurveFit = 7
  End Enum

  Sub New()
    MyBase.new()
  End Sub

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    Try
      ' If the key is missing or unreadable, the type falls back to ExpertSelection, so streams
      ' without it still load.
      m_ModelType = CType(info.GetInt32("m_ModelType"), ModelTypes)
    Catch ex As Exception
      m_ModelType = ModelTypes.ExpertSelection
    End Try
  End Sub

  Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
    info.AddValue("m_ModelType", CInt(m_ModelType))
  End Sub

  Private m_ModelType As ModelTypes = ModelTypes.ExpertSelection
  Public Property ModelType() As ModelTypes
    Get
      Return m_ModelType
    End Get
    Set(ByVal Value As ModelTypes)
      m_ModelType = Value
    End Set
  End Property

End Class
