' Holds one saved query design (selected fields tree, query-level calculations, conditions, sorts,
' source binding and pivot settings) and turns it into SQL text against an ERDocument that
' supplies aliases, shared conditions, joins and the connection. The custom ISerializable pair
' writes every persisted field under its own name and reads each one back in a separate Try, so a
' stream missing a key still loads with a default. InitializeUserProfileSecurity must run before
' BuildSQL for its profile conditions to reach the SQL. ResyncPivotFields reads the best-guess
' pivot list that only BuildSQL fills. BuildSQL also leaves the unsubstituted SQL, the connection
' object and the output alias list on the document.
Imports QueryDesigner.RDFramework
Imports QueryDesigner.RelationalDatabaseUI
Imports QueryDesigner.Managers
Imports VIS.VISUtils

Namespace Documents
''' <summary>
''' Serializable together with ISerializable means runtime serialization goes through GetObjectData
''' and the (info, context) constructor instead of copying fields, so any field added to the class
''' must be added to both or it is lost on a round trip.
''' </summary>
<Serializable()> _
Public Class QueryDocument
    Implements System.Runtime.Serialization.ISerializable

    ''' <summary>
    ''' Builds an empty, unnamed design with no parent; SourceId, SourcePath, LastKnownSourceName
    ''' and SourceType are left at their type defaults here (0, Nothing, Nothing, WORLD) until set.
    ''' </summary>
    Sub New()
        m_SelectedFieldsTree = New WorldTreeObject
        ' Guarantees the node collection exists, since BuildSQL enumerates SelectedTree.Nodes
        ' without a null check.
        If m_SelectedFieldsTree.Nodes Is Nothing Then
            m_SelectedFieldsTree.Nodes = New WorldTreeNodes
        End If
        m_Calcs = New DBInstance.DatabaseClasses.FileStructureCollection
        m_Conditions = New ConditionsCollection
        m_Sorts = New SortObjects
        ' Counter behind GetNextFieldId, which pre-increments, so the first id issued from a new
        ' design is 1.
        m_FieldIds = 0
        m_QueryName = "Untitled"
        m_QueryDesc = ""
        ' Starts at -1; InitializeUserProfileSecurity writes this value into each profile node
        ' tag, so a design without an assigned id tags its nodes with -1.
        m_Id = -1
        m_AliasFieldsList = New ArrayList
        ' New designs bind to WebService, whereas a deserialized stream lacking this key falls
        ' back to Local.
        m_SourceBindingLocale = SourceLocale.WebService
        m_RuntimeConnectionObj = Nothing
        m_RuntimeSQL = ""
        m_ProfileConditions = New ConditionsCollection
        m_RuntimeParameters = New BSParametersCollection
        m_IsPublished = False
        m_QuickQueryConditions = New QuickQueryConditions
        m_ParentDocument = Nothing
        m_PivotFields = New PivotFieldCollection
        ' Scratch list rebuilt by every BuildSQL call and consumed by ResyncPivotFields; it is
        ' neither written by GetObjectData nor restored on load.
        m_PivotFieldsLastBestGuess = New PivotFieldCollection
        m_DoPostPivoting = False
        m_PivotFieldCamelCase = True
        ' Pivot naming defaults for a new design are a space separator, camel casing on and nulls
        ' defaulted; the deserializing constructor uses other fallbacks (empty separator, both
        ' flags False) when these keys are missing.
        m_PivotFieldSeparator = " "
        m_PivotDefaultNulls = True
        m_PostDateFormat = ""
        m_LOVSelectionType = LOVSelectionTypes.MultiSelection
    End Sub

    ''' <summary>
    ''' Same defaults as the parameterless constructor plus the parent reference, so the two must be
    ''' kept in step when fields are added.
    ''' </summary>
    Sub New(ByRef ParentDocument As Object)
        m_SelectedFieldsTree = New WorldTreeObject
        If m_SelectedFieldsTree.Nodes Is Nothing Then
            m_SelectedFieldsTree.Nodes = New WorldTreeNodes
        End If
        m_Calcs = New DBInstance.DatabaseClasses.FileStructureCollection
        m_Conditions = New ConditionsCollection
        m_Sorts = New SortObjects
        m_FieldIds = 0
        m_QueryName = "Untitled"
        m_QueryDesc = ""
        m_Id = -1
        m_AliasFieldsList = New ArrayList
        m_SourceBindingLocale = SourceLocale.WebService
        m_RuntimeConnectionObj = Nothing
        m_RuntimeSQL = ""
        m_ProfileConditions = New ConditionsCollection
        m_RuntimeParameters = New BSParametersCollection
        m_IsPublished = False
        m_QuickQueryConditions = New QuickQueryConditions
        ' The parent is kept as a plain Object and GetObjectData does not write it, so a
        ' deserialized document has no parent until ParentDocument is set.
        m_ParentDocument = ParentDocument
        m_PivotFields = New PivotFieldCollection
        m_PivotFieldsLastBestGuess = New PivotFieldCollection
        m_DoPostPivoting = False
        m_PivotFieldCamelCase = True
        m_PivotFieldSeparator = " "
        m_PivotDefaultNulls = True
        m_PostDateFormat = ""
        m_LOVSelectionType = LOVSelectionTypes.MultiSelection
    End Sub

    ''' <summary>
    ''' Deserializing constructor: each key is read inside its own Try, so a stream that lacks a
    ''' field or holds a value of an incompatible type still loads, with only that field falling
    ''' back to its default instead of the whole document failing.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                            ByVal context As System.Runtime.Serialization.StreamingContext)


        Try
            ' SerializationInfo.GetValue throws when the key is absent, and the Catch turns that
            ' into the -1 id.
            m_Id = info.GetValue("m_Id", GetType(Integer))
        Catch ex As Exception
            m_Id = -1
        End Try


        Try
            m_SelectedFieldsTree = New WorldTreeObject
            ' A key stored as Nothing comes back as Nothing without an exception, so the tree can
            ' still be Nothing afterwards; unlike the other constructors, Nodes is not ensured
            ' here.
            m_SelectedFieldsTree = info.GetValue("m_SelectedFieldsTree", GetType(WorldTreeObject))
        Catch ex As Exception
            m_SelectedFieldsTree = New WorldTreeObject
        End Try

        Try
            m_Calcs = New DBInstance.DatabaseClasses.FileStructureCollection
            m_Calcs = info.GetValue("m_Calcs", GetType(DBInstance.DatabaseClasses.FileStructureCollection))
        Catch ex As Exception
            m_Calcs = New DBInstance.DatabaseClasses.FileStructureCollection
        End Try


        Try
            m_Conditions = New ConditionsCollection
            ' User and profile conditions are restored separately, so profile conditions saved
            ' with the document come back without InitializeUserProfileSecurity running again.
            m_Conditions = info.GetValue("m_Conditions", GetType(ConditionsCollection))
        Catch ex As Exception
            m_Conditions = New ConditionsCollection
        End Try

        Try
            m_ProfileConditions = New ConditionsCollection
            m_ProfileConditions = info.GetValue("m_ProfileConditions", GetType(ConditionsCollection))
        Catch ex As Exception
            m_ProfileConditions = New ConditionsCollection
        End Try

        Try
            m_Sorts = New SortObjects
            m_Sorts = info.GetValue("m_Sorts", GetType(SortObjects))
        Catch ex As Exception
            m_Sorts = New SortObjects
        End Try


        Try
            ' Restoring the counter keeps field ids unique across save and load: a document saved
            ' with the counter at 7 issues 8 next.
            m_FieldIds = info.GetValue("m_FieldIds", GetType(Integer))
        Catch ex As Exception
            m_FieldIds = 0
        End Try

        Try
            m_QueryName = info.GetValue("m_QueryName", GetType(String))
        Catch ex As Exception
            m_QueryName = "Untitled"
        End Try

        Try
            m_QueryDesc = info.GetValue("m_QueryDesc", GetType(String))
        Catch ex As Exception
            m_QueryDesc = ""
        End Try

        Try
            ' The fallback is Local here, not the WebService value the other constructors use.
            m_SourceBindingLocale = info.GetValue("m_SourceBindingLocale", GetType(SourceLocale))
        Catch ex As Exception
            m_SourceBindingLocale = SourceLocale.Local
        End Try

        Try
            ' The four source fields receive explicit fallbacks only in this constructor: -1, an
            ' empty path, "Unknown" and WORLD.
            m_SourceId = info.GetValue("m_SourceId", GetType(Integer))
        Catch ex As Exception
            m_SourceId = -1
        End Try

        Try
            m_SourcePath = info.GetValue("m_SourcePath", GetType(String))
        Catch ex As Exception
            m_SourcePath = ""
        End Try

        Try
            m_LastKnownSourceName = info.GetValue("m_LastKnownSourceName", GetType(String))
        Catch ex As Exception
            m_LastKnownSourceName = "Unknown"
        End Try

        Try
            m_SourceType = info.GetValue("m_SourceType", GetType(SourceTypes))
        Catch ex As Exception
            m_SourceType = SourceTypes.WORLD
        End Try


        Try
            ' No pre-assignment here: a list stored as Nothing stays Nothing, which BuildSQL
            ' tolerates by recreating the list before use.
            m_AliasFieldsList = info.GetValue("m_AliasFieldsList", GetType(ArrayList))
        Catch ex As Exception
            m_AliasFieldsList = New ArrayList
        End Try

        Try
            ' A stored Nothing and a missing key both leave the connection unset; BuildSQL
            ' refreshes it from the ERDocument on each call.
            m_RuntimeConnectionObj = info.GetValue("m_RuntimeConnectionObj", GetType(DBInstance.DatabaseClasses.ConnectionObject))
        Catch ex As Exception
            m_RuntimeConnectionObj = Nothing
        End Try

        Try
            m_RuntimeSQL = info.GetValue("m_RuntimeSQL", GetType(String))
        Catch ex As Exception
            m_RuntimeSQL = ""
        End Try


        Try
            m_RuntimeParameters = New BSParametersCollection
            m_RuntimeParameters = info.GetValue("m_RuntimeParameters", GetType(BSParametersCollection))
        Catch ex As Exception
            m_RuntimeParameters = New BSParametersCollection
        End Try

        Try
            m_IsPublished = info.GetValue("m_IsPublished", GetType(Boolean))
        Catch ex As Exception
            m_IsPublished = False
        End Try


        Try
            ' A stored Nothing is kept as Nothing; only a read failure produces a fresh
            ' QuickQueryConditions.
            m_QuickQueryConditions = info.GetValue("m_QuickQueryConditions", GetType(QuickQueryConditions))
        Catch ex As Exception
            m_QuickQueryConditions = New QuickQueryConditions
        End Try

        Try
            m_PivotFields = info.GetValue("m_PivotFields", GetType(PivotFieldCollection))
        Catch ex As Exception
            m_PivotFields = New PivotFieldCollection
        End Try

        Try
            m_DoPostPivoting = info.GetValue("m_DoPostPivoting", GetType(Boolean))
        Catch ex As Exception
            m_DoPostPivoting = False
        End Try

        Try
            m_PivotFieldSeparator = info.GetValue("m_PivotFieldSeparator", GetType(String))
        Catch ex As Exception
            ' The fallback is an empty separator, unlike the single space a new design gets.
            m_PivotFieldSeparator = ""
        End Try

        Try
            m_PivotFieldCamelCase = info.GetValue("m_PivotFieldCamelCase", GetType(Boolean))
        Catch ex As Exception
            ' A missing key gives False here while a new design starts with camel casing on;
            ' PivotDefaultNulls below differs in the same way.
            m_PivotFieldCamelCase = False
        End Try

        Try
            m_PivotDefaultNulls = info.GetValue("m_PivotDefaultNulls", GetType(Boolean))
        Catch ex As Exception
            m_PivotDefaultNulls = False
        End Try

        Try
            m_PostDateFormat = info.GetValue("m_PostDateFormat", GetType(String))
        Catch ex As Exception
            m_PostDateFormat = ""
        End Try

        Try
            m_LOVSelectionType = info.GetValue("m_LOVSelectionType", GetType(LOVSelectionTypes))
        Catch ex As Exception
            m_LOVSelectionType = LOVSelectionTypes.MultiSelection
        End Try

    End Sub

    ''' <summary>
    ''' Writes every persisted field under its member name; each name must equal the key the
    ''' deserializing constructor reads, because a mismatch silently falls back to a default on load
    ''' instead of failing. ParentDocument and the best-guess pivot list are not written.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                            ByVal context As System.Runtime.Serialization.StreamingContext) _
                            Implements System.Runtime.Serialization.ISerializable.GetObjectData
        info.AddValue("m_Id", m_Id)
        info.AddValue("m_SelectedFieldsTree", m_SelectedFieldsTree)
        info.AddValue("m_Calcs", m_Calcs)
        info.AddValue("m_Conditions", m_Conditions)
        info.AddValue("m_ProfileConditions", m_ProfileConditions)
        info.AddValue("m_Sorts", m_Sorts)
        info.AddValue("m_FieldIds", m_FieldIds)
        info.AddValue("m_QueryName", m_QueryName)
        info.AddValue("m_QueryDesc", m_QueryDesc)
        info.AddValue("m_SourceBindingLocale", m_SourceBindingLocale)
        info.AddValue("m_SourceId", m_SourceId)
        info.AddValue("m_SourcePath", m_SourcePath)
        info.AddValue("m_LastKnownSourceName", m_LastKnownSourceName)
        info.AddValue("m_SourceType", m_SourceType)
        info.AddValue("m_AliasFieldsList", m_AliasFieldsList)
        info.AddValue("m_RuntimeConnectionObj", m_RuntimeConnectionObj)
        info.AddValue("m_RuntimeSQL", m_RuntimeSQL)
        info.AddValue("m_RuntimeParameters", m_RuntimeParameters)
        info.AddValue("m_IsPublished", m_IsPublished)
        info.AddValue("m_QuickQueryConditions", m_QuickQueryConditions)
        info.AddValue("m_PivotFields", m_PivotFields)
        info.AddValue("m_DoPostPivoting", m_DoPostPivoting)
        info.AddValue("m_PivotFieldSeparator", m_PivotFieldSeparator)
        info.AddValue("m_PivotFieldCamelCase", m_PivotFieldCamelCase)
        info.AddValue("m_PivotDefaultNulls", m_PivotDefaultNulls)
        info.AddValue("m_PostDateFormat", m_PostDateFormat)
        info.AddValue("m_LOVSelectionType", m_LOVSelectionType)
    End Sub


    ''' <summary>
    ''' Document id, also embedded in the NodeTag of each profile condition node.
    ''' </summary>
    Private m_Id As Integer
    ''' <summary>
    ''' Root of the selected-fields tree; each node's NodeTag is parsed into field id, field name
    ''' and entity alias, and a NodeAction of "GROUP" puts the field into GROUP BY.
    ''' </summary>
    Private m_SelectedFieldsTree As WorldTreeObject
    ''' <summary>
    ''' Query-level calculations; only entries with SelectedForQuery set and non-blank Calculation
    ''' text reach the SQL.
    ''' </summary>
    Private m_Calcs As DBInstance.DatabaseClasses.FileStructureCollection
    ''' <summary>
    ''' User and common conditions of this query, split by ConditionType and ConditionSQLType into
    ''' separate WHERE and HAVING parts in BuildSQL.
    ''' </summary>
    Private m_Conditions As ConditionsCollection
    ''' <summary>
    ''' Built by InitializeUserProfileSecurity and replaced wholesale on each call; BuildSQL applies
    ''' these only when hidden conditions are included.
    ''' </summary>
    Private m_ProfileConditions As ConditionsCollection
    Private m_Sorts As SortObjects
    Private m_FieldIds As Integer
    Private m_QueryName As String
    Private m_QueryDesc As String
    ''' <summary>
    ''' Output column aliases written by the last BuildSQL in SELECT order; AlterAliasIfExists
    ''' searches this list to keep aliases unique.
    ''' </summary>
    Private m_AliasFieldsList As ArrayList
    Private m_ParentDocument As Object
    Private m_QuickQueryConditions As QuickQueryConditions

    Private m_SourceBindingLocale As SourceLocale
    ''' <summary>
    ''' Compared with each profile row's WORLD_ID to decide which security rows apply to this query.
    ''' </summary>
    Private m_SourceId As Integer
    Private m_SourcePath As String
    Private m_LastKnownSourceName As String
    Private m_SourceType As SourceTypes
    Private m_IsPublished As Boolean
    Private m_LOVSelectionType As LOVSelectionTypes

    ''' <summary>
    ''' Connection and SQL captured by the last BuildSQL; RuntimeSQL holds the text from before
    ''' parameter substitution, since substitution is applied only to the returned copy.
    ''' </summary>
    Private m_RuntimeConnectionObj As DBInstance.DatabaseClasses.ConnectionObject
    Private m_RuntimeSQL As String
    ''' <summary>
    ''' Runtime parameter values, used both to drop user conditions whose parameters are empty or
    ''' star and to substitute values into the returned SQL.
    ''' </summary>
    Private m_RuntimeParameters As BSParametersCollection

    ''' <summary>
    ''' Persisted pivot layout, merged from the best-guess list by ResyncPivotFields rather than
    ''' rebuilt from scratch.
    ''' </summary>
    Private m_PivotFields As PivotFieldCollection
    Private m_PivotFieldSeparator As String
    Private m_PivotFieldCamelCase As Boolean
    Private m_PivotDefaultNulls As Boolean
    Private m_DoPostPivoting As Boolean
    Private m_PostDateFormat As String
    ''' <summary>
    ''' Best-guess field list from the last BuildSQL: Key for grouped tree fields and AsDefined
    ''' calculations, Measure for everything else.
    ''' </summary>
    Private m_PivotFieldsLastBestGuess As PivotFieldCollection

    ''' <summary>
    ''' Image-index codes for field nodes; CALC_FIELD is compared with a sort entry's NodeImageIndex
    ''' in BuildSQL to decide whether its expression is used raw or passed through FormatField.
    ''' </summary>
    Private Const BOOL_FIELD As Integer = 9
    Private Const BINARY_FIELD As Integer = 10
    Private Const CALENDAR_FIELD As Integer = 11
    Private Const GENERIC_FIELD As Integer = 12
    Private Const IMAGE_FIELD As Integer = 13
    Private Const NUMBER_FIELD As Integer = 14
    Private Const TEXT_FIELD As Integer = 15
    Private Const CALC_FIELD As Integer = 16
    Private Const SQL_AGGR_FIELD As Integer = 17

    ''' <summary>
    ''' Stored in m_SourceType and serialized by value; WORLD is also the fallback when the key is
    ''' missing from a stream.
    ''' </summary>
    Public Enum SourceTypes
        WORLD = 0
        QUERIES = 1
    End Enum

    ''' <summary>
    ''' Persisted by value, so renumbering the members would change the meaning of documents already
    ''' saved.
    ''' </summary>
    Public Enum SourceLocale
        Local = 0
        WebService = 1
    End Enum
    ''' <summary>
    ''' Persisted selection mode; MultiSelection is the value every constructor path starts with,
    ''' including a stream missing the key.
    ''' </summary>
    Public Enum LOVSelectionTypes
        SingleSelection = 0
        MultiSelection = 1
    End Enum

#Region " Properties "
    ''' <summary>
    ''' Hidden from the property grid, and XmlIgnore keeps it out of XML serialization too; the
    ''' setter accepts any object without checks.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    <System.ComponentModel.Browsable(False)> _
    Public Property ParentDocument() As Object
        Get
            Return m_ParentDocument
        End Get
        Set(ByVal Value As Object)
            m_ParentDocument = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Integer)
            m_Id = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property IsPublished() As Boolean
        Get
            Return m_IsPublished
        End Get
        Set(ByVal Value As Boolean)
            m_IsPublished = Value
        End Set
    End Property

    ''' <summary>
    ''' Shown under Attributes in the property grid, with Repaint refreshing the grid on change; the
    ''' setter accepts any value, including an empty name.
    ''' </summary>
    <System.ComponentModel.Category("Attributes"), _
    System.ComponentModel.Description("Name of this Query"), _
    System.ComponentModel.RefreshPropertiesAttribute(System.ComponentModel.RefreshProperties.Repaint), _
    System.ComponentModel.NotifyParentProperty(True)> _
    Public Property QueryName() As String
        Get
            Return m_QueryName
        End Get
        Set(ByVal Value As String)
            m_QueryName = Value
        End Set
    End Property

    ''' <summary>
    ''' Backed by m_QueryDesc and edited in the grid through UITypeEditor_RTFTextEditor; the text is
    ''' stored exactly as that editor returns it.
    ''' </summary>
    <System.ComponentModel.Editor(GetType(UITypeEditor_RTFTextEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.Description("Description of this Query and its overall contents.  Used for user help"), _
    System.ComponentModel.RefreshPropertiesAttribute(System.ComponentModel.RefreshProperties.Repaint), _
    System.ComponentModel.NotifyParentProperty(True), _
    System.ComponentModel.Category("Attributes")> _
    Public Property Description() As String
        Get
            Return m_QueryDesc
        End Get
        Set(ByVal Value As String)
            m_QueryDesc = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the live list object, which BuildSQL clears and refills on every call, so a caller
    ''' holding it sees the aliases of the latest build.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public ReadOnly Property AliasFieldsList() As ArrayList
        Get
            Return m_AliasFieldsList
        End Get
    End Property

    ''' <summary>
    ''' The setter replaces the tree without ensuring its Nodes collection exists, which BuildSQL
    ''' needs when it walks the tree.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property SelectedTree() As WorldTreeObject
        Get
            Return m_SelectedFieldsTree
        End Get
        Set(ByVal Value As WorldTreeObject)
            m_SelectedFieldsTree = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property Calculations() As DBInstance.DatabaseClasses.FileStructureCollection
        Get
            Return m_Calcs
        End Get
        Set(ByVal Value As DBInstance.DatabaseClasses.FileStructureCollection)
            m_Calcs = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property Conditions() As ConditionsCollection
        Get
            Return m_Conditions
        End Get
        Set(ByVal Value As ConditionsCollection)
            m_Conditions = Value
        End Set
    End Property

    ''' <summary>
    ''' InitializeUserProfileSecurity replaces this collection each time it runs, so values assigned
    ''' here are lost on its next call.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property ProfileConditions() As ConditionsCollection
        Get
            Return m_ProfileConditions
        End Get
        Set(ByVal Value As ConditionsCollection)
            m_ProfileConditions = Value
        End Set
    End Property


    <System.ComponentModel.Browsable(False)> _
    Public Property Sorts() As SortObjects
        Get
            Return m_Sorts
        End Get
        Set(ByVal Value As SortObjects)
            m_Sorts = Value
        End Set
    End Property


    ''' <summary>
    ''' Pre-increments and returns the counter, so a new design issues ids 1, 2, 3 and so on; since
    ''' the counter is serialized, numbering resumes after a reload.
    ''' </summary>
    Public Function GetNextFieldId() As Integer
        m_FieldIds = m_FieldIds + 1
        Return m_FieldIds
    End Function

    ''' <summary>
    ''' Direct access to the counter: setting it to n makes the next GetNextFieldId return n + 1.
    ''' </summary>
    Public Property FieldIds() As Integer
        Get
            Return m_FieldIds
        End Get
        Set(ByVal Value As Integer)
            m_FieldIds = Value
        End Set
    End Property

    Public Property SourceBindingLocale() As SourceLocale
        Get
            Return m_SourceBindingLocale
        End Get
        Set(ByVal Value As SourceLocale)
            m_SourceBindingLocale = Value
        End Set
    End Property

    ''' <summary>
    ''' Must equal the WORLD_ID of the profile rows for InitializeUserProfileSecurity to apply them.
    ''' </summary>
    Public Property SourceId() As Integer
        Get
            Return m_SourceId
        End Get
        Set(ByVal Value As Integer)
            m_SourceId = Value
        End Set
    End Property

    Public Property SourceType() As SourceTypes
        Get
            Return (m_SourceType)
        End Get
        Set(ByVal Value As SourceTypes)
            m_SourceType = Value
        End Set
    End Property

    Public Property SourcePath() As String
        Get
            Return m_SourcePath
        End Get
        Set(ByVal Value As String)
            m_SourcePath = Value
        End Set
    End Property

    Public Property LastKnownSourceName() As String
        Get
            Return m_LastKnownSourceName
        End Get
        Set(ByVal Value As String)
            m_LastKnownSourceName = Value
        End Set
    End Property

    ''' <summary>
    ''' Set by BuildSQL from xDoc.GetConnectionObject and left unchanged when that call throws.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property RuntimeConnectionObj() As DBInstance.DatabaseClasses.ConnectionObject
        Get
            Return (m_RuntimeConnectionObj)
        End Get
        Set(ByVal Value As DBInstance.DatabaseClasses.ConnectionObject)
            m_RuntimeConnectionObj = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the SQL as BuildSQL assembled it, before runtime parameter values were substituted.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property RuntimeSQL() As String
        Get
            Return m_RuntimeSQL
        End Get
        Set(ByVal Value As String)
            m_RuntimeSQL = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property RuntimeParameters() As BSParametersCollection
        Get
            Return (m_RuntimeParameters)
        End Get
        Set(ByVal Value As BSParametersCollection)
            m_RuntimeParameters = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property QuickQueryConditions() As QuickQueryConditions
        Get
            Return (m_QuickQueryConditions)
        End Get
        Set(ByVal Value As QuickQueryConditions)
            m_QuickQueryConditions = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property PivotFields() As PivotFieldCollection
        Get
            Return (m_PivotFields)
        End Get
        Set(ByVal Value As PivotFieldCollection)
            m_PivotFields = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property DoPostPivoting() As Boolean
        Get
            Return (m_DoPostPivoting)
        End Get
        Set(ByVal Value As Boolean)
            m_DoPostPivoting = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property PivotFieldSeparator() As String
        Get
            Return (m_PivotFieldSeparator)
        End Get
        Set(ByVal Value As String)
            m_PivotFieldSeparator = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property PivotFieldCamelCase() As Boolean
        Get
            Return (m_PivotFieldCamelCase)
        End Get
        Set(ByVal Value As Boolean)
            m_PivotFieldCamelCase = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property PivotDefaultNulls() As Boolean
        Get
            Return (m_PivotDefaultNulls)
        End Get
        Set(ByVal Value As Boolean)
            m_PivotDefaultNulls = Value
        End Set
    End Property
    <System.ComponentModel.Browsable(False)> _
    Public Property PostDateFormat() As String
        Get
            Return (m_PostDateFormat)
        End Get
        Set(ByVal Value As String)
            m_PostDateFormat = Value
        End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property LOVSelectionType() As LOVSelectionTypes
        Get
            Return (m_LOVSelectionType)
        End Get
        Set(ByVal Value As LOVSelectionTypes)
            m_LOVSelectionType = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Hands this document to a QueryDocumentManager and returns whatever text that manager's
    ''' SerializeToText produces.
    ''' </summary>
    Public Function SerializeToXMLText() As String
        Dim mgr As New QueryDocumentManager
        mgr.Document = Me
        Return mgr.SerializeToText()
    End Function
    ''' <summary>
    ''' Returns True when two selected fields resolve to the same non-blank column alias in xDoc.
    ''' Each alias goes into a Hashtable as a key, and the exception from a duplicate key ends the
    ''' loop: fields whose ids both map to "Amount" make the second Add throw and give True. Nodes
    ''' without an alias are not checked, a Nothing xDoc gives False, and any other error is
    ''' swallowed, returning what was found so far.
    ''' </summary>
    Public Function AreDuplicateFieldsSelected(ByVal xDoc As ERDocument) As Boolean
        Dim rtnvalue As Boolean = False
        Dim aliasName As String
        Dim fieldName As String
        Dim intFieldId As Integer
        Dim entityAlias As String
        Dim aliasHT As Hashtable
        Dim wNode As WorldTreeNode

        intFieldId = 0
        fieldName = ""
        entityAlias = ""
        aliasName = ""
        aliasHT = New Hashtable

        Try
            If Not m_SelectedFieldsTree Is Nothing Then
                If Not m_SelectedFieldsTree.Nodes Is Nothing Then

                    For Each wNode In m_SelectedFieldsTree.Nodes
                        ' ParseFieldIds fills the three ByRef variables from the node tag; only
                        ' the id is used here.
                        Call BrasaZa.Globals.ParseFieldIds(wNode.NodeTag, intFieldId, fieldName, entityAlias)
                        If Not xDoc Is Nothing Then
                            aliasName = xDoc.GetAliasColumnName(intFieldId)
                            If aliasName Is Nothing Then
                                aliasName = ""
                            End If
                            ' Whitespace-only aliases count as no alias and are not compared.
                            If aliasName.Trim <> "" Then
                                Try
                                    ' Hashtable keys compare case-sensitively by default, so
                                    ' "Amount" and "amount" do not count as duplicates.
                                    aliasHT.Add(aliasName, aliasName)
                                Catch ex As Exception
                                    rtnvalue = True
                                    Exit For
                                End Try
                            End If
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            'silently swallow error
        End Try

        Return rtnvalue

    End Function
    ''' <summary>
    ''' Builds the single hidden profile condition from the first table of Profiles. Earlier profile
    ''' conditions are discarded first, so a second call replaces rather than adds, and an unusable
    ''' DataSet leaves none. An ERRORS table with a message throws that message; a table named
    ''' anything but PROFILES adds nothing. It returns True on every path that returns, so failure
    ''' is reported only by the exception.
    ''' </summary>
    Public Function InitializeUserProfileSecurity(ByVal Profiles As DataSet) As Boolean
        'Reads through the passed in profile rows and determines if there are any security conditions that
        'should be set for this query.
        'Note this function should only be called once per query when executing a view.
        Dim buf As String = ""
        Dim FirstOne As Boolean = True
        Dim bufSec As String = ""
        Dim tblName As String = ""
        Dim colName As String = ""
        Dim [Operator] As String = ""
        Dim Value1 As String = ""
        Dim Value2 As String = ""
        Dim worldId As Integer = -1
        Dim aConditionNode As ConditionNode
        Dim securityConditionNodes As ArrayList
        Dim dRow As DataRow
        Dim securityCondition As Conditions
        Dim profileTable As DataTable
        Dim rtnvalue As Boolean = True

        ' Nodes are gathered while the SQL text is built and copied into the condition only if
        ' that text turns out non-blank.
        securityConditionNodes = New ArrayList
        securityCondition = Nothing

        'clear out previously defined profile conditions
        m_ProfileConditions = New ConditionsCollection

        ' Each level is checked for Nothing before use, so a Nothing or table-less DataSet just
        ' leaves the profile conditions empty.
        If Not Profiles Is Nothing Then
            If Not Profiles.Tables Is Nothing Then
                If Profiles.Tables.Count > 0 Then
                    If Not Profiles.Tables.Item(0) Is Nothing Then
                        ' Only the first table is read; any further tables are ignored.
                        profileTable = Profiles.Tables.Item(0)
                        'the server's error reply: the user's profiles are not known, so no SQL may go without them
                        If profileTable.TableName = "ERRORS" AndAlso profileTable.Rows.Count > 0 AndAlso Not IsDBNull(profileTable.Rows(0)("ERRORMESSAGE")) Then Throw New Exception(CStr(profileTable.Rows(0)("ERRORMESSAGE")))
                        If profileTable.TableName = "PROFILES" Then
                            For Each dRow In profileTable.Rows
                                ' worldId starts at -1 and changes only when a row supplies a
                                ' WORLD_ID value.
                                If Not IsDBNull(dRow.Item("WORLD_ID")) Then worldId = CType(dRow.Item("WORLD_ID"), Integer)
                                ' Rows for other sources are skipped entirely, adding neither SQL
                                ' nor condition nodes.
                                If worldId = m_SourceId Then
                                    ' buf is the joiner: empty for the first matching row and "
                                    ' AND " for every later one.
                                    If FirstOne Then
                                        FirstOne = False
                                    Else
                                        buf = " AND "
                                    End If
                                    tblName = ""
                                    colName = ""
                                    [Operator] = ""
                                    Value1 = ""
                                    Value2 = ""

                                    If Not IsDBNull(dRow.Item("TABLE_ALIAS")) Then tblName = CType(dRow.Item("TABLE_ALIAS"), String)
                                    If Not IsDBNull(dRow.Item("COLUMN_NAME")) Then colName = CType(dRow.Item("COLUMN_NAME"), String)
                                    If Not IsDBNull(dRow.Item("OPERATOR")) Then [Operator] = CType(dRow.Item("OPERATOR"), String)
                                    If [Operator] Is Nothing Then [Operator] = ""
                                    If Not IsDBNull(dRow.Item("VALUE1")) Then Value1 = CType(dRow.Item("VALUE1"), String)
                                    If Not IsDBNull(dRow.Item("VALUE2")) Then Value2 = CType(dRow.Item("VALUE2"), String)

                                    ' Only the listed operators produce SQL text; a row with any
                                    ' other operator adds no text but still gets a condition node
                                    ' below.
                                    Select Case [Operator].Trim
                                        Case "=", ">", "<", ">=", "<=", "<>"
                                            ' Value1 is inserted as is, so any quoting must
                                            ' already be in the profile data: table EMP, column
                                            ' DEPT_ID, operator ">=", value "10" gives EMP., then
                                            ' the column as FormatField writes it, then >= 10.
                                            bufSec = bufSec & buf & tblName.Trim & "." & Globals.FormatField(colName) & " " & [Operator] & " " & Value1

                                        Case "IN LIST"
                                            ' VALUE1 is taken as the whole list body: "1,2,3"
                                            ' yields the column followed by IN (1,2,3).
                                            bufSec = bufSec & buf & tblName.Trim & "." & Globals.FormatField(colName) & " IN (" & Value1 & ")"

                                        Case "BETWEEN"
                                            ' Uses both values, so VALUE1 10 and VALUE2 20 give
                                            ' BETWEEN 10 AND 20.
                                            bufSec = bufSec & buf & tblName.Trim & "." & Globals.FormatField(colName) & " " & [Operator] & " " & Value1 & " AND " & Value2

                                    End Select
                                'Create a related condition node for the security "condition" that needs to be created below
                                aConditionNode = New ConditionNode
                                aConditionNode.FieldName = tblName & "." & colName
                                aConditionNode.Operator = [Operator]
                                aConditionNode.Value1 = Value1
                                aConditionNode.Value2 = Value2
                                ' The tag is "0", the document id and the table alias joined by
                                ' the first delimiter character, so document 42 with alias EMP
                                ' gives 0, 42 and EMP separated by that character.
                                aConditionNode.NodeTag = "0" & BrasaZa.Globals.MyTagDelimiter(0) & m_Id.ToString & BrasaZa.Globals.MyTagDelimiter(0) & tblName
                                securityConditionNodes.Add(aConditionNode)
                                End If
                            Next
                            If bufSec Is Nothing Then bufSec = ""
                            ' Two matching rows give a text such as (EMP.X = 1 AND EMP.Y IN
                            ' (2,3)); the outer parentheses keep the group intact when BuildSQL
                            ' ANDs it with other conditions.
                            If bufSec.Trim <> "" Then
                                bufSec = "(" & bufSec & ")"
                                securityCondition = New Conditions
                                securityCondition.ConditionType = QueryDesigner.Documents.Conditions.ConditionTypes.ProfileCondition
                                securityCondition.Enabled = True
                                ' Enabled and hidden, with identical MetadataSQL and ActualSQL;
                                ' BuildSQL reads ActualSQL and only when hidden conditions are
                                ' included.
                                securityCondition.Hidden = True
                                securityCondition.MetadataSQL = bufSec
                                securityCondition.ActualSQL = bufSec
                                securityCondition.ConditionName = "Profiled User"
                                If securityCondition.Nodes Is Nothing Then
                                    securityCondition.Nodes = New ConditionNodes
                                End If
                                ' Clones are stored so the condition does not share node objects
                                ' with the local list.
                                For Each aConditionNode In securityConditionNodes
                                    securityCondition.Nodes.Add(aConditionNode.Clone)
                                Next
                                If m_ProfileConditions Is Nothing Then
                                    m_ProfileConditions = New ConditionsCollection
                                End If
                                m_ProfileConditions.Add(securityCondition)
                            End If
                        End If
                    End If
                End If
            End If
        End If

        Return rtnvalue
    End Function

    ''' <summary>
    ''' Assembles SELECT, FROM, WHERE, GROUP BY, HAVING and ORDER BY from this design and xDoc,
    ''' collecting every table alias referenced on the way so xDoc can produce the table list and
    ''' joins. "ANSI" puts joins in FROM; "Oracle" or "*" lists tables in FROM and join predicates
    ''' in WHERE; any other JoinSyntax builds no SQL text. InclNewLines puts a line break before
    ''' each item after the first. The alias list, best-guess pivots, RuntimeSQL, the connection and
    ''' xDoc's joins may change; xDoc and the collections must be non-null.
    ''' </summary>
    Public Function BuildSQL(ByVal xDoc As ERDocument, ByVal InclHiddenConditions As Boolean, ByVal InclNewLines As Boolean, ByVal JoinSyntax As String) As String
        'Walk through the document & create the SQL statement
        Dim criteria As String = ""
        Dim curCriteria As String = ""
        Dim Profilecriteria As String = ""
        Dim fstarr As New ArrayList
        Dim fromSQL As String = ""
        Dim whereSQL As String = ""
        Dim selectSQL As String = ""
        Dim sortSQL As String = ""
        Dim uConditionSQL As String = ""
        Dim sConditionSQL As String = ""
        Dim sHConditionSQL As String = ""
        Dim conditionSQL As String = ""
        Dim hConditionSQL As String = ""
        Dim hProfileConditionSQL As String = ""
        Dim groupbystr As String = ""
        Dim Condition As Conditions = Nothing
        Dim SharedCondition As Conditions = Nothing
        Dim prefix As String = ""
        Dim JoinString As String = ""
        Dim fs As DBInstance.DatabaseClasses.FileStructure
        Dim entityAlias As String = ""
        Dim fieldname As String = ""
        Dim tblarr As ArrayList
        Dim Join As JoinObject
        Dim aliasName As String = ""
        Dim aliasCtr As Integer
        Dim aliasList As ArrayList
        Dim bHadError As Boolean
        Dim fieldId As Integer = 0
        Dim QueryId As String = ""
        Dim wNode As WorldTreeNode

        ' Both output lists restart empty on each call, so aliases from an earlier build never
        ' count as clashes.
        If m_AliasFieldsList Is Nothing Then m_AliasFieldsList = New ArrayList
        m_AliasFieldsList.Clear()
        If m_PivotFieldsLastBestGuess Is Nothing Then m_PivotFieldsLastBestGuess = New PivotFieldCollection
        m_PivotFieldsLastBestGuess.Clear()

        ' Created here because the user-condition loops call IsParameterUsedEmptyOrStar on this
        ' collection.
        If m_RuntimeParameters Is Nothing Then
            m_RuntimeParameters = New BSParametersCollection
        End If

        '########################################
        'special handling for the SELECT statement
        '########################################
        'Now walk through the SELECTED fields tree and select all applicable fields
        For Each wNode In m_SelectedFieldsTree.Nodes
            ' fieldId, fieldname and entityAlias are overwritten for each node; entityAlias is the
            ' table alias that later goes into fstarr.
            Call BrasaZa.Globals.ParseFieldIds(wNode.NodeTag, fieldId, fieldname, entityAlias)
            'get the alias
            aliasName = xDoc.GetAliasColumnName(fieldId)
            ' For String, = Nothing is also true for "", so this line leaves an empty string in
            ' both cases.
            If aliasName = Nothing Then aliasName = ""
            'If we find an alias for the field name, then this is an ordinary query source value & we can display it
            'directly
            If aliasName.Trim <> "" Then
                'override the alias name if it already exists in this query
                aliasName = AlterAliasIfExists(fieldname, aliasName, aliasCtr)
                'create a temporary Best Guess PivotField list using the "Pivot Type" selected on the Selected Fields Tree

                curCriteria = curCriteria & prefix & JoinString & Globals.FormatField(fieldname) & " as """ & aliasName & """"
                ' The alias is emitted in double quotes, so its exact spelling, including spaces,
                ' becomes the column name; the list order matches the SELECT order.
                m_AliasFieldsList.Add(aliasName)
                ' Grouped tree fields are guessed as pivot keys, every other field as a measure.
                m_PivotFieldsLastBestGuess.Add(aliasName, IIf(wNode.NodeAction = "GROUP", PivotField.PivotTypes.Key, PivotField.PivotTypes.Measure))
            Else
                'No alias value, therefore this is a custom calc value that was added to the query source tree
                'we need to find the custom calc field & add the appropriate alias and SQL statement to the query
                'get the calc fields sql code
                aliasName = xDoc.GetAliasColumnNameForCalcField(fieldId)
                ' A field with no column alias is treated as a calculation whose QueryId is the
                ' expression text, falling back to the parsed field name when xDoc has none.
                QueryId = xDoc.GetQueryIdForCalcField(fieldId)
                If QueryId Is Nothing Then QueryId = fieldname
                If aliasName = Nothing Then aliasName = ""
                If aliasName.Trim <> "" Then
                    'override the alias name if it already exists in this query
                    aliasName = AlterAliasIfExists(QueryId, aliasName, aliasCtr)
                    ' The expression is used raw rather than through FormatField, because it is
                    ' code rather than a column name.
                    curCriteria = curCriteria & prefix & JoinString & QueryId & " as """ & aliasName & """"
                    m_AliasFieldsList.Add(aliasName)
                    m_PivotFieldsLastBestGuess.Add(aliasName, PivotField.PivotTypes.Measure)
                Else
                    'this must be an sql aggregate function field 
                    curCriteria = curCriteria & prefix & JoinString & QueryId
                End If
                'Now find all aliases referenced in this custom calc field
                aliasList = Nothing
                ' Table aliases named inside the expression are collected so the tables it reads
                ' get joined.
                aliasList = BrasaZa.Globals.ExtractAliasesFromCode(QueryId)
                fstarr.AddRange(aliasList)
                ' Cleared so the shared check after the If adds no table alias for a calculation
                ' node.
                entityAlias = ""
            End If

            ' From the second item on, JoinString adds a line break after the comma, so fields A
            ' and B become A, then a comma, vbCrLf and B.
            If InclNewLines Then JoinString = vbCrLf
            prefix = ","
            If entityAlias.Trim <> "" Then
                fstarr.Add(entityAlias)
            End If
        Next  '#End For Each field

        'Now walk through the DAO Query Def Calcs Object and add any calculations to the selectedSQL statement
        For Each fs In m_Calcs
            ' Query-level calculations follow the tree fields in the SELECT list; unselected or
            ' blank ones are skipped.
            If fs.SelectedForQuery AndAlso Not fs.Calculation Is Nothing Then
                If ClearOutTrailingNewlines(fs.Calculation).Trim <> "" Then
                    'get the alias 
                    aliasName = fs.AliasColumnName
                    If aliasName Is Nothing Then aliasName = ""
                    If aliasName.Trim <> "" Then
                        'override the alias name if it already exists in this query
                        aliasName = AlterAliasIfExists(ClearOutTrailingNewlines(fs.Calculation), aliasName, aliasCtr)

                        'this is an ordinary function using a temporary name
                        curCriteria = curCriteria & prefix & JoinString & ClearOutTrailingNewlines(fs.Calculation) & " as """ & aliasName & """"
                        m_AliasFieldsList.Add(aliasName)
                        ' AsDefined calculations are guessed as keys, matching their placement in
                        ' GROUP BY further down.
                        m_PivotFieldsLastBestGuess.Add(aliasName, IIf(fs.DefaultAggregation = DBInstance.DatabaseClasses.FileStructure.DefaultAggrFunctions.AsDefined, PivotField.PivotTypes.Key, PivotField.PivotTypes.Measure))

                    Else
                        'this must be an sql aggregate function field 
                        curCriteria = curCriteria & prefix & JoinString & ClearOutTrailingNewlines(fs.Calculation)
                    End If
                    If InclNewLines Then JoinString = vbCrLf
                    prefix = ","
                    'Now find all aliases referenced in this custom calc field
                    aliasList = Nothing
                    aliasList = fs.ExtractTablesAliases()
                    If Not aliasList Is Nothing Then fstarr.AddRange(aliasList)
                End If
            End If
        Next
        '#######################################
        'end special handling for the SELECT statement
        '#######################################

        'Now walk through the DAO Query Def Conditions Object and
        'create the USER CRITERIA portion of the WHERE clause
        prefix = ""
        JoinString = ""
        ' Enabled user WHERE conditions are ANDed together, so "a.X = 1" and "b.Y > 2" give a.X =
        ' 1 AND b.Y > 2.
        For Each condition In m_Conditions
            If condition.ConditionType = QueryDesigner.Documents.Conditions.ConditionTypes.UserCondition AndAlso condition.ConditionSQLType = QueryDesigner.Documents.Conditions.ConditionSQLTypes.WHERE Then
                If condition.Enabled Then
                    If Not m_RuntimeParameters.IsParameterUsedEmptyOrStar(condition.ActualSQL) Then 'Apply the User Condition only if all of its parameterized values have something in them
                        uConditionSQL = uConditionSQL & prefix & JoinString & condition.ActualSQL
                        If InclNewLines Then JoinString = vbCrLf
                        prefix = " AND "
                        'Now find all aliases referenced in this condition
                        aliasList = Nothing
                        aliasList = condition.ExtractTableAliases()
                        If Not aliasList Is Nothing Then fstarr.AddRange(aliasList)
                    End If
                End If
            End If
        Next condition
        'Now walk through the DAO Query Def Conditions Object and
        'create the USER CRITERIA portion of the HAVING clause
        prefix = ""
        JoinString = ""
        ' Same rules as the WHERE loop, collected separately for the HAVING clause.
        For Each condition In m_Conditions
            If condition.ConditionType = QueryDesigner.Documents.Conditions.ConditionTypes.UserCondition AndAlso condition.ConditionSQLType = QueryDesigner.Documents.Conditions.ConditionSQLTypes.HAVING Then
                If condition.Enabled Then
                    If Not m_RuntimeParameters.IsParameterUsedEmptyOrStar(condition.ActualSQL) Then 'Apply the User Condition only if all of its parameterized values have something in them
                        sConditionSQL = sConditionSQL & prefix & JoinString & condition.ActualSQL
                        If InclNewLines Then JoinString = vbCrLf
                        prefix = " AND "
                        'Now find all aliases referenced in this condition
                        aliasList = Nothing
                        aliasList = condition.ExtractTableAliases()
                        If Not aliasList Is Nothing Then fstarr.AddRange(aliasList)
                    End If
                End If
            End If
        Next condition
        'Now walk through the DAO Query Def Conditions Object and
        'create the COMMON CONDITION CRITERIA portion of the WHERE clause
        prefix = ""
        JoinString = ""
        For Each condition In m_Conditions
            If condition.ConditionType = QueryDesigner.Documents.Conditions.ConditionTypes.WorldConditionCommonCondition AndAlso condition.ConditionSQLType = QueryDesigner.Documents.Conditions.ConditionSQLTypes.WHERE Then
                If condition.Enabled Then
                    'We need to get the actual SQL statement for this common condition
                    SharedCondition = xDoc.Conditions.ItemData(condition.ConditionKey)
                    ' The shared definition held by xDoc takes precedence; when its key is not
                    ' found there, the SQL stored on this condition is used instead.
                    If Not SharedCondition Is Nothing Then
                        criteria = criteria & prefix & JoinString & SharedCondition.ActualSQL
                        If InclNewLines Then JoinString = vbCrLf
                        prefix = " AND "
                        'Now find all aliases referenced in this condition
                        aliasList = Nothing
                        aliasList = SharedCondition.ExtractTableAliases()
                        If Not aliasList Is Nothing Then fstarr.AddRange(aliasList)
                    Else
                        criteria = criteria & prefix & JoinString & condition.ActualSQL
                        If InclNewLines Then JoinString = vbCrLf
                        prefix = " AND "
                        'Now find all aliases referenced in this condition
                        aliasList = Nothing
                        aliasList = condition.ExtractTableAliases()
                        If Not aliasList Is Nothing Then fstarr.AddRange(aliasList)
                    End If
                End If
            End If
        Next condition
        'Now walk through the DAO Query Def Conditions Object and
        'create the COMMON CONDITION portion of the HAVING clause
        prefix = ""
        JoinString = ""
        For Each condition In m_Conditions
            If condition.ConditionType = QueryDesigner.Documents.Conditions.ConditionTypes.WorldConditionCommonCondition AndAlso condition.ConditionSQLType = QueryDesigner.Documents.Conditions.ConditionSQLTypes.HAVING Then
                If condition.Enabled Then
                    'We need to get the actual SQL statement for this common condition
                    SharedCondition = xDoc.Conditions.ItemData(condition.ConditionKey)
                    If Not SharedCondition Is Nothing Then
                        sHConditionSQL = sHConditionSQL & prefix & JoinString & SharedCondition.ActualSQL
                        If InclNewLines Then JoinString = vbCrLf
                        prefix = " AND "
                        'Now find all aliases referenced in this condition
                        aliasList = Nothing
                        aliasList = SharedCondition.ExtractTableAliases()
                        If Not aliasList Is Nothing Then fstarr.AddRange(aliasList)
                    Else
                        sHConditionSQL = sHConditionSQL & prefix & JoinString & condition.ActualSQL
                        If InclNewLines Then JoinString = vbCrLf
                        prefix = " AND "
                        'Now find all aliases referenced in this condition
                        aliasList = Nothing
                        aliasList = condition.ExtractTableAliases()
                        If Not aliasList Is Nothing Then fstarr.AddRange(aliasList)
                    End If
                End If
            End If
        Next condition

        'Now walk through the DAO Query Def Conditions Object and
        'create the COMMON CONDITION portion of the WHERE clause
        'this is now the hidden static common conditions from the Queries Tree 
        '(i.e. that used to be called the always applied conditions
        prefix = ""
        JoinString = ""
        ' Always-applied conditions and profile conditions are both behind this flag, so a build
        ' without hidden conditions also leaves out the profile restrictions.
        If InclHiddenConditions Then
            For Each condition In xDoc.Conditions
                If condition.ConditionType = QueryDesigner.Documents.Conditions.ConditionTypes.WorldConditionAlwaysApplied AndAlso condition.ConditionSQLType = QueryDesigner.Documents.Conditions.ConditionSQLTypes.WHERE Then
                    If condition.Enabled Then
                        conditionSQL = conditionSQL & prefix & JoinString & condition.ActualSQL
                        If InclNewLines Then JoinString = vbCrLf
                        prefix = " AND "
                        'Now find all aliases referenced in this condition
                        aliasList = Nothing
                        aliasList = condition.ExtractTableAliases()
                        If Not aliasList Is Nothing Then fstarr.AddRange(aliasList)
                    End If
                End If
            Next condition
            'Now walk through the DAO Query Def Conditions Object and
            'create the always applied portion of the HAVING clause
            prefix = ""
            JoinString = ""
            For Each condition In xDoc.Conditions
                If condition.ConditionType = QueryDesigner.Documents.Conditions.ConditionTypes.WorldConditionAlwaysApplied AndAlso condition.ConditionSQLType = QueryDesigner.Documents.Conditions.ConditionSQLTypes.HAVING Then
                    If condition.Enabled Then
                        hConditionSQL = hConditionSQL & prefix & JoinString & condition.ActualSQL
                        If InclNewLines Then JoinString = vbCrLf
                        prefix = " AND "
                        'Now find all aliases referenced in this condition
                        aliasList = Nothing
                        aliasList = condition.ExtractTableAliases()
                        If Not aliasList Is Nothing Then fstarr.AddRange(aliasList)
                    End If
                End If
            Next condition

            prefix = ""
            JoinString = ""
            'create the PROFILE USER CRITERIA
            If m_ProfileConditions Is Nothing Then m_ProfileConditions = New ConditionsCollection
            ' Filtered by type and SQL type like the other buckets, so only ProfileCondition
            ' entries of the matching clause are taken.
            If m_ProfileConditions.Count > 0 Then
                For Each condition In m_ProfileConditions
                    If condition.ConditionType = QueryDesigner.Documents.Conditions.ConditionTypes.ProfileCondition AndAlso condition.ConditionSQLType = QueryDesigner.Documents.Conditions.ConditionSQLTypes.WHERE Then
                        If condition.Enabled Then
                            Profilecriteria = Profilecriteria & prefix & JoinString & condition.ActualSQL
                            If InclNewLines Then JoinString = vbCrLf
                            prefix = " AND "
                            'Now find all aliases referenced in this condition
                            aliasList = Nothing
                            aliasList = condition.ExtractTableAliases()
                            If Not aliasList Is Nothing Then fstarr.AddRange(aliasList)
                        End If
                    End If
                Next
            End If
            prefix = ""
            JoinString = ""
            'create the PROFILE USER HAVING
            If m_ProfileConditions Is Nothing Then m_ProfileConditions = New ConditionsCollection
            If m_ProfileConditions.Count > 0 Then
                For Each condition In m_ProfileConditions
                    If condition.ConditionType = QueryDesigner.Documents.Conditions.ConditionTypes.ProfileCondition AndAlso condition.ConditionSQLType = QueryDesigner.Documents.Conditions.ConditionSQLTypes.HAVING Then
                        If condition.Enabled Then
                            hProfileConditionSQL = hProfileConditionSQL & prefix & JoinString & condition.ActualSQL
                            If InclNewLines Then JoinString = vbCrLf
                            prefix = " AND "
                            'Now find all aliases referenced in this condition
                            aliasList = Nothing
                            aliasList = condition.ExtractTableAliases()
                            If Not aliasList Is Nothing Then fstarr.AddRange(aliasList)
                        End If
                    End If
                Next
            End If
        End If

        'Now walk through the DAO Query Def Fields Object and create the GROUP BY piece of the SQL statement
        prefix = ""
        JoinString = ""
        For Each wNode In m_SelectedFieldsTree.Nodes
            bHadError = False
            ' GROUP BY lists only tree nodes marked GROUP, in tree order.
            If wNode.NodeAction = "GROUP" Then
                Call BrasaZa.Globals.ParseFieldIds(wNode.NodeTag, fieldId, fieldname, entityAlias)
                ' A node with no column alias is grouped by its calculation expression
                ' unformatted, and bHadError marks that raw use; if there is no expression either,
                ' the parsed field name goes through FormatField.
                If xDoc.GetAliasColumnName(fieldId) = "" Then
                    QueryId = xDoc.GetQueryIdForCalcField(fieldId)
                    If Not QueryId Is Nothing AndAlso QueryId.Trim <> "" Then
                        fieldname = QueryId
                        bHadError = True
                    End If
                End If
                groupbystr = groupbystr + prefix + JoinString + IIf(bHadError, fieldname, Globals.FormatField(fieldname))
                'If this is the last field then we don't want to add a new line
                If InclNewLines Then JoinString = vbCrLf
                prefix = ","
                fstarr.Add(entityAlias)
            End If
        Next
        'Now walk through the DAO Query Def Calcs Object and add any calculations which were designated as Group Bys to the second SQL statement
        For Each fs In m_Calcs
            ' AsDefined calculations join the same GROUP BY list; prefix and JoinString carry over
            ' from the loop above so comma joining continues.
            If fs.SelectedForQuery AndAlso Not fs.Calculation Is Nothing Then
                If ClearOutTrailingNewlines(fs.Calculation).Trim <> "" Then
                    If fs.DefaultAggregation = DBInstance.DatabaseClasses.FileStructure.DefaultAggrFunctions.AsDefined Then
                        groupbystr = groupbystr & prefix & JoinString & ClearOutTrailingNewlines(fs.Calculation)
                        'If this is the last field then we don't want to add a new line
                        If InclNewLines Then JoinString = vbCrLf
                        prefix = ","
                        fstarr.Add(entityAlias)
                    End If
                End If
            End If
        Next

        'finally walk through the DAO Query Def Sorts Object and add any ORDER BY statements to the sortSQL statement
        prefix = ""
        JoinString = ""
        For Each sObj As SortObject In m_Sorts
            Call BrasaZa.Globals.ParseFieldIds(sObj.NodeTag, fieldId, fieldname, entityAlias)
            ' Calculation sorts use the field name raw and others go through FormatField; only an
            ' exact "DESC" adds DESC, anything else leaves SQL's default ascending order.
            sortSQL = sortSQL + prefix + JoinString + IIf(sObj.NodeImageIndex = CALC_FIELD, fieldname, Globals.FormatField(fieldname)) + IIf(sObj.SortDirection = "DESC", " DESC", "")
            'If this is the last column in the sort then we don't want to add a new line
            If InclNewLines Then JoinString = vbCrLf
            prefix = ","
            fstarr.Add(entityAlias)
        Next

        'Now add all tables' aliases that are forced to be joined when the joins are defined
        For Each Join In xDoc.Joins
            ' Forced joins contribute both ends, so those tables appear in the query even when
            ' nothing is selected from them.
            If Join.ForceJoin Then
                fstarr.Add(Join.FromTableAlias)
                fstarr.Add(Join.ToTableAlias)
            End If
        Next

        'Now walk through the DAO Query Def Table Object and create the FROM & WHERE clause pieces of the SQL statement
        'create the FROM statement first
        tblarr = Nothing
        ' Duplicate aliases are removed here; the distinct list drives both EnsureJoinPaths and
        ' the table and join SQL.
        tblarr = BrasaZa.Globals.GetDistinctStringsList(fstarr)
        ' With a single alias EnsureJoinPaths is skipped; with two or more, xDoc.Joins is brought
        ' up to date for the tables in use before any join SQL is generated.
        If tblarr.Count > 1 Then
            'Replace aliased tables in the table relations collection
            Dim allAliases As ArrayList
            allAliases = xDoc.GetAllAliases()
            'Replace the old query path Relations collection with the new table relations collection
            xDoc.Joins.EnsureJoinPaths(tblarr, allAliases)
        End If

        '###############################################
        'special handling for the FROM/WHERE statement
        '###############################################
        If JoinSyntax = "ANSI" Then
            'create the FROM statement first
            selectSQL = ""
            fromSQL = ""
            ' In ANSI mode GetJoinsSQL supplies the whole FROM body including joins, so fromSQL
            ' stays empty and WHERE carries only filter conditions.
            whereSQL = xDoc.GetJoinsSQL(InclNewLines, tblarr, JoinSyntax)
            JoinString = ""
            If InclNewLines Then JoinString = vbCrLf
            selectSQL = "SELECT " & JoinString
            selectSQL = selectSQL & curCriteria & " " & JoinString
            selectSQL = selectSQL & "FROM "
            If whereSQL Is Nothing Then whereSQL = ""
            If whereSQL.Trim <> "" Then selectSQL = selectSQL & whereSQL


            ' WHERE is written only when some filter part exists; parts follow in a fixed order
            ' (user, common, always-applied, profile), each preceded by AND when an earlier part
            ' was written.
            If uConditionSQL.Trim <> "" Or criteria.Trim <> "" Or conditionSQL.Trim <> "" Or Profilecriteria <> "" Then
                selectSQL = selectSQL & " WHERE " & JoinString
            End If
            If uConditionSQL Is Nothing Then uConditionSQL = ""
            If uConditionSQL.Trim <> "" Then selectSQL = selectSQL & uConditionSQL
            If criteria Is Nothing Then criteria = ""
            If criteria.Trim <> "" Then
                ' User "a.X = 1" and common "b.Y > 2" produce WHERE a.X = 1 AND b.Y > 2, with line
                ' breaks around AND when InclNewLines is set.
                If uConditionSQL.Trim <> "" Then selectSQL = selectSQL & JoinString & " AND " & JoinString
                selectSQL = selectSQL & criteria
            End If
            If conditionSQL Is Nothing Then conditionSQL = ""
            If conditionSQL.Trim <> "" Then
                If uConditionSQL.Trim <> "" Or criteria.Trim <> "" Then selectSQL = selectSQL & JoinString & " AND " & JoinString
                selectSQL = selectSQL & conditionSQL
            End If
            If Profilecriteria Is Nothing Then Profilecriteria = ""
            If Profilecriteria.Trim <> "" Then
                If uConditionSQL.Trim <> "" Or criteria.Trim <> "" Or conditionSQL <> "" Then selectSQL = selectSQL & JoinString & " AND " & JoinString
                selectSQL = selectSQL & Profilecriteria
            End If

            If groupbystr Is Nothing Then groupbystr = ""
            ' A blank GROUP BY is omitted; the line break before it is added only when a user,
            ' common or always-applied WHERE part was written.
            If groupbystr.Trim <> "" Then
                'add the group by piece to the SQL statement
                If uConditionSQL.Trim <> "" Or criteria.Trim <> "" Or conditionSQL.Trim <> "" Then
                    selectSQL = selectSQL & " " & JoinString & "GROUP BY "
                Else
                    selectSQL = selectSQL & " GROUP BY "
                End If
                selectSQL = selectSQL & groupbystr
            End If

            'Now add the having statement
            If sConditionSQL.Trim <> "" Or sHConditionSQL.Trim <> "" Or hConditionSQL.Trim <> "" Or hProfileConditionSQL <> "" Then
                ' HAVING parts follow the same fixed order as the WHERE parts.
                selectSQL = selectSQL & JoinString & " HAVING " & JoinString
            End If
            If sConditionSQL Is Nothing Then sConditionSQL = ""
            If sConditionSQL.Trim <> "" Then selectSQL = selectSQL & sConditionSQL
            If sHConditionSQL Is Nothing Then sHConditionSQL = ""
            If sHConditionSQL.Trim <> "" Then
                If sConditionSQL.Trim <> "" Then selectSQL = selectSQL & JoinString & " AND " & JoinString
                selectSQL = selectSQL & sHConditionSQL
            End If
            If hConditionSQL Is Nothing Then hConditionSQL = ""
            If hConditionSQL.Trim <> "" Then
                If sConditionSQL.Trim <> "" Or sHConditionSQL.Trim <> "" Then selectSQL = selectSQL & JoinString & " AND " & JoinString
                selectSQL = selectSQL & hConditionSQL
            End If
            If hProfileConditionSQL Is Nothing Then hProfileConditionSQL = ""
            If hProfileConditionSQL.Trim <> "" Then
                If sConditionSQL.Trim <> "" Or sHConditionSQL.Trim <> "" Or hConditionSQL <> "" Then selectSQL = selectSQL & JoinString & " AND " & JoinString
                selectSQL = selectSQL & hProfileConditionSQL
            End If
            If sortSQL Is Nothing Then sortSQL = ""
            If sortSQL.Trim <> "" Then
                'add the sort by piece to the SQL statement
                selectSQL = selectSQL & " " & JoinString & "ORDER BY "
                selectSQL = selectSQL & sortSQL
            End If

        ElseIf JoinSyntax = "Oracle" Or JoinSyntax = "*" Then
            'create the FROM statement first
            selectSQL = ""

            ' Oracle and * modes list the tables in FROM and place the join predicates at the
            ' front of WHERE, ahead of every filter part.
            fromSQL = xDoc.GetFromTablesSQL(InclNewLines, tblarr)
            'create the WHERE statement next
            whereSQL = xDoc.GetJoinsSQL(InclNewLines, tblarr, JoinSyntax)

            JoinString = ""
            If InclNewLines Then JoinString = vbCrLf
            selectSQL = "SELECT " & JoinString
            selectSQL = selectSQL & curCriteria & " " & JoinString
            selectSQL = selectSQL & "FROM " & JoinString & fromSQL & " " & JoinString
            'Now add in the join conditions
            If whereSQL.Trim <> "" Or uConditionSQL.Trim <> "" Or criteria.Trim <> "" Or conditionSQL.Trim <> "" Or Profilecriteria.Trim <> "" Then
                selectSQL = selectSQL & "WHERE " & JoinString
            End If
            If whereSQL Is Nothing Then whereSQL = ""
            If whereSQL.Trim <> "" Then selectSQL = selectSQL & whereSQL
            'Now add in all the remaining conditions
            If uConditionSQL Is Nothing Then uConditionSQL = ""
            If uConditionSQL.Trim <> "" Then
                ' Join predicates come first, so each filter part written after them is prefixed
                ' with AND.
                If whereSQL.Trim <> "" Then selectSQL = selectSQL & JoinString & " AND " & JoinString
                selectSQL = selectSQL & uConditionSQL
            End If
            If criteria Is Nothing Then criteria = ""
            If criteria.Trim <> "" Then
                If whereSQL.Trim <> "" Or uConditionSQL.Trim <> "" Then
                    selectSQL = selectSQL & JoinString & " AND " & JoinString
                End If
                selectSQL = selectSQL & criteria
            End If
            If conditionSQL Is Nothing Then conditionSQL = ""
            If conditionSQL.Trim <> "" Then
                If whereSQL.Trim <> "" Or uConditionSQL.Trim <> "" Or criteria.Trim <> "" Then
                    selectSQL = selectSQL & JoinString & " AND " & JoinString
                End If
                selectSQL = selectSQL & conditionSQL
            End If
            If Profilecriteria Is Nothing Then Profilecriteria = ""
            If Profilecriteria.Trim <> "" Then
                If whereSQL.Trim <> "" Or uConditionSQL.Trim <> "" Or criteria.Trim <> "" Or conditionSQL.Trim <> "" Then
                    selectSQL = selectSQL & JoinString & " AND " & JoinString
                End If
                selectSQL = selectSQL & Profilecriteria
            End If

            If groupbystr Is Nothing Then groupbystr = ""
            If groupbystr.Trim <> "" Then
                'add the group by piece to the SQL statement
                If whereSQL.Trim <> "" Or uConditionSQL.Trim <> "" Or criteria.Trim <> "" Or conditionSQL.Trim <> "" Then
                    selectSQL = selectSQL & " " & JoinString & "GROUP BY "
                Else
                    selectSQL = selectSQL & " GROUP BY "
                End If
                selectSQL = selectSQL & groupbystr
            End If

            'Now add the having statement
            If sConditionSQL.Trim <> "" Or sHConditionSQL.Trim <> "" Or hConditionSQL.Trim <> "" Or hProfileConditionSQL <> "" Then
                selectSQL = selectSQL & JoinString & " HAVING " & JoinString
            End If
            If sConditionSQL.Trim <> "" Then selectSQL = selectSQL & sConditionSQL
            If sHConditionSQL.Trim <> "" Then
                If sConditionSQL.Trim <> "" Then selectSQL = selectSQL & JoinString & " AND " & JoinString
                selectSQL = selectSQL & sHConditionSQL
            End If
            If hConditionSQL.Trim <> "" Then
                If sConditionSQL.Trim <> "" Or sHConditionSQL.Trim <> "" Then selectSQL = selectSQL & JoinString & " AND " & JoinString
                selectSQL = selectSQL & hConditionSQL
            End If
            If hProfileConditionSQL.Trim <> "" Then
                If sConditionSQL.Trim <> "" Or sHConditionSQL.Trim <> "" Or hConditionSQL <> "" Then selectSQL = selectSQL & JoinString & " AND " & JoinString
                selectSQL = selectSQL & hProfileConditionSQL
            End If

            If sortSQL Is Nothing Then sortSQL = ""
            If sortSQL.Trim <> "" Then
                'add the sort by piece to the SQL statement
                selectSQL = selectSQL & " " & JoinString & "ORDER BY "
                selectSQL = selectSQL & sortSQL
            End If

        End If

        ' A failure fetching the connection is swallowed and leaves the previous connection object
        ' in place; the Finally still records the SQL.
        Try
            m_RuntimeConnectionObj = xDoc.GetConnectionObject

        Catch ex As Exception

        Finally
            ' Stored before ReplaceParameterValues runs, so RuntimeSQL holds the text without
            ' parameter values while the return value holds them.
            m_RuntimeSQL = selectSQL
        End Try

        'substitute the runtime parameters' values
        Try
            If Not selectSQL Is Nothing Then
                If Not m_RuntimeParameters Is Nothing Then
                    If m_RuntimeParameters.Count > 0 Then
                        ' A substitution error is swallowed, and the text from before substitution
                        ' is returned.
                        selectSQL = m_RuntimeParameters.ReplaceParameterValues(selectSQL)
                    End If
                End If
            End If
        Catch ex As Exception
            'SILENTLY SWALLOW ERROR FOR NOW
        End Try


        Return selectSQL
    End Function

    ''' <summary>
    ''' Returns a distinct alias when AliasName is already in m_AliasFieldsList. Aggregate
    ''' expressions get a prefix chosen by how QueryId starts: "SUM(o.Qty)" with Qty taken returns
    ''' "SumOfQty". Anything else takes the next value of the counter BuildSQL passes in: with Name
    ''' taken and the counter at 0 it becomes 1, giving "Name1", and a later clash on City gives
    ''' "City2". Only the incoming name is looked up, and an exception returns AliasName unchanged.
    ''' </summary>
    Private Function AlterAliasIfExists(ByVal QueryId As String, ByVal AliasName As String, ByRef curCounter As Integer) As String

        Dim newAliasName As String = AliasName
        Try
            Dim existsCount As Integer
            ' IndexOf compares with Equals, so the match is exact and case-sensitive.
            existsCount = m_AliasFieldsList.IndexOf(AliasName)
            If existsCount >= 0 Then
                ' The prefix must match exactly, upper case and with no space before the
                ' parenthesis; "sum(" or "SUM (" falls through to the counter.
                If QueryId.StartsWith("SUM(") = True Then
                    newAliasName = "SumOf" & AliasName
                ElseIf QueryId.StartsWith("AVG(") = True Then
                    newAliasName = "AvgOf" & AliasName
                ElseIf QueryId.StartsWith("MIN(") = True Then
                    newAliasName = "MinOf" & AliasName
                ElseIf QueryId.StartsWith("MAX(") = True Then
                    newAliasName = "MaxOf" & AliasName
                ElseIf QueryId.StartsWith("COUNT(") = True Then
                    newAliasName = "CountOf" & AliasName
                ElseIf QueryId.StartsWith("STDDEV(") = True Then
                    ' STDEV( and STDDEV( share one prefix, as do VAR( and VARIANCE( below.
                    newAliasName = "StddevOf" & AliasName
                ElseIf QueryId.StartsWith("STDEV(") = True Then
                    newAliasName = "StddevOf" & AliasName
                ElseIf QueryId.StartsWith("VAR(") = True Then
                    newAliasName = "VarianceOf" & AliasName
                ElseIf QueryId.StartsWith("VARIANCE(") = True Then
                    newAliasName = "VarianceOf" & AliasName
                Else
                    'the column name already exists, thus add an newone with a counter appended to the back
                    curCounter += 1
                    newAliasName = AliasName & curCounter.ToString
                End If
            End If
        Catch ex As Exception
            newAliasName = AliasName
        End Try

        Return newAliasName
    End Function

    ''' <summary>
    ''' Strips trailing line feeds, then trailing carriage returns, so one trailing vbCrLf is
    ''' removed fully, while "a+b" with two trailing vbCrLf pairs keeps one pair. A Nothing input
    ''' raises inside the Try and comes back as Nothing.
    ''' </summary>
    Private Function ClearOutTrailingNewlines(ByVal str As String) As String
        Dim rtnVal As String = str
        Try
            rtnVal = str.TrimEnd(ControlChars.Lf)
            rtnVal = rtnVal.TrimEnd(ControlChars.Cr)
        Catch ex As Exception
            rtnVal = str
        End Try
        Return rtnVal
    End Function

    ''' <summary>
    ''' Brings PivotFields in line with the best-guess list from the last BuildSQL: adds fields not
    ''' yet present, removes fields no longer selected, and picks a variable field when none is set.
    ''' The best-guess list is not serialized, so on a freshly deserialized document called before
    ''' BuildSQL the loop meets Nothing and the swallowed error leaves PivotFields unchanged.
    ''' </summary>
    Public Sub ResyncPivotFields()
        Dim fieldsToDelete As New ArrayList
        Dim idx As String = ""
        Dim aPField As PivotField = Nothing
        Dim tmpVariable As String = ""
        Try
            'NEVER NUKE THE PIVOT FIELDS 
            'FOR EXISTING BOOKMARKS/SAVED REPORTS PULLED FROM THE WEB SERVER MIGHT COME BACK

            For Each aPField In m_PivotFieldsLastBestGuess
                m_PivotFields.AddIfNotExists(aPField.FieldName, aPField.PivotType)
            Next

            'remove removed fields from pivot fields
            For Each aPField In m_PivotFields
                ' Removals are collected first and applied afterwards, so the collection is not
                ' modified while For Each walks it.
                If Not m_PivotFieldsLastBestGuess.DoesFieldExist(aPField.FieldName) Then fieldsToDelete.Add(aPField.FieldName)
            Next
            For Each idx In fieldsToDelete
                m_PivotFields.Remove(idx)
            Next

            'now check to see if our variable field is set properly
            tmpVariable = m_PivotFields.GetVariableField
            If tmpVariable Is Nothing Then tmpVariable = ""
            ' A blank or missing variable field triggers SetBestGuessVariableField.
            If tmpVariable.Trim = "" Then m_PivotFields.SetBestGuessVariableField()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns a new table with the same column names in which each DateTime column becomes String,
    ''' non-null values formatted with Format(value, DateFormat) and nulls kept as DBNull; other
    ''' values are copied as they are. The input table is disposed in every case, so callers must
    ''' not use it afterwards. A Nothing input returns an empty table with no columns, and an error
    ''' is rethrown to the caller.
    ''' </summary>
    Public Function ConvertDatesToFormattedDates(ByVal dt As DataTable, ByVal DateFormat As String) As DataTable
        'cycles through the data table we are about to return to the calling client & for all dates fields, converts them to string fields
        'using the Profile.Preference.DateFormat value

        '##########################################################################################
        'INITIALIZE LOCAL VARIABLES
        '##########################################################################################
        Dim newdt As DataTable = New DataTable

        Try
            Dim oldCol As DataColumn = Nothing
            Dim newCol As DataColumn = Nothing
            Dim oldRow As DataRow = Nothing
            Dim newRow As DataRow = Nothing

            If Not dt Is Nothing Then
                'copy the RQExpRes column definitions
                For Each oldCol In dt.Columns
                    ' Columns Id (Integer) and Created (DateTime) become Id (Integer) and Created
                    ' (String).
                    If oldCol.DataType Is GetType(System.DateTime) Then
                        newCol = New DataColumn(oldCol.ColumnName, GetType(System.String))
                    Else
                        newCol = New DataColumn(oldCol.ColumnName, oldCol.DataType)
                    End If
                    newdt.Columns.Add(newCol)
                Next
                For Each oldRow In dt.Rows
                    newRow = newdt.NewRow
                    For Each oldCol In dt.Columns
                        If oldCol.DataType Is GetType(System.DateTime) Then
                            If Not IsDBNull(oldRow.Item(oldCol.ColumnName)) Then
                                newRow(oldCol.ColumnName) = Format(oldRow.Item(oldCol.ColumnName), DateFormat)
                            Else
                                newRow(oldCol.ColumnName) = DBNull.Value
                            End If
                        Else
                            If Not IsDBNull(oldRow.Item(oldCol.ColumnName)) Then
                                newRow(oldCol.ColumnName) = oldRow.Item(oldCol.ColumnName)
                            Else
                                newRow(oldCol.ColumnName) = DBNull.Value
                            End If
                        End If
                    Next
                    newdt.Rows.Add(newRow)
                Next
            End If
        Catch ex As Exception
            newdt = dt.Copy
            Throw ex
        Finally
            ' Disposal runs on success as well; setting dt to Nothing clears only the local ByVal
            ' parameter, not the caller's variable.
            If Not dt Is Nothing Then
                dt.Dispose()
                dt = Nothing
            End If
        End Try

        Return newdt

    End Function

End Class
End Namespace
