' Holds one field's name and its pivot role (key, variable or measure) and supports custom
' serialization through ISerializable. GetObjectData writes both fields under their member names,
' and the deserialization constructor reads them back.
#Region "Imports"
Imports System.Runtime.Serialization
#End Region

#Region "Design Object"
<Serializable()> _
Public Class PivotField
    Implements ISerializable
    Public Sub New()
        m_FieldName = ""
        m_PivotType = PivotTypes.Key
    End Sub
    ''' <summary>
    ''' Each value is read in its own Try, so a stream that lacks an entry or holds an incompatible
    ''' value still loads. The name then falls back to an empty string and the role to Key, the same
    ''' defaults as the parameterless constructor.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        'Reset the property value using the GetValue method.
        Try
            m_FieldName = info.GetValue("m_FieldName", GetType(String))
        Catch ex As Exception
            m_FieldName = ""
        End Try
        Try
            m_PivotType = info.GetValue("m_PivotType", GetType(QueryDesigner.PivotField.PivotTypes))
        Catch ex As Exception
            m_PivotType = QueryDesigner.PivotField.PivotTypes.Key
        End Try
    End Sub
    Private m_FieldName As String
    Private m_PivotType As PivotTypes

    Enum PivotTypes
        [Key] = 0
        [Variable] = 1
        [Measure] = 2
    End Enum
    Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("m_FieldName", m_FieldName)
        info.AddValue("m_PivotType", m_PivotType)
    End Sub

    Public Property FieldName() As String
        Get
            Return m_FieldName
        End Get
        Set(ByVal Value As String)
            m_FieldName = Value
        End Set
    End Property
    Public Property PivotType() As PivotTypes
        Get
            Return m_PivotType
        End Get
        Set(ByVal Value As PivotTypes)
            m_PivotType = Value
        End Set
    End Property
End Class
#End Region
