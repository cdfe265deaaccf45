''' <summary>
''' Holds one selected value for a forecast slice, keyed by an FID, a user id and a group field,
''' along with the user's name. It stores these as five plain fields with matching read/write
''' properties. It takes part in .NET serialization through ISerializable: GetObjectData writes each
''' field under its member name, and the special constructor reads the fields back by those same
''' names. The two name lists must therefore stay in step.
''' </summary>
<Serializable()> _
Public Class ForecastDataSlices
    Implements System.Runtime.Serialization.ISerializable

#Region "Member Variables"

    Private m_FID As String
    Private m_USER_ID As Integer
    Private m_USER_NAME As String
    Private m_GROUP_FIELD As String
    Private m_SEL_VALUE As String

#End Region

#Region "Constructors/Destructors"

    ''' <summary>
    ''' Starts strings as empty rather than Nothing, so that the collection's ToUpper comparisons on
    ''' FID and GROUP_FIELD work on a freshly built slice.
    ''' </summary>
    Public Sub New()
        m_FID = ""
        m_USER_ID = 0
        m_USER_NAME = ""
        m_GROUP_FIELD = ""
        m_SEL_VALUE = ""
    End Sub

    ''' <summary>
    ''' Each field is read in its own Try block. If an entry is absent or cannot be converted,
    ''' GetValue throws and only that field falls back to its default. A stream holding just "m_FID"
    ''' and "m_USER_ID" still loads, with the name, group field and selected value all set to empty
    ''' strings.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        Try
            m_FID = CType(info.GetValue("m_FID", GetType(String)), String)
        Catch ex As Exception
            m_FID = ""
        End Try
        Try
            m_USER_ID = CType(info.GetValue("m_USER_ID", GetType(Integer)), Integer)
        Catch ex As Exception
            m_USER_ID = 0
        End Try
        Try
            m_USER_NAME = CType(info.GetValue("m_USER_NAME", GetType(String)), String)
        Catch ex As Exception
            m_USER_NAME = ""
        End Try
        Try
            m_GROUP_FIELD = CType(info.GetValue("m_GROUP_FIELD", GetType(String)), String)
        Catch ex As Exception
            m_GROUP_FIELD = ""
        End Try
        Try
            m_SEL_VALUE = CType(info.GetValue("m_SEL_VALUE", GetType(String)), String)
        Catch ex As Exception
            m_SEL_VALUE = ""
        End Try
    End Sub

    ''' <summary>
    ''' The names written here are the exact keys the deserialization constructor looks up; renaming
    ''' one side silently resets that field to its default on reading.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("m_FID", m_FID)
        info.AddValue("m_USER_ID", m_USER_ID)
        info.AddValue("m_USER_NAME", m_USER_NAME)
        info.AddValue("m_GROUP_FIELD", m_GROUP_FIELD)
        info.AddValue("m_SEL_VALUE", m_SEL_VALUE)
    End Sub

#End Region

#Region "Public Properties"

    Public Property FID() As String
        Get
            Return m_FID
        End Get
        Set(ByVal Value As String)
            m_FID = Value
        End Set
    End Property

    Public Property USER_ID() As Integer
        Get
            Return m_USER_ID
        End Get
        Set(ByVal Value As Integer)
            m_USER_ID = Value
        End Set
    End Property

    Public Property USER_NAME() As String
        Get
            Return m_USER_NAME
        End Get
        Set(ByVal Value As String)
            m_USER_NAME = Value
        End Set
    End Property

    Public Property GROUP_FIELD() As String
        Get
            Return m_GROUP_FIELD
        End Get
        Set(ByVal Value As String)
            m_GROUP_FIELD = Value
        End Set
    End Property

    Public Property SEL_VALUE() As String
        Get
            Return m_SEL_VALUE
        End Get
        Set(ByVal Value As String)
            m_SEL_VALUE = Value
        End Set
    End Property

#End Region

End Class
