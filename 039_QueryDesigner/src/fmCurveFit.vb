' Stores the curve-fitting choice, either automatic or one of four custom curve shapes, and
' serializes both values as integers under their field names. The deserialization constructor
' reads each key in its own Try block, so one missing entry does not discard the other. Each
' failed read falls back to the same default as the field's initialiser. ctlCurveFitting reads and
' writes these two properties.
Imports System.Runtime.Serialization

<Serializable()> Public Class fmCurveFit
    Inherits ForecastModelBase
    Implements ISerializable

    Public Enum CurveFittingTypes
      Automatic = 0
      Custom = 1
    End Enum

    Public Enum CurveFittingCustomTypes
      StraightLine = 0
      Quadratic = 1
      Exponential = 2
      GrowthCurve = 3
    End Enum

    Sub New()
      MyBase.new()
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      Try
        m_CurveFittingType = CType(info.GetInt32("m_CurveFittingType"), CurveFittingTypes)
      Catch ex As Exception
        m_CurveFittingType = CurveFittingTypes.Automatic
      End Try
      Try
        m_CurveFittingCustomType = CType(info.GetInt32("m_CurveFittingCustomType"), CurveFittingCustomTypes)
      Catch ex As Exception
        m_CurveFittingCustomType = CurveFittingCustomTypes.Exponential
      End Try
    End Sub

    ''' <summary>
    ''' Writes only the two curve-fitting keys. The inherited model type is not added, so after
    ''' reading back ModelType keeps its ExpertSelection default.
    ''' </summary>
    Public Shadows Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
      info.AddValue("m_CurveFittingType", CInt(m_CurveFittingType))
      info.AddValue("m_CurveFittingCustomType", CInt(m_CurveFittingCustomType))
    End Sub

    Private m_CurveFittingType As CurveFittingTypes = CurveFittingTypes.Automatic
    Public Property CurveFittingType() As CurveFittingTypes
      Get
        Return m_CurveFittingType
      End Get
      Set(ByVal Value As CurveFittingTypes)
        m_CurveFittingType = Value
      End Set
    End Property

    Private m_CurveFittingCustomType As CurveFittingCustomTypes = CurveFittingCustomTypes.Exponential
    Public Property CurveFittingCustomType() As CurveFittingCustomTypes
      Get
        Return m_CurveFittingCustomType
      End Get
      Set(ByVal Value As CurveFittingCustomTypes)
        m_CurveFittingCustomType = Value
      End Set
    End Property



End Class
