' Holds one pairing of a data-table column name with a database column name. It serializes both
' names through ISerializable so the pair can be saved and restored with program state. The
' deserializing constructor reads each name separately and substitutes an empty string when an
' entry is missing, so saved data lacking either key still loads.
Imports System.Runtime.Serialization

<Serializable()> _
Public Class DataTableColumnCrossReference
    Implements ISerializable

    ''' <summary>
    ''' Both names start as empty strings, so an object built with the parameterless constructor
    ''' returns "" rather than Nothing until a setter runs.
    ''' </summary>
    Dim m_DataTableColumnName As String = ""
    Dim m_DatabaseColumnName As String = ""

    Sub New()
        'Create empty object
    End Sub

    Sub New(ByVal DataTableColumn As String, ByVal DatabaseColumn As String)
        m_DataTableColumnName = DataTableColumn
        m_DatabaseColumnName = DatabaseColumn
    End Sub

    'provide serialization for SaveState
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        'retrieve serialized properties
        Try
            ' Each field has its own Try block, so a missing first entry does not prevent the
            ' second from being read.
            m_DataTableColumnName = CStr(info.GetValue("m_DataTableColumnName", GetType(String)))
        Catch ex As Exception
            m_DataTableColumnName = ""
        End Try

        Try
            m_DatabaseColumnName = CStr(info.GetValue("m_DatabaseColumnName", GetType(String)))
        Catch ex As Exception
            m_DatabaseColumnName = ""
        End Try

    End Sub

    ''' <summary>
    ''' These keys must match the names read in the deserializing constructor; if one side is
    ''' renamed, loading falls back silently to empty names instead of failing.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        'save object
        info.AddValue("m_DataTableColumnName", m_DataTableColumnName)
        info.AddValue("m_DatabaseColumnName", m_DatabaseColumnName)
    End Sub

    '********************************************************************************************************************************
    Public Property DataTableColumnName() As String
        Get
            Return m_DataTableColumnName
        End Get
        Set(ByVal Value As String)
            m_DataTableColumnName = Value
        End Set
    End Property
    '********************************************************************************************************************************
    Public Property DatabaseColumnName() As String
        Get
            Return (m_DatabaseColumnName)
        End Get
        Set(ByVal Value As String)
            m_DatabaseColumnName = Value
        End Set
    End Property

End Class
