' Holds one saved configuration for a generic table editor: a connection and source SQL to read
' from, a table name to write to, row and group permissions, header text, grouping settings, a
' field list, a connection mode and a timeout. Persistence goes through ISerializable.
' GetObjectData writes each backing field under a key that matches the field name. The
' deserialization constructor reads each key back by that same name, each in its own Try block. A
' stream that lacks a key, or holds a value that cannot be cast, still loads, and only that field
' falls back to a fixed default.
Imports System.Runtime.Serialization
Imports BrasaZa.DatabaseClasses

''' <summary>
''' Custom serialization needs both parts. The attribute lets a formatter accept the type, and
''' ISerializable makes the formatter call GetObjectData and the (info, context) constructor instead
''' of copying fields by reflection.
''' </summary>
<Serializable()> _
Public Class GenericTableEditorConfig
    Implements ISerializable

    ''' <summary>
    ''' Field initializers supply the defaults for a new config: Id -1, GroupName "Default",
    ''' AllowAddRows, AllowDeleteRows and ShowGroupingPanel True, ConnectionType DIRECT_TEXT and
    ''' TimeoutSeconds 120. Every string is empty and every other flag is False.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    'Serialization Handler
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New()

        ' Each key is read in its own Try so that one missing or mistyped entry cannot abort the
        ' rest. The Catch supplies that field's default and loading goes on. A stored Nothing
        ' raises no exception and is kept as Nothing.
        Try
            m_Id = CType(info.GetValue("m_Id", GetType(Integer)), Integer)
        Catch ex As Exception
            ' This fallback differs from the field initializer. A config deserialized without an
            ' "m_Id" key gets Id 0, while a freshly constructed one starts at -1.
            m_Id = 0
        End Try

        Try
            m_ConfigName = CType(info.GetValue("m_ConfigName", GetType(String)), String)
        Catch ex As Exception
            m_ConfigName = ""
        End Try

        Try
            m_ConfigDesc = CType(info.GetValue("m_ConfigDesc", GetType(String)), String)
        Catch ex As Exception
            m_ConfigDesc = ""
        End Try

        Try
            m_GroupName = CType(info.GetValue("m_GroupName", GetType(String)), String)
        Catch ex As Exception
            ' This matches the initializer, so an older stream without a group name lands in
            ' "Default" just as a new config does.
            m_GroupName = "Default"
        End Try

        Try
            m_Connection = CType(info.GetValue("m_Connection", GetType(ConnectionObject)), ConnectionObject)
        Catch ex As Exception
            ' A missing key yields a fresh ConnectionObject rather than Nothing, so callers
            ' reading Connection after loading an incomplete stream still get an object.
            m_Connection = New ConnectionObject
        End Try

        Try
            m_TableNameToUpdate = CType(info.GetValue("m_TableNameToUpdate", GetType(String)), String)
        Catch ex As Exception
            m_TableNameToUpdate = ""
        End Try

        Try
            m_TableSourceSQL = CType(info.GetValue("m_TableSourceSQL", GetType(String)), String)
        Catch ex As Exception
            m_TableSourceSQL = ""
        End Try

        Try
            m_IsReadOnly = CType(info.GetValue("m_IsReadOnly", GetType(Boolean)), Boolean)
        Catch ex As Exception
            ' The Boolean fallbacks here repeat the initializer values one for one. AllowAddRows,
            ' AllowDeleteRows and ShowGroupingPanel default to True and the rest to False, so an
            ' old stream behaves like a new config for any flag it lacks.
            m_IsReadOnly = False
        End Try

        Try
            m_AllowAddRows = CType(info.GetValue("m_AllowAddRows", GetType(Boolean)), Boolean)
        Catch ex As Exception
            m_AllowAddRows = True
        End Try

        Try
            m_AllowDeleteRows = CType(info.GetValue("m_AllowDeleteRows", GetType(Boolean)), Boolean)
        Catch ex As Exception
            m_AllowDeleteRows = True
        End Try

        Try
            m_HeaderText = CType(info.GetValue("m_HeaderText", GetType(String)), String)
        Catch ex As Exception
            m_HeaderText = ""
        End Try

        Try
            m_HeaderDesc = CType(info.GetValue("m_HeaderDesc", GetType(String)), String)
        Catch ex As Exception
            m_HeaderDesc = ""
        End Try

        Try
            m_AllowGroupDelete = CType(info.GetValue("m_AllowGroupDelete", GetType(Boolean)), Boolean)
        Catch ex As Exception
            m_AllowGroupDelete = False
        End Try

        Try
            m_AllowNewGroups = CType(info.GetValue("m_AllowNewGroups", GetType(Boolean)), Boolean)
        Catch ex As Exception
            m_AllowNewGroups = False
        End Try

        Try
            m_AllowGroupSaveAs = CType(info.GetValue("m_AllowGroupSaveAs", GetType(Boolean)), Boolean)
        Catch ex As Exception
            m_AllowGroupSaveAs = False
        End Try

        Try
            m_ShowGroupingPanel = CType(info.GetValue("m_ShowGroupingPanel", GetType(Boolean)), Boolean)
        Catch ex As Exception
            m_ShowGroupingPanel = True
        End Try

        Try
            m_GroupByField = CType(info.GetValue("m_GroupByField", GetType(String)), String)
        Catch ex As Exception
            m_GroupByField = ""
        End Try

        Try
            m_GroupByFieldCaption = CType(info.GetValue("m_GroupByFieldCaption", GetType(String)), String)
        Catch ex As Exception
            m_GroupByFieldCaption = ""
        End Try

        Try
            m_Fields = CType(info.GetValue("m_Fields", GetType(GenericTableEditorFields)), GenericTableEditorFields)
        Catch ex As Exception
            ' A missing field list becomes an empty GenericTableEditorFields rather than Nothing.
            m_Fields = New GenericTableEditorFields
        End Try

        Try
            m_ConnectionType = CType(info.GetValue("m_ConnectionType", GetType(String)), String)
        Catch ex As Exception
            ' A stored Nothing or blank value is kept in the field as read, because this
            ' assignment bypasses the property setter. The ConnectionType getter turns it into
            ' DIRECT_TEXT on first read.
            m_ConnectionType = DIRECT_TEXT
        End Try

        Try
            m_TimeoutSeconds = CType(info.GetValue("m_TimeoutSeconds", GetType(Integer)), Integer)
        Catch ex As Exception
            ' The timeout fallback equals the field initializer, so both new and incomplete
            ' configs use 120 seconds.
            m_TimeoutSeconds = 120
        End Try
    End Sub

    ''' <summary>
    ''' GetObjectData writes all 21 backing fields, each under the same key the constructor reads.
    ''' The order of AddValue calls does not matter because reading is by name, but a key renamed on
    ''' only one side makes that field reset to its default on every load. Connection and Fields are
    ''' added as objects, so the formatter serializes them too, and their types must be serializable
    ''' for this call to succeed.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("m_Id", m_Id)
        info.AddValue("m_ConfigName", m_ConfigName)
        info.AddValue("m_ConfigDesc", m_ConfigDesc)
        info.AddValue("m_GroupName", m_GroupName)
        info.AddValue("m_Connection", m_Connection)
        info.AddValue("m_TableNameToUpdate", m_TableNameToUpdate)
        info.AddValue("m_TableSourceSQL", m_TableSourceSQL)
        info.AddValue("m_IsReadOnly", m_IsReadOnly)
        info.AddValue("m_AllowAddRows", m_AllowAddRows)
        info.AddValue("m_AllowDeleteRows", m_AllowDeleteRows)
        info.AddValue("m_HeaderText", m_HeaderText)
        info.AddValue("m_HeaderDesc", m_HeaderDesc)
        info.AddValue("m_AllowGroupDelete", m_AllowGroupDelete)
        info.AddValue("m_AllowNewGroups", m_AllowNewGroups)
        info.AddValue("m_AllowGroupSaveAs", m_AllowGroupSaveAs)
        info.AddValue("m_ShowGroupingPanel", m_ShowGroupingPanel)
        info.AddValue("m_GroupByField", m_GroupByField)
        info.AddValue("m_GroupByFieldCaption", m_GroupByFieldCaption)
        info.AddValue("m_Fields", m_Fields)
        info.AddValue("m_ConnectionType", m_ConnectionType)
        info.AddValue("m_TimeoutSeconds", m_TimeoutSeconds)
    End Sub

    ''' <summary>
    ''' Id starts at -1 for a new config. After deserialization without the key it is 0, so code
    ''' that tests for a new record should not assume only one of these values.
    ''' </summary>
    Private m_Id As Integer = -1
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal value As Integer)
            m_Id = value
        End Set
    End Property

    Private m_ConfigName As String = ""
    <System.ComponentModel.Description(" <enter Desc> ")> _
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    Public Property ConfigName() As String
        Get
            Return m_ConfigName
        End Get
        Set(ByVal value As String)
            m_ConfigName = value
        End Set
    End Property

    Private m_ConfigDesc As String = ""
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property ConfigDesc() As String
        Get
            Return m_ConfigDesc
        End Get
        Set(ByVal value As String)
            m_ConfigDesc = value
        End Set
    End Property

    ''' <summary>
    ''' GroupName defaults to "Default" both here and in the deserialization fallback, so every
    ''' config belongs to some group name unless one is set to empty or Nothing.
    ''' </summary>
    Private m_GroupName As String = "Default"
    <System.ComponentModel.Description(" <enter Desc> ")> _
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    Public Property GroupName() As String
        Get
            Return m_GroupName
        End Get
        Set(ByVal value As String)
            m_GroupName = value
        End Set
    End Property

    ''' <summary>
    ''' Connection is created eagerly, so a new config never returns Nothing from this getter. The
    ''' setter accepts Nothing without checking.
    ''' </summary>
    Private m_Connection As New ConnectionObject()
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property Connection() As ConnectionObject
        Get
            Return m_Connection
        End Get
        Set(ByVal value As ConnectionObject)
            m_Connection = value
        End Set
    End Property

    Private m_TableNameToUpdate As String = ""
    <System.ComponentModel.Description(" <enter Desc> ")> _
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    Public Property TableNameToUpdate() As String
        Get
            Return m_TableNameToUpdate
        End Get
        Set(ByVal value As String)
            m_TableNameToUpdate = value
        End Set
    End Property

    Private m_TableSourceSQL As String = ""
    <System.ComponentModel.Description(" <enter Desc> ")> _
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    Public Property TableSourceSQL() As String
        Get
            Return m_TableSourceSQL
        End Get
        Set(ByVal value As String)
            m_TableSourceSQL = value
        End Set
    End Property

    ''' <summary>
    ''' IsReadOnly is stored independently of AllowAddRows and AllowDeleteRows. Nothing in this
    ''' class clears those flags when read-only is set, so any reconciling of them happens in the
    ''' code that reads them.
    ''' </summary>
    Private m_IsReadOnly As Boolean = False
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property IsReadOnly() As Boolean
        Get
            Return m_IsReadOnly
        End Get
        Set(ByVal value As Boolean)
            m_IsReadOnly = value
        End Set
    End Property

    Private m_AllowAddRows As Boolean = True
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property AllowAddRows() As Boolean
        Get
            Return m_AllowAddRows
        End Get
        Set(ByVal value As Boolean)
            m_AllowAddRows = value
        End Set
    End Property

    Private m_AllowDeleteRows As Boolean = True
    <System.ComponentModel.Description(" <enter Desc> ")> _
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    Public Property AllowDeleteRows() As Boolean
        Get
            Return m_AllowDeleteRows
        End Get
        Set(ByVal value As Boolean)
            m_AllowDeleteRows = value
        End Set
    End Property

    Private m_HeaderText As String = ""
    <System.ComponentModel.Description(" <enter Desc> ")> _
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    Public Property HeaderText() As String
        Get
            Return m_HeaderText
        End Get
        Set(ByVal value As String)
            m_HeaderText = value
        End Set
    End Property

    Private m_HeaderDesc As String = ""
    <System.ComponentModel.Description(" <enter Desc> ")> _
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    Public Property HeaderDesc() As String
        Get
            Return m_HeaderDesc
        End Get
        Set(ByVal value As String)
            m_HeaderDesc = value
        End Set
    End Property

    ''' <summary>
    ''' AllowGroupDelete, AllowNewGroups and AllowGroupSaveAs all default to False both here and on
    ''' deserialization.
    ''' </summary>
    Private m_AllowGroupDelete As Boolean = False
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property AllowGroupDelete() As Boolean
        Get
            Return m_AllowGroupDelete
        End Get
        Set(ByVal value As Boolean)
            m_AllowGroupDelete = value
        End Set
    End Property

    Private m_AllowNewGroups As Boolean = False
    <System.ComponentModel.Description(" <enter Desc> ")> _
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    Public Property AllowNewGroups() As Boolean
        Get
            Return m_AllowNewGroups
        End Get
        Set(ByVal value As Boolean)
            m_AllowNewGroups = value
        End Set
    End Property

    Private m_AllowGroupSaveAs As Boolean = False
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property AllowGroupSaveAs() As Boolean
        Get
            Return m_AllowGroupSaveAs
        End Get
        Set(ByVal value As Boolean)
            m_AllowGroupSaveAs = value
        End Set
    End Property

    Private m_ShowGroupingPanel As Boolean = True
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property ShowGroupingPanel() As Boolean
        Get
            Return m_ShowGroupingPanel
        End Get
        Set(ByVal value As Boolean)
            m_ShowGroupingPanel = value
        End Set
    End Property

    ''' <summary>
    ''' GroupByField and GroupByFieldCaption are plain strings with no check that the named field
    ''' exists in Fields. An empty string is the default in both construction paths.
    ''' </summary>
    Private m_GroupByField As String = ""
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property GroupByField() As String
        Get
            Return m_GroupByField
        End Get
        Set(ByVal value As String)
            m_GroupByField = value
        End Set
    End Property

    Private m_GroupByFieldCaption As String = ""
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    <System.ComponentModel.Description(" <enter Desc> ")> _
    Public Property GroupByFieldCaption() As String
        Get
            Return m_GroupByFieldCaption
        End Get
        Set(ByVal value As String)
            m_GroupByFieldCaption = value
        End Set
    End Property

    ''' <summary>
    ''' The field list is created eagerly like Connection, so a new config always has an empty list
    ''' to add to. The setter stores whatever it is given, including Nothing.
    ''' </summary>
    Private m_Fields As New GenericTableEditorFields
    <System.ComponentModel.Description(" <enter Desc> ")> _
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    Public Property Fields() As GenericTableEditorFields
        Get
            Return m_Fields
        End Get
        Set(ByVal value As GenericTableEditorFields)
            m_Fields = value
        End Set
    End Property

    Private m_ConnectionType As String = DIRECT_TEXT
    <System.ComponentModel.Description(" <enter Desc> ")> _
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    Public Property ConnectionType() As String
        Get
            ' The getter normalizes as well as the setter, because the deserialization constructor
            ' writes the field directly. The Nothing test must come before Trim, since calling
            ' Trim on Nothing throws. For example, a stored "   " trims to "", becomes DIRECT_TEXT
            ' and is written back, so later reads return "DIRECT" without normalizing again.
            If m_ConnectionType Is Nothing Then
                m_ConnectionType = DIRECT_TEXT
            End If
            If m_ConnectionType.Trim() = "" Then
                m_ConnectionType = DIRECT_TEXT
            End If
            Return m_ConnectionType
        End Get
        Set(ByVal value As String)
            ' Nothing, empty and whitespace-only input all become DIRECT_TEXT. Any other text is
            ' stored exactly as given, including values that match neither constant, such as a
            ' lowercase "direct". The setter does no case folding and no validation against the
            ' two constants.
            m_ConnectionType = value
            If m_ConnectionType Is Nothing Then
                m_ConnectionType = DIRECT_TEXT
            End If
            If m_ConnectionType.Trim() = "" Then
                m_ConnectionType = DIRECT_TEXT
            End If
        End Set
    End Property

    ''' <summary>
    ''' These public constants give callers fixed strings to set and compare ConnectionType against.
    ''' DIRECT_TEXT is also the fallback the property uses for a missing or blank value.
    ''' </summary>
    Public Const DIRECT_TEXT As String = "DIRECT"
    Public Const WEBSERVICE_TEXT As String = "WEBSERVICE"

    ''' <summary>
    ''' The timeout is in seconds and has no range check. Zero or negative values are stored as
    ''' given, and both construction paths default to 120.
    ''' </summary>
    Private m_TimeoutSeconds As Integer = 120
    <System.ComponentModel.Description(" <enter Desc> ")> _
    <System.ComponentModel.Category(" <enter properties group name> ")> _
    Public Property TimeoutSeconds() As Integer
        Get
            Return m_TimeoutSeconds
        End Get
        Set(ByVal value As Integer)
            m_TimeoutSeconds = value
        End Set
    End Property

End Class
