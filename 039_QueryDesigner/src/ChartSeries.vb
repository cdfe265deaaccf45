' Holds one chart series (a numeric id, a label and the names of its value and label columns) and
' controls its own binary serialization through ISerializable. GetObjectData writes each field
' under a fixed key, and the deserialization constructor reads the same keys back. Each field is
' restored independently, so an absent or unreadable entry falls back to its default (0 or an
' empty string) and the rest still load.
Imports System
Imports System.Xml.Serialization
Imports System.Runtime.Serialization

<Serializable()> _
Public Class ChartSeries
    Implements ISerializable

    Private m_Id As Integer = 0
    Private m_SeriesLabel As String = ""
    Private m_ValueColumn As String = ""
    Private m_LabelColumn As String = ""
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Each field gets its own Try so one missing or mistyped entry resets only that field; the key
    ''' strings must stay identical to those written in GetObjectData.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Try
            m_Id = CInt(info.GetValue("m_Id", GetType(Integer)))
        Catch ex As Exception
            m_Id = 0
        End Try
        Try
            m_SeriesLabel = CStr(info.GetValue("m_SeriesLabel", GetType(String)))
        Catch ex As Exception
            m_SeriesLabel = ""
        End Try
        Try
            m_ValueColumn = CStr(info.GetValue("m_ValueColumn", GetType(String)))
        Catch ex As Exception
            m_ValueColumn = ""
        End Try
        Try
            m_LabelColumn = CStr(info.GetValue("m_LabelColumn", GetType(String)))
        Catch ex As Exception
            m_LabelColumn = ""
        End Try
    End Sub
    ''' <summary>
    ''' If a key here is renamed without the matching change in the constructor, that field silently
    ''' comes back as its default after a round trip.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("m_Id", m_Id)
        info.AddValue("m_SeriesLabel", m_SeriesLabel)
        info.AddValue("m_ValueColumn", m_ValueColumn)
        info.AddValue("m_LabelColumn", m_LabelColumn)
    End Sub

    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Integer)
            m_Id = Value
        End Set
    End Property
    Public Property SeriesLabel() As String
        Get
            Return m_SeriesLabel
        End Get
        Set(ByVal Value As String)
            m_SeriesLabel = Value
        End Set
    End Property
    Public Property ValueColumn() As String
        Get
            Return m_ValueColumn
        End Get
        Set(ByVal Value As String)
            m_ValueColumn = Value
        End Set
    End Property
    Public Property LabelColumn() As String
        Get
            Return m_LabelColumn
        End Get
        Set(ByVal Value As String)
            m_LabelColumn = Value
        End Set
    End Property

End Class
