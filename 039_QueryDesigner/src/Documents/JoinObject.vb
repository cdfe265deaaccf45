' Represents a join line between two tables, holding the table aliases and field names on each
' side, the join type, a connection key, a join collection, an alias and a force-join flag on top
' of the inherited line behaviour. Persistence is custom: GetObjectData writes each field under
' its own key and then calls the base Serialize. The deserializing constructor reads the same keys
' back one by one and then calls Deserialize. SetExternalMembers must be called afterwards to give
' the object a Graphics and its fixed pen settings, since neither is written to the stream.
Imports System.Runtime.Serialization

Namespace Documents
<Serializable()> _
Public Class JoinObject
    Inherits QueryDesigner.Documents.cLine
    Implements ISerializable

    Private m_FromTableAlias As String = ""
    Private m_ToTableAlias As String = ""
    Private m_FromField As String = ""
    Private m_ToField As String = ""
    Private m_ConnectionKey As String = ""
    ''' <summary>
    ''' Starts as an empty collection, so a new join already has one before anything assigns it. The
    ''' deserializing constructor also creates a fresh one when the stored value can't be read.
    ''' </summary>
    Private m_DatasetQueryJoinObj As New DataSetQueryJoinCollection
    Private m_Alias As String = ""
    Private m_ForceJoin As Boolean = False

    Public Sub New(ByVal pGraphics As System.Drawing.Graphics)
        MyBase.New(pGraphics)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Each key is read in its own Try, so a stream that lacks a key or holds a mismatched type
    ''' resets only that field to its default instead of failing the whole load. The parameterless
    ''' base constructor runs implicitly before this body.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        Try
            m_FromTableAlias = info.GetValue("m_FromTableAlias", GetType(String))
        Catch ex As Exception
            m_FromTableAlias = ""
        End Try

        Try
            m_ToTableAlias = info.GetValue("m_ToTableAlias", GetType(String))
        Catch ex As Exception
            m_ToTableAlias = ""
        End Try

        Try
            m_FromField = info.GetValue("m_FromField", GetType(String))
        Catch ex As Exception
            m_FromField = ""
        End Try

        Try
            m_ToField = info.GetValue("m_ToField", GetType(String))
        Catch ex As Exception
            m_ToField = ""
        End Try

        Try
            ' m_JoinType is declared in the base class but stored under this class's key, and it
            ' falls back to InnerJoin when absent.
            m_JoinType = info.GetValue("m_JoinType", GetType(QueryDesigner.Documents.cLine.JoinTypes))
        Catch ex As Exception
            m_JoinType = QueryDesigner.Documents.cLine.JoinTypes.InnerJoin
        End Try

        Try
            m_ConnectionKey = info.GetValue("m_ConnectionKey", GetType(String))
        Catch ex As Exception
            m_ConnectionKey = ""
        End Try

        Try
            m_DatasetQueryJoinObj = info.GetValue("m_DatasetQueryJoinObj", GetType(DataSetQueryJoinCollection))
        Catch ex As Exception
            m_DatasetQueryJoinObj = New DataSetQueryJoinCollection
        End Try

        Try
            m_Alias = info.GetValue("m_Alias", GetType(String))
        Catch ex As Exception
            m_Alias = ""
        End Try

        Try
            m_ForceJoin = info.GetValue("m_ForceJoin", GetType(Boolean))
        Catch ex As Exception
            m_ForceJoin = False
        End Try

        ' Base state is restored last, mirroring GetObjectData, which appends the base state after
        ' this class's keys.
        Deserialize(info, context)
    End Sub

    ''' <summary>
    ''' Every key written here must match the string read in the deserializing constructor; a
    ''' renamed key would silently load as its default.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) _
                                Implements ISerializable.GetObjectData

        info.AddValue("m_FromTableAlias", m_FromTableAlias)
        info.AddValue("m_ToTableAlias", m_ToTableAlias)
        info.AddValue("m_FromField", m_FromField)
        info.AddValue("m_ToField", m_ToField)
        info.AddValue("m_JoinType", m_JoinType)
        info.AddValue("m_ConnectionKey", m_ConnectionKey)
        info.AddValue("m_DatasetQueryJoinObj", m_DatasetQueryJoinObj)
        info.AddValue("m_Alias", m_Alias)
        info.AddValue("m_ForceJoin", m_ForceJoin)
        Serialize(info, context)
    End Sub

    ''' <summary>
    ''' Reattaches the drawing surface after construction or deserialization and forces a blue,
    ''' solid, one-unit pen, overwriting any pen settings the object had before.
    ''' </summary>
    Overrides Sub SetExternalMembers(ByVal pGraphics As System.Drawing.Graphics)
        Graphics = pGraphics
        Me.PenColor = Color.Blue
        Me.PenDashStyle = Drawing2D.DashStyle.Solid
        PenWidth = 1
    End Sub

    Property DatasetQueryJoinObject() As DataSetQueryJoinCollection

        Get
            Return m_DatasetQueryJoinObj
        End Get

        Set(ByVal NewValue As DataSetQueryJoinCollection)
            m_DatasetQueryJoinObj = NewValue
        End Set

    End Property

    Property FromTableAlias() As String

        Get
            Return m_FromTableAlias
        End Get

        Set(ByVal NewValue As String)
            m_FromTableAlias = NewValue
        End Set

    End Property

    Property ToTableAlias() As String

        Get
            Return m_ToTableAlias
        End Get

        Set(ByVal NewValue As String)
            m_ToTableAlias = NewValue
        End Set

    End Property


    Property FromField() As String

        Get
            Return m_FromField
        End Get

        Set(ByVal NewValue As String)
            m_FromField = NewValue
        End Set

    End Property

    Property ToField() As String

        Get
            Return m_ToField
        End Get

        Set(ByVal NewValue As String)
            m_ToField = NewValue
        End Set

    End Property

    ''' <summary>
    ''' Exposes the inherited m_JoinType field, so changing it here also changes what the base class
    ''' sees.
    ''' </summary>
    Property JoinType() As JoinTypes

        Get
            Return m_JoinType
        End Get

        Set(ByVal NewValue As JoinTypes)
            m_JoinType = NewValue
        End Set

    End Property

    Property ForceJoin() As Boolean

        Get
            Return m_ForceJoin
        End Get

        Set(ByVal NewValue As Boolean)
            m_ForceJoin = NewValue
        End Set

    End Property


    Property ConnectionKey() As String

        Get
            Return m_ConnectionKey
        End Get

        Set(ByVal NewValue As String)
            m_ConnectionKey = NewValue
        End Set

    End Property

    Property [Alias]() As String

        Get
            Return m_Alias
        End Get

        Set(ByVal NewValue As String)
            m_Alias = NewValue
        End Set

    End Property

End Class
End Namespace
