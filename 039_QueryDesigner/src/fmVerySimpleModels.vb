' Keeps the settings for four simple forecast rules: the rule choice, a percentage and an
' increment each paired with a Boolean flag, and a fixed value. All six are written under their
' field names and read back one per Try block. Any absent or unconvertible entry takes the same
' default as its field initialiser (the first rule, zero or False) without affecting the rest.
Imports System.Runtime.Serialization

<Serializable()> Public Class fmVerySimpleModels
    Inherits ForecastModelBase
    Implements ISerializable
  Public Enum VerySimpleModelTypes
    SameAsLastYear = 0
    SameAsLastYearPlusPercent = 1
    SameAsLastYearPlusIncrement = 2
    FixedForecastValue = 3
  End Enum

  Sub New()
    MyBase.new()
  End Sub

  Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
    Try
      m_VerySimpleModelType = CType(info.GetInt32("m_VerySimpleModelType"), VerySimpleModelTypes)
    Catch ex As Exception
      m_VerySimpleModelType = VerySimpleModelTypes.SameAsLastYear
    End Try
    Try
      ' The Decimal and Boolean entries are fetched with GetValue and an explicit type, so the
      ' formatter converts the stored value before CDec or CBool runs.
      m_PlusPercent = CDec(info.GetValue("m_PlusPercent", GetType(Decimal)))
    Catch ex As Exception
      m_PlusPercent = 0
    End Try
    Try
      m_PlusPercentUsePrevYear = CBool(info.GetValue("m_PlusPercentUsePrevYear", GetType(Boolean)))
    Catch ex As Exception
      m_PlusPercentUsePrevYear = False
    End Try
    Try
      m_PlusIncrement = CDec(info.GetValue("m_PlusIncrement", GetType(Decimal)))
    Catch ex As Exception
      m_PlusIncrement = 0
    End Try
    Try
      m_PlusIncrementUsePrevYear = CBool(info.GetValue("m_PlusIncrementUsePrevYear", GetType(Boolean)))
    Catch ex As Exception
      m_PlusIncrementUsePrevYear = False
    End Try
    Try
      m_FixedForecastValue = CDec(info.GetValue("m_FixedForecastValue", GetType(Decimal)))
    Catch ex As Exception
      m_FixedForecastValue = 0
    End Try
  End Sub

  ''' <summary>
  ''' The six key names must match the constructor's strings exactly, or the value silently resets
  ''' to its default on load. The base model type is neither written nor restored.
  ''' </summary>
  Public Overloads Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
    info.AddValue("m_VerySimpleModelType", CInt(m_VerySimpleModelType))
    info.AddValue("m_PlusPercent", m_PlusPercent)
    info.AddValue("m_PlusPercentUsePrevYear", m_PlusPercentUsePrevYear)
    info.AddValue("m_PlusIncrement", m_PlusIncrement)
    info.AddValue("m_PlusIncrementUsePrevYear", m_PlusIncrementUsePrevYear)
    info.AddValue("m_FixedForecastValue", m_FixedForecastValue)
  End Sub

  ''' <summary>
  ''' These initial values match the constructor's fallbacks, so a new object and one loaded from an
  ''' empty stream start out alike.
  ''' </summary>
  Private m_VerySimpleModelType As VerySimpleModelTypes = VerySimpleModelTypes.SameAsLastYear
  Public Property VerySimpleModelType() As VerySimpleModelTypes
    Get
      Return m_VerySimpleModelType
    End Get
    Set(ByVal Value As VerySimpleModelTypes)
      m_VerySimpleModelType = Value
    End Set
  End Property

  Private m_PlusPercent As Decimal = 0
  Public Property PlusPercent() As Decimal
    Get
      Return m_PlusPercent
    End Get
    Set(ByVal Value As Decimal)
      m_PlusPercent = Value
    End Set
  End Property

  Private m_PlusPercentUsePrevYear As Boolean = False
  Public Property PlusPercentUsePrevYear() As Boolean
    Get
      Return m_PlusPercentUsePrevYear
    End Get
    Set(ByVal Value As Boolean)
      m_PlusPercentUsePrevYear = Value
    End Set
  End Property

  Private m_PlusIncrement As Decimal = 0
  Public Property PlusIncrement() As Decimal
    Get
      Return m_PlusIncrement
    End Get
    Set(ByVal Value As Decimal)
      m_PlusIncrement = Value
    End Set
  End Property

  Private m_PlusIncrementUsePrevYear As Boolean = False
  Public Property PlusIncrementUsePrevYear() As Boolean
    Get
      Return m_PlusIncrementUsePrevYear
    End Get
    Set(ByVal Value As Boolean)
      m_PlusIncrementUsePrevYear = Value
    End Set
  End Property

  Private m_FixedForecastValue As Decimal = 0
  Public Property FixedForecastValue() As Decimal
    Get
      Return m_FixedForecastValue
    End Get
    Set(ByVal Value As Decimal)
      m_FixedForecastValue = Value
    End Set
  End Property

End Class
