' Adds a smoothing-method choice to the base model and serializes it as an integer next to the
' base class's model type.
Imports System.Runtime.Serialization

<Serializable()> Public Class fmExponentialSmoothing
    Inherits ForecastModelBase
    Implements ISerializable

    Public Enum SmoothingTypes
      Automatic = 0
      Simple = 1
      Holt = 2
      Winters = 3
      WintersAdditive = 4
    End Enum

    Sub New()
      MyBase.new()
    End Sub

    ''' <summary>
    ''' A missing key falls back to Automatic. The base m_ModelType entry is not read here, so
    ''' ModelType keeps its field default.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      Try
        m_SmoothingType = CType(info.GetInt32("m_SmoothingType"), SmoothingTypes)
      Catch ex As Exception
        m_SmoothingType = SmoothingTypes.Automatic
      End Try
    End Sub

    ''' <summary>
    ''' Calls the base method first, so the stream carries both m_ModelType and m_SmoothingType.
    ''' </summary>
    Public Overloads Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
      MyBase.GetObjectData(info, context)
      info.AddValue("m_SmoothingType", CInt(m_SmoothingType))
    End Sub

    Private m_SmoothingType As SmoothingTypes = SmoothingTypes.Automatic
    Public Property SmoothingType() As SmoothingTypes
      Get
        Return m_SmoothingType
      End Get
      Set(ByVal Value As SmoothingTypes)
        m_SmoothingType = Value
      End Set
    End Property


End Class
