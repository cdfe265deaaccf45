' Describes one table or view by its catalog, schema and name parts, aliases, descriptive text,
' file structure and the connection it came from, and makes that description serializable.
' Serialization is custom: GetObjectData writes each field under its private field name, and the
' matching constructor reads each name in its own Try so data lacking any entry still loads, with
' a default in its place. The two key lists must stay in step when fields are added or renamed.
' Clone gives a copy whose FileStructure and OriginalConnection come from their own Clone methods,
' and ParseTableName splits a dotted name into its parts without touching the object.
Option Explicit On

Imports System.Runtime.Serialization

<Serializable()> Public Class TableObject
    Implements ISerializable

#Region " Private Variables "
    ''' <summary>
    ''' Serves as the key for the TableCollection lookups and Remove; ParseTableName handles it in
    ''' one-, two- or three-part dotted form.
    ''' </summary>
    Private m_CanonicalTableName As String
    Private m_Catalog As String
    Private m_Schema As String
    Private m_TableName As String
    Private m_SimpleTableName As String
    ''' <summary>
    ''' Stays Nothing after the parameterless constructor until it is assigned; Clone calls its
    ''' Clone and so needs it set.
    ''' </summary>
    Private m_FileStructure As FileStructureCollection
    Private m_TableDefinitionType As TableDefinitionTypes
    Private m_ObjectType As ObjectTypes
    Private m_DescriptiveName As String
    Private m_Description As String
    Private m_ViewText As String
    ''' <summary>
    ''' Both constructors start it with an instance; Clone calls its Clone and so needs it to stay
    ''' non-Nothing.
    ''' </summary>
    Private m_OriginalConnection As ConnectionObject
    ''' <summary>
    ''' Also exposed read-only through Alias for property grids.
    ''' </summary>
    Private m_QueryAlias As String

#End Region

#Region " Properties, Methods, etc "

    ''' <summary>
    ''' Raised by every DescriptiveName assignment, including one that repeats the current value and
    ''' the one Clone makes on the new copy.
    ''' </summary>
    Public Event DescriptiveNameChanged(ByVal sDescriptiveName As String)

    ''' <summary>
    ''' Leaves the string fields Nothing and FileStructure unset; only OriginalConnection is given
    ''' an instance.
    ''' </summary>
    Public Sub New()

        Me.m_OriginalConnection = New ConnectionObject

    End Sub

    ''' <summary>
    ''' Serves as the deserialization constructor that ISerializable requires. Each GetValue throws
    ''' SerializationException when its name is absent, and the catch supplies a default so the
    ''' remaining fields still load.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

        'Code added to support old versions of TableService
        Try
            Me.m_CanonicalTableName = CStr(info.GetValue("m_CanonicalTableName", GetType(System.String)))
        Catch ex As Exception
            Me.m_CanonicalTableName = ""
        End Try

        'Code added to support old versions of TableService
        Try
            Me.m_Catalog = CStr(info.GetValue("m_Catalog", GetType(System.String)))
        Catch ex As Exception
            Me.m_Catalog = ""
        End Try

        'Code added to support old versions of TableService
        Try
            Me.m_Schema = CStr(info.GetValue("m_Schema", GetType(System.String)))
        Catch ex As Exception
            Me.m_Schema = ""
        End Try

        'Code added to support old versions of TableService
        Try
            Me.m_TableName = CStr(info.GetValue("m_TableName", GetType(System.String)))
        Catch ex As Exception
            Me.m_TableName = ""
        End Try

        'Code added to support old versions of TableService
        Try
            Me.m_SimpleTableName = CStr(info.GetValue("m_SimpleTableName", GetType(System.String)))
        Catch ex As Exception
            Me.m_SimpleTableName = ""
        End Try

        'Code added to support old versions of TableService
        Try
            ' The instance created here is replaced when the read succeeds, and the catch builds
            ' another if it fails, so a missing entry never leaves the field Nothing.
            Me.m_FileStructure = New FileStructureCollection
            Me.m_FileStructure = DirectCast(info.GetValue("m_FileStructure", GetType(FileStructureCollection)), FileStructureCollection)
        Catch ex As Exception
            Me.m_FileStructure = New FileStructureCollection
        End Try

        'Code added to support old versions of TableService
        Try
            ' Enums are read back with their own type; a missing or unreadable entry defaults to
            ' Database, the value 0.
            Me.m_TableDefinitionType = CType(info.GetValue("m_TableDefinitionType", GetType(TableDefinitionTypes)), TableDefinitionTypes)
        Catch ex As Exception
            Me.m_TableDefinitionType = TableDefinitionTypes.Database
        End Try

        'Code added to support old versions of TableService
        Try
            ' A missing or unreadable entry defaults to Table, the value 0.
            Me.m_ObjectType = CType(info.GetValue("m_ObjectType", GetType(ObjectTypes)), ObjectTypes)
        Catch ex As Exception
            Me.m_ObjectType = ObjectTypes.Table
        End Try

        'Code added to support old versions of TableService
        Try
            Me.m_DescriptiveName = CStr(info.GetValue("m_DescriptiveName", GetType(System.String)))
        Catch ex As Exception
            Me.m_DescriptiveName = ""
        End Try

        'Code added to support old versions of TableService
        Try
            Me.m_Description = CStr(info.GetValue("m_Description", GetType(System.String)))
        Catch ex As Exception
            Me.m_Description = ""
        End Try

        'Code added to support old versions of TableService
        Try
            Me.m_ViewText = CStr(info.GetValue("m_ViewText", GetType(System.String)))
        Catch ex As Exception
            Me.m_ViewText = ""
        End Try

        'Code added to support old versions of TableService
        Try
            Me.m_OriginalConnection = New ConnectionObject
            Me.m_OriginalConnection = DirectCast(info.GetValue("m_OriginalConnection", GetType(ConnectionObject)), ConnectionObject)
        Catch ex As Exception
            Me.m_OriginalConnection = New ConnectionObject
        End Try

        'Code added to support old versions of TableService
        Try
            Me.m_QueryAlias = CStr(info.GetValue("m_QueryAlias", GetType(System.String)))
        Catch ex As Exception
            Me.m_QueryAlias = ""
        End Try

    End Sub

    ''' <summary>
    ''' Writes all thirteen fields under the same names the constructor reads. FileStructure and
    ''' OriginalConnection are serialized as nested objects, so their types must be serializable as
    ''' well.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData

        info.AddValue("m_CanonicalTableName", Me.m_CanonicalTableName)
        info.AddValue("m_Catalog", Me.m_Catalog)
        info.AddValue("m_Schema", Me.m_Schema)
        info.AddValue("m_TableName", Me.m_TableName)
        info.AddValue("m_SimpleTableName", Me.m_SimpleTableName)
        info.AddValue("m_FileStructure", Me.m_FileStructure)
        info.AddValue("m_TableDefinitionType", Me.m_TableDefinitionType)
        info.AddValue("m_ObjectType", Me.m_ObjectType)
        info.AddValue("m_DescriptiveName", Me.m_DescriptiveName)
        info.AddValue("m_Description", Me.m_Description)
        info.AddValue("m_ViewText", Me.m_ViewText)
        info.AddValue("m_OriginalConnection", Me.m_OriginalConnection)
        info.AddValue("m_QueryAlias", Me.m_QueryAlias)

    End Sub

    ''' <summary>
    ''' Copies strings and enums by value and takes the two object fields through their own Clone
    ''' methods rather than sharing the references. A Nothing FileStructure or OriginalConnection
    ''' makes this throw.
    ''' </summary>
    Public Function Clone() As TableObject

        Dim oTableObj As New TableObject

        Try

            oTableObj.CanonicalTableName = CanonicalTableName
            oTableObj.Catalog = Catalog
            oTableObj.Schema = Schema
            oTableObj.TableName = TableName
            oTableObj.SimpleTableName = SimpleTableName
            oTableObj.FileStructure = FileStructure.Clone
            oTableObj.TableDefinitionType = TableDefinitionType
            oTableObj.ObjectType = ObjectType
            ' Assigning through the property raises DescriptiveNameChanged on the new object,
            ' which has no handlers yet.
            oTableObj.DescriptiveName = DescriptiveName
            oTableObj.Description = Description
            oTableObj.QueryAlias = QueryAlias
            oTableObj.ViewText = ViewText
            oTableObj.OriginalConnection = OriginalConnection.Clone

        Catch ex As Exception
            Throw ex
        Finally
            If oTableObj Is Nothing Then
                oTableObj = New TableObject()
            End If
        End Try

        Return oTableObj

    End Function

    ''' <summary>
    ''' Browsable(False) hides this property from PropertyGrid-style designers; only
    ''' DescriptiveName, Description and Alias appear, under the Attributes category.
    ''' </summary>
    <System.ComponentModel.BrowsableAttribute(False)> Public Property CanonicalTableName() As String

        Get
            Return Me.m_CanonicalTableName
        End Get

        Set(ByVal value As String)
            Me.m_CanonicalTableName = value
        End Set

    End Property

    <System.ComponentModel.BrowsableAttribute(False)> Public Property Catalog() As String

        Get
            Return Me.m_Catalog
        End Get

        Set(ByVal value As String)
            Me.m_Catalog = value
        End Set

    End Property

    <System.ComponentModel.BrowsableAttribute(False)> Public Property Schema() As String

        Get
            Return Me.m_Schema
        End Get

        Set(ByVal value As String)
            Me.m_Schema = value
        End Set

    End Property

    <System.ComponentModel.BrowsableAttribute(False)> Public Property TableName() As String

        Get
            Return Me.m_TableName
        End Get

        Set(ByVal value As String)
            Me.m_TableName = value
        End Set

    End Property

    <System.ComponentModel.BrowsableAttribute(False)> Public Property SimpleTableName() As String

        Get
            Return Me.m_SimpleTableName
        End Get

        Set(ByVal value As String)
            Me.m_SimpleTableName = value
        End Set

    End Property

    <System.ComponentModel.BrowsableAttribute(False)> Public Property FileStructure() As FileStructureCollection

        Get
            Return Me.m_FileStructure
        End Get

        Set(ByVal value As FileStructureCollection)
            Me.m_FileStructure = value
        End Set

    End Property

    <System.ComponentModel.BrowsableAttribute(False)> Public Property TableDefinitionType() As TableDefinitionTypes

        Get
            Return Me.m_TableDefinitionType
        End Get

        Set(ByVal value As TableDefinitionTypes)
            Me.m_TableDefinitionType = value
        End Set

    End Property

    <System.ComponentModel.BrowsableAttribute(False)> Public Property ObjectType() As ObjectTypes

        Get
            Return Me.m_ObjectType
        End Get

        Set(ByVal value As ObjectTypes)
            Me.m_ObjectType = value
        End Set

    End Property

    <System.ComponentModel.CategoryAttribute("Attributes"), _
      System.ComponentModel.RefreshPropertiesAttribute(System.ComponentModel.RefreshProperties.Repaint), _
      System.ComponentModel.NotifyParentPropertyAttribute(True), _
      System.ComponentModel.Description("Descriptive table name")> Public Property DescriptiveName() As String

        Get
            Return Me.m_DescriptiveName
        End Get

        Set(ByVal Value As String)
            ' The event carries the new value after the field is set, so handlers that read the
            ' property see it too.
            Me.m_DescriptiveName = Value
            RaiseEvent DescriptiveNameChanged(Value)
        End Set

    End Property

    <System.ComponentModel.CategoryAttribute("Attributes"), _
      System.ComponentModel.RefreshPropertiesAttribute(System.ComponentModel.RefreshProperties.Repaint), _
      System.ComponentModel.NotifyParentPropertyAttribute(True), _
      System.ComponentModel.Description("Long Description of tables use and contents")> Public Property Description() As String

        Get
            Return Me.m_Description
        End Get

        Set(ByVal Value As String)
            Me.m_Description = Value
        End Set

    End Property

    <System.ComponentModel.BrowsableAttribute(False)> Public Property ViewText() As String

        Get
            Return Me.m_ViewText
        End Get

        Set(ByVal value As String)
            Me.m_ViewText = value
        End Set

    End Property

    <System.ComponentModel.BrowsableAttribute(False)> Public Property OriginalConnection() As ConnectionObject

        Get
            Return Me.m_OriginalConnection
        End Get

        Set(ByVal value As ConnectionObject)
            Me.m_OriginalConnection = value
        End Set

    End Property

    <System.ComponentModel.BrowsableAttribute(False)> Public Property QueryAlias() As String

        Get
            Return Me.m_QueryAlias
        End Get

        Set(ByVal value As String)
            Me.m_QueryAlias = value
        End Set

    End Property

    ''' <summary>
    ''' Read-only view of QueryAlias, so a property grid can show the alias without editing it;
    ''' change it through QueryAlias.
    ''' </summary>
    <System.ComponentModel.CategoryAttribute("Attributes"), _
    System.ComponentModel.NotifyParentPropertyAttribute(True), _
    System.ComponentModel.RefreshPropertiesAttribute(System.ComponentModel.RefreshProperties.Repaint), _
    System.ComponentModel.Description("Internal table alias used for query generation")> Public ReadOnly Property [Alias]() As String

        Get
            Return Me.m_QueryAlias
        End Get

    End Property

    ''' <summary>
    ''' Splits CanonicalTableName on the period and returns the parts only through the ByRef
    ''' arguments; the object's own properties are not changed. For example, db.dbo.Orders gives
    ''' Catalog db, Schema dbo and Table Orders, while dbo.Orders gives an empty Catalog.
    ''' </summary>
    Public Sub ParseTableName(ByVal CanonicalTableName As String, ByRef Catalog As String, ByRef Schema As String, ByRef Table As String)

        Dim saTableHierarchy As String()

        Try

            saTableHierarchy = CanonicalTableName.Split(Chr(46))

            If Not saTableHierarchy Is Nothing Then

                ' The upper bound is the part count minus one. Four or more parts match no case,
                ' so the ByRef arguments keep whatever values the caller passed in.
                Select Case saTableHierarchy.GetUpperBound(0)

                    ' A name with no period, or an empty string, fills only Table.
                    Case 0
                        Catalog = ""
                        Schema = ""
                        Table = saTableHierarchy(0)

                    Case 1
                        Catalog = ""
                        Schema = saTableHierarchy(0)
                        Table = saTableHierarchy(1)

                    Case 2
                        Catalog = saTableHierarchy(0)
                        Schema = saTableHierarchy(1)
                        Table = saTableHierarchy(2)

                End Select

            End If

        Catch ex As Exception

            ' Reached when the input is Nothing, since Split then throws; all three outputs come
            ' back empty.
            Catalog = ""
            Schema = ""
            Table = ""

        End Try

    End Sub

    ''' <summary>
    ''' Database is 0, so it is also the default for a new object and the deserialization fallback.
    ''' </summary>
    Public Enum TableDefinitionTypes
        Database
        Repository
    End Enum

    ''' <summary>
    ''' Table is 0, so it is likewise the default for a new object and the deserialization fallback.
    ''' </summary>
    Public Enum ObjectTypes
        Table
        View
    End Enum

#End Region

End Class
