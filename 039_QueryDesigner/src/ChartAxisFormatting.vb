' Stores the display settings for one chart axis (title, label angle, number formatting options
' and a format string) and saves and restores them through ISerializable. GetObjectData writes
' every field under its own name, and the deserializing constructor reads those same names back.
' Each field is read separately, so one missing or unreadable entry falls back to a fixed value
' without stopping the others from loading. Renaming a key on only one side makes that field
' silently take its fallback.
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Binary

#Region "ChartAxisFormatting class"

'*******************************************************************
'*******************************************************************
' Class for documenting and managing the format attributes
' of a chart object axis item
'*******************************************************************
'*******************************************************************
<Serializable()> _
Public Class ChartAxisFormatting
  Implements ISerializable


  ''' <summary>
  ''' Initializers give a new instance its defaults; the parameterless constructor relies on them
  ''' because it assigns nothing.
  ''' </summary>
  Private m_AxisTitle As String = ""
  Private m_LabelAngle As Integer = 0
  Private m_NumUseThousandsSeparator As Boolean = True
  Private m_NumCurrencySymbol As String = ""
  Private m_NumPrecision As Integer = 0
  Private m_ShowPercentSign As Boolean = False
  Private m_EuroNumberFormat As Boolean = False

  ' formatter property holds VB formatting string for Excel
  Private m_VBFormatter As String = "###,###,###,##0"


  ''' <summary>
  ''' Used for ordinary creation; leaves every field at its initializer value, including the
  ''' thousands-grouping format string.
  ''' </summary>
  Public Sub New()

  End Sub

  ''' <summary>
  ''' Called by the formatter during deserialization in place of the parameterless constructor, so
  ''' field initializers are not the only source of values here.
  ''' </summary>
  Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo, _
                  ByVal context As Runtime.Serialization.StreamingContext)

    ' GetValue throws when the key is absent or cannot be converted, so each field has its own Try
    ' and a failure only affects that field.
    Try : m_AxisTitle = CType(info.GetValue("m_AxisTitle", GetType(String)), String)
    Catch ex As System.Exception
      m_AxisTitle = ""
    End Try

    Try : m_LabelAngle = CType(info.GetValue("m_LabelAngle", GetType(Integer)), Integer)
    Catch ex As System.Exception
      m_LabelAngle = 0
    End Try

    Try : m_NumUseThousandsSeparator = CType(info.GetValue("m_NumUseThousandsSeparator", GetType(Boolean)), Boolean)
    Catch ex As System.Exception
      m_NumUseThousandsSeparator = True
    End Try

    Try : m_NumCurrencySymbol = CType(info.GetValue("m_NumCurrencySymbol", GetType(String)), String)
    Catch ex As System.Exception
      m_NumCurrencySymbol = ""
    End Try

    Try : m_NumPrecision = CType(info.GetValue("m_NumPrecision", GetType(Integer)), Integer)
    Catch ex As System.Exception
      m_NumPrecision = 0
    End Try

    Try : m_ShowPercentSign = CType(info.GetValue("m_ShowPercentSign", GetType(Boolean)), Boolean)
    Catch ex As System.Exception
      m_ShowPercentSign = False
    End Try

    Try : m_EuroNumberFormat = CType(info.GetValue("m_EuroNumberFormat", GetType(Boolean)), Boolean)
    Catch ex As System.Exception
      m_EuroNumberFormat = False
    End Try

    ' A missing format string falls back to an empty string here, while a newly constructed
    ' instance gets the thousands-grouping pattern.
    Try : m_VBFormatter = CType(info.GetValue("m_VBFormatter", GetType(String)), String)
    Catch ex As System.Exception
      m_VBFormatter = ""
    End Try

  End Sub

  ' Matching ISerializable interface method to match New method
  ' used in case of deserializtion
  Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
    ' Each key string must match the one read in the deserializing constructor exactly, or that
    ' field is lost on reload.
    info.AddValue("m_AxisTitle", m_AxisTitle)
    info.AddValue("m_LabelAngle", m_LabelAngle)
    info.AddValue("m_NumUseThousandsSeparator", m_NumUseThousandsSeparator)
    info.AddValue("m_NumCurrencySymbol", m_NumCurrencySymbol)
    info.AddValue("m_NumPrecision", m_NumPrecision)
    info.AddValue("m_ShowPercentSign", m_ShowPercentSign)
    info.AddValue("m_EuroNumberFormat", m_EuroNumberFormat)
    info.AddValue("m_VBFormatter", m_VBFormatter)

  End Sub

  Public Property AxisTitle() As String

    Get
      Return m_AxisTitle
    End Get
    Set(ByVal Value As String)
      m_AxisTitle = Value
    End Set
  End Property

  Public Property LabelAngle() As Integer

    Get
      Return m_LabelAngle
    End Get
    Set(ByVal Value As Integer)
      m_LabelAngle = Value
    End Set
  End Property

  ' default to True if not found
  Public Property NumUseThousandsSeparator() As Boolean

    Get
      Return m_NumUseThousandsSeparator
    End Get
    Set(ByVal Value As Boolean)
      m_NumUseThousandsSeparator = Value
    End Set
  End Property

  Public Property NumCurrencySymbol() As String

    Get
      Return m_NumCurrencySymbol
    End Get
    Set(ByVal Value As String)
      m_NumCurrencySymbol = Value
    End Set
  End Property

  Public Property NumPrecision() As Integer

    Get
      Return m_NumPrecision
    End Get
    Set(ByVal Value As Integer)
      m_NumPrecision = Value
    End Set
  End Property

  Public Property ShowPercentSign() As Boolean

    Get
      Return m_ShowPercentSign
    End Get
    Set(ByVal Value As Boolean)
      m_ShowPercentSign = Value
    End Set
  End Property

  Public Property EuroNumberFormat() As Boolean

    Get
      Return m_EuroNumberFormat
    End Get
    Set(ByVal Value As Boolean)
      m_EuroNumberFormat = Value
    End Set
  End Property

  Public Property VBFormatter() As String

    Get
      Return m_VBFormatter
    End Get
    Set(ByVal Value As String)
      m_VBFormatter = Value
    End Set
  End Property

End Class

#End Region
