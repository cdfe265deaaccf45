' Holds one row of group values (a GroupId, a key value and three group values) and controls its
' own serialization through ISerializable. GetObjectData writes each field under its field name,
' and the deserialization constructor reads those same names back. Renaming a key on only one side
' therefore loses that field's value on reload.
Imports System.Runtime.Serialization

<Serializable()> _
Public Class BlueSkyGroupValue
    Implements ISerializable

    Private m_GroupId As Integer
    Private m_KeyValue As String
    Private m_Group1Value As String
    Private m_Group2Value As String
    Private m_Group3Value As String

    ''' <summary>
    ''' The strings start as empty rather than Nothing, so the getters return non-Nothing strings
    ''' until a setter assigns Nothing.
    ''' </summary>
    Public Sub New()
        Me.m_GroupId = 0
        Me.m_KeyValue = ""
        Me.m_Group1Value = ""
        Me.m_Group2Value = ""
        Me.m_Group3Value = ""
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        Try
            ' Each field is read in its own Try, so a missing or mistyped entry falls back to 0 or
            ' an empty string without stopping the other fields from loading. Data written without
            ' some of these names can still be deserialized.
            m_GroupId = CInt(info.GetValue("m_GroupId", GetType(Integer)))
        Catch ex As Exception
            m_GroupId = 0
        End Try

        Try
            m_KeyValue = CStr(info.GetValue("m_KeyValue", GetType(String)))
        Catch ex As Exception
            m_KeyValue = ""
        End Try

        Try
            m_Group1Value = CStr(info.GetValue("m_Group1Value", GetType(String)))
        Catch ex As Exception
            m_Group1Value = ""
        End Try

        Try
            m_Group2Value = CStr(info.GetValue("m_Group2Value", GetType(String)))
        Catch ex As Exception
            m_Group2Value = ""
        End Try

        Try
            m_Group3Value = CStr(info.GetValue("m_Group3Value", GetType(String)))
        Catch ex As Exception
            m_Group3Value = ""
        End Try

    End Sub

    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        ' These key strings must match the ones the deserialization constructor reads.
        info.AddValue("m_GroupId", m_GroupId)
        info.AddValue("m_KeyValue", m_KeyValue)
        info.AddValue("m_Group1Value", m_Group1Value)
        info.AddValue("m_Group2Value", m_Group2Value)
        info.AddValue("m_Group3Value", m_Group3Value)
    End Sub

    ''' <summary>
    ''' GroupId is the key that BlueSkyGroupValueCollection matches in ItemData, IndexOf and
    ''' RemoveByGroupId.
    ''' </summary>
    Public Property GroupId() As Integer
        Get
            Return m_GroupId
        End Get
        Set(ByVal Value As Integer)
            m_GroupId = Value
        End Set
    End Property

    Public Property KeyValue() As String
        Get
            Return m_KeyValue
        End Get
        Set(ByVal Value As String)
            m_KeyValue = Value
        End Set
    End Property

    Public Property Group1Value() As String
        Get
            Return m_Group1Value
        End Get
        Set(ByVal Value As String)
            m_Group1Value = Value
        End Set
    End Property

    Public Property Group2Value() As String
        Get
            Return m_Group2Value
        End Get
        Set(ByVal Value As String)
            m_Group2Value = Value
        End Set
    End Property

    Public Property Group3Value() As String
        Get
            Return m_Group3Value
        End Get
        Set(ByVal Value As String)
            m_Group3Value = Value
        End Set
    End Property

End Class
