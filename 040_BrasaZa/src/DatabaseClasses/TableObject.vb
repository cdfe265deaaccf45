' Describes one database table or view: its canonical, catalog, schema and simple names, its
' column list as a FileStructureCollection, a descriptive name and rich-text description, view
' text, the connection it came from, and the alias used when building queries. TableObject saves
' and restores these through its own ISerializable code, copies itself with Clone, splits dotted
' names, and turns its columns and simple name into a SELECT statement. TableCollection keeps
' TableObject references in a CollectionBase list and finds them by canonical name, query alias or
' simple name using linear scans.
Imports System.Runtime.Serialization

Namespace DatabaseClasses

  <Serializable()> _
  Public Class TableObject
    Implements ISerializable

#Region " Enums "

    ''' <summary>
    ''' Database is the value a restored object falls back to when the stream has no definition
    ''' type.
    ''' </summary>
    Public Enum TableDefinitionTypes
      Database
      Repository
    End Enum
    Public Enum ObjectTypes
      Table
      View
    End Enum
    ''' <summary>
    ''' Chooses the line layout that BuildSQLSelect gives to its output.
    ''' </summary>
    Public Enum SQLFormattingTypes
      None
      ShortLines
      LongLines
    End Enum
#End Region

#Region " Private Variables "

    ''' <summary>
    ''' Holds the full dotted name that the collection lookups by canonical name compare against.
    ''' </summary>
    Private m_CanonicalTableName As String
    Private m_Catalog As String
    Private m_Schema As String
    Private m_TableName As String
    Private m_SimpleTableName As String

    ''' <summary>
    ''' Stays Nothing after the parameterless constructor until it is assigned; the deserializing
    ''' constructor always leaves a collection here.
    ''' </summary>
    Private m_FileStructure As FileStructureCollection
    Private m_TableDefinitionType As TableDefinitionTypes
    Private m_ObjectType As ObjectTypes
    Private m_DescriptiveName As String
    Private m_Description As String
    Private m_ViewText As String
    Private m_OriginalConnection As ConnectionObject
    ''' <summary>
    ''' Read back through both QueryAlias and the read-only Alias property, so the two always agree.
    ''' </summary>
    Private m_QueryAlias As String
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Creates only the connection, so all strings start as Nothing and FileStructure starts unset.
    ''' </summary>
    Public Sub New()
      m_OriginalConnection = New ConnectionObject
    End Sub

#End Region

    ''' <summary>
    ''' Each entry is read in its own Try, so a stream that lacks an entry or holds the wrong type
    ''' for it gives only that field a default: an empty string, Database, Table, or a new
    ''' collection or connection. The remaining fields are still restored.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
       ByVal context As System.Runtime.Serialization.StreamingContext)

      Try : m_CanonicalTableName = info.GetValue("m_CanonicalTableName", GetType(String))
      Catch ex As Exception : m_CanonicalTableName = "" : End Try

      Try : m_Catalog = info.GetValue("m_Catalog", GetType(String))
      Catch ex As Exception : m_Catalog = "" : End Try

      Try : m_Schema = info.GetValue("m_Schema", GetType(String))
      Catch ex As Exception : m_Schema = "" : End Try

      Try : m_TableName = info.GetValue("m_TableName", GetType(String))
      Catch ex As Exception : m_TableName = "" : End Try

      Try : m_SimpleTableName = info.GetValue("m_SimpleTableName", GetType(String))
      Catch ex As Exception : m_SimpleTableName = "" : End Try

      Try
        m_FileStructure = New FileStructureCollection
        m_FileStructure = info.GetValue("m_FileStructure", GetType(FileStructureCollection))
      Catch ex As Exception
        m_FileStructure = New FileStructureCollection
      End Try

      Try : m_TableDefinitionType = info.GetValue("m_TableDefinitionType", GetType(TableDefinitionTypes))
      Catch ex As Exception : m_TableDefinitionType = TableDefinitionTypes.Database : End Try

      Try : m_ObjectType = info.GetValue("m_ObjectType", GetType(ObjectTypes))
      Catch ex As Exception : m_ObjectType = ObjectTypes.Table : End Try

      Try : m_DescriptiveName = info.GetValue("m_DescriptiveName", GetType(String))
      Catch ex As Exception : m_DescriptiveName = "" : End Try

      Try : m_Description = info.GetValue("m_Description", GetType(String))
      Catch ex As Exception : m_Description = "" : End Try

      Try : m_ViewText = info.GetValue("m_ViewText", GetType(String))
      Catch ex As Exception : m_ViewText = "" : End Try

      Try
        m_OriginalConnection = New ConnectionObject
        m_OriginalConnection = info.GetValue("m_OriginalConnection", GetType(ConnectionObject))
      Catch ex As Exception
        m_OriginalConnection = New ConnectionObject
      End Try

      Try : m_QueryAlias = info.GetValue("m_QueryAlias", GetType(String))
      Catch ex As Exception : m_QueryAlias = "" : End Try

    End Sub

    ''' <summary>
    ''' The keys written here must match the names the deserializing constructor reads; renaming one
    ''' on only one side makes that field come back as its default.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, _
                        ByVal context As System.Runtime.Serialization.StreamingContext) _
                        Implements System.Runtime.Serialization.ISerializable.GetObjectData

      info.AddValue("m_CanonicalTableName", m_CanonicalTableName)
      info.AddValue("m_Catalog", m_Catalog)
      info.AddValue("m_Schema", m_Schema)
      info.AddValue("m_TableName", m_TableName)
      info.AddValue("m_SimpleTableName", m_SimpleTableName)
      info.AddValue("m_FileStructure", m_FileStructure)
      info.AddValue("m_TableDefinitionType", m_TableDefinitionType)
      info.AddValue("m_ObjectType", m_ObjectType)
      info.AddValue("m_DescriptiveName", m_DescriptiveName)
      info.AddValue("m_Description", m_Description)
      info.AddValue("m_ViewText", m_ViewText)
      info.AddValue("m_OriginalConnection", m_OriginalConnection)
      info.AddValue("m_QueryAlias", m_QueryAlias)
    End Sub

    ''' <summary>
    ''' Strings and enums are copied by value, while FileStructure and OriginalConnection are copied
    ''' through their own Clone calls, so changing the copy's column list does not change this
    ''' object's. An unset FileStructure or OriginalConnection makes the Clone call fail, and that
    ''' exception reaches the caller.
    ''' </summary>
    Public Function Clone() As TableObject
      Dim theTO As New TableObject
      Try
        theTO.CanonicalTableName = Me.CanonicalTableName
        theTO.Catalog = Me.Catalog
        theTO.Schema = Me.Schema
        theTO.TableName = Me.TableName
        theTO.SimpleTableName = Me.SimpleTableName
        theTO.FileStructure = Me.FileStructure.Clone
        theTO.TableDefinitionType = Me.TableDefinitionType
        theTO.ObjectType = Me.ObjectType
        theTO.DescriptiveName = Me.DescriptiveName
        theTO.Description = Me.Description
        theTO.QueryAlias = Me.QueryAlias
        theTO.ViewText = Me.ViewText
        theTO.OriginalConnection = Me.OriginalConnection.Clone
      Catch ex As Exception
        Throw ex
      Finally
        If theTO Is Nothing Then theTO = New TableObject
      End Try
      Clone = theTO
    End Function

#Region " Public Properties "

    ''' <summary>
    ''' Browsable(False) hides this from a PropertyGrid; only DescriptiveName, Description and Alias
    ''' carry display attributes.
    ''' </summary>
    <System.ComponentModel.Browsable(False)> _
    Public Property CanonicalTableName() As String
      Get
        Return m_CanonicalTableName
      End Get
      Set(ByVal Value As String)
        m_CanonicalTableName = Value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property Catalog() As String
      Get
        Return m_Catalog
      End Get
      Set(ByVal Value As String)
        m_Catalog = Value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property [Schema]() As String
      Get
        Return m_Schema
      End Get
      Set(ByVal Value As String)
        m_Schema = Value
      End Set
    End Property


    <System.ComponentModel.Browsable(False)> _
    Public Property TableName() As String
      Get
        Return m_TableName
      End Get
      Set(ByVal Value As String)
        m_TableName = Value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property SimpleTableName() As String
      Get
        Return m_SimpleTableName
      End Get
      Set(ByVal Value As String)
        m_SimpleTableName = Value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
                    Public Property FileStructure() As FileStructureCollection
      Get
        Return m_FileStructure
      End Get
      Set(ByVal Value As FileStructureCollection)
        m_FileStructure = Value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property TableDefinitionType() As TableDefinitionTypes
      Get
        Return m_TableDefinitionType
      End Get
      Set(ByVal Value As TableDefinitionTypes)
        m_TableDefinitionType = Value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ObjectType() As ObjectTypes
      Get
        Return m_ObjectType
      End Get
      Set(ByVal Value As ObjectTypes)
        m_ObjectType = Value
      End Set
    End Property

    ''' <summary>
    ''' Raised on every assignment to DescriptiveName, including one that does not change the value.
    ''' </summary>
    Public Event DescriptiveNameChanged(ByVal sDescriptiveName As String)
    <System.ComponentModel.NotifyParentProperty(True), _
    System.ComponentModel.RefreshPropertiesAttribute(ComponentModel.RefreshProperties.Repaint), _
    System.ComponentModel.Description("Descriptive table name"), _
    System.ComponentModel.Category("Attributes")> _
                Public Property DescriptiveName() As String
      Get
        Return m_DescriptiveName
      End Get
      Set(ByVal Value As String)
        m_DescriptiveName = Value
        RaiseEvent DescriptiveNameChanged(Value)
      End Set

    End Property


    ''' <summary>
    ''' Edited in a property grid through the rich-text type editor, so the stored string may hold
    ''' RTF markup.
    ''' </summary>
    <System.ComponentModel.RefreshPropertiesAttribute(ComponentModel.RefreshProperties.Repaint), _
    System.ComponentModel.Editor(GetType(UITypeEditor_RTFTextEditor), GetType(System.Drawing.Design.UITypeEditor)), _
    System.ComponentModel.Description("Long Description of tables use and contents"), _
    System.ComponentModel.NotifyParentProperty(True), _
    System.ComponentModel.Category("Attributes")> _
    Public Property Description() As String
      Get
        Return m_Description
      End Get
      Set(ByVal Value As String)
        m_Description = Value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property ViewText() As String
      Get
        Return m_ViewText
      End Get
      Set(ByVal Value As String)
        m_ViewText = Value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property OriginalConnection() As ConnectionObject
      Get
        Return m_OriginalConnection
      End Get
      Set(ByVal Value As ConnectionObject)
        m_OriginalConnection = Value
      End Set
    End Property

    <System.ComponentModel.Browsable(False)> _
    Public Property QueryAlias() As String
      Get
        Return m_QueryAlias
      End Get
      Set(ByVal Value As String)
        m_QueryAlias = Value
      End Set
    End Property

    ''' <summary>
    ''' Read-only view of m_QueryAlias so the grid can show the alias without letting it be edited
    ''' there.
    ''' </summary>
    <System.ComponentModel.Description("Internal table alias used for query generation"), _
    System.ComponentModel.Category("Attributes"), _
    System.ComponentModel.RefreshPropertiesAttribute(ComponentModel.RefreshProperties.Repaint), _
    System.ComponentModel.NotifyParentProperty(True)> _
    Public ReadOnly Property [Alias]() As String
      Get
        Return m_QueryAlias
      End Get
    End Property

#End Region

#Region " Public Functions "

    ''' <summary>
    ''' Writes only to the ByRef arguments and leaves this object unchanged. Example:
    ''' "cat.dbo.Orders" has upper bound 2 and gives Catalog "cat", Schema "dbo", Table "Orders",
    ''' while "dbo.Orders" gives an empty Catalog. A name with four or more parts matches no case,
    ''' so the arguments keep whatever they held.
    ''' </summary>
    Public Sub ParseTableName(ByVal CanonicalTableName As String, ByRef Catalog As String, ByRef [Schema] As String, ByRef Table As String)
      Try
        Dim parts() As String = CanonicalTableName.Split(".")
        If parts IsNot Nothing Then
          Select Case parts.GetUpperBound(0)
            Case 0 : Catalog = "" : [Schema] = "" : Table = parts(0)
            Case 1 : Catalog = "" : [Schema] = parts(0) : Table = parts(1)
            Case 2 : Catalog = parts(0) : [Schema] = parts(1) : Table = parts(2)
          End Select
        End If
      Catch ex As System.Exception
        Catalog = ""
        [Schema] = ""
        Table = ""
      End Try
    End Sub

    ''' <summary>
    ''' Splits an alias-qualified column reference. For "t1.Name", AliasName becomes "t1" and the
    ''' column part "Name" goes into Table. A bare "Name" clears AliasName, and three or more parts
    ''' leave both arguments unchanged.
    ''' </summary>
    Public Sub ParseFieldName(ByVal FieldName As String, ByRef AliasName As String, ByRef Table As String)
      Try
        Dim parts() As String = FieldName.Split(".")
        If parts IsNot Nothing Then
          Select Case parts.GetUpperBound(0)
            Case 0 : AliasName = "" : Table = parts(0)
            Case 1 : AliasName = parts(0) : Table = parts(1)
          End Select
        End If
      Catch ex As System.Exception
        AliasName = ""
        Table = ""
      End Try
    End Sub

    ''' <summary>
    ''' Columns appear in collection order, using each one's SimpleColumnName. For columns A and B
    ''' on table T: None gives "SELECT A, B FROM T"; LongLines puts a CRLF before " FROM T";
    ''' ShortLines gives "SELECT ", CRLF, then "A", tab, CRLF, ", B", tab, CRLF, " FROM T". With no
    ''' columns the result is "SELECT  FROM T".
    ''' </summary>
    Public Function BuildSQLSelect(ByVal ft As SQLFormattingTypes) As String
      Dim sb As New System.Text.StringBuilder
      Dim NewColumn As FileStructure
      Dim NewLine As String = vbCrLf
      ' Holds a tab followed by a line break. It comes after each column, so in ShortLines the
      ' comma for the next column starts its line.
      Dim Indent As String = vbTab & vbCrLf
      Dim Delimiter As String = ""
      Dim firstRun As Boolean = True

      sb.Append("SELECT ")
      If ft = SQLFormattingTypes.ShortLines Then sb.Append(NewLine)

      If m_FileStructure IsNot Nothing Then
        For Each NewColumn In m_FileStructure
          ' The first column gets no leading delimiter; every later column is preceded by ", ".
          If firstRun Then Delimiter = "" : firstRun = False Else Delimiter = ", "
          sb.Append(Delimiter)
          sb.Append(NewColumn.SimpleColumnName)
          If ft = SQLFormattingTypes.ShortLines Then sb.Append(Indent)
        Next
      End If
      Select Case ft
        Case SQLFormattingTypes.None : sb.Append(" FROM ")
        Case SQLFormattingTypes.LongLines : sb.Append(NewLine) : sb.Append(" FROM ")
        Case SQLFormattingTypes.ShortLines : sb.Append(" FROM ")
      End Select
      ' With no simple name set, the statement ends at " FROM ".
      If m_SimpleTableName IsNot Nothing Then sb.Append(m_SimpleTableName)
      Return sb.ToString
    End Function

#End Region

  End Class

#Region " Collections "

  ''' <summary>
  ''' Holds references, not copies; any TableObject placed in the list can be changed from outside
  ''' it.
  ''' </summary>
  <Serializable()> _
  Public Class TableCollection
    Inherits CollectionBase

#Region " Add Item "

    ''' <summary>
    ''' Returns the same reference it was given, so a caller can add an object and keep working with
    ''' it.
    ''' </summary>
    Public Function Add(ByVal Value As TableObject) As TableObject
      InnerList.Add(Value)
      Return (Value)
    End Function

#End Region

#Region " Append Collection "

    ''' <summary>
    ''' Adds the other collection's objects by reference, so both collections share the same
    ''' TableObject instances afterwards.
    ''' </summary>
    Public Sub AppendCollection(ByVal Tables As TableCollection)
      InnerList.AddRange(Tables)
    End Sub

#End Region

    ''' <summary>
    ''' Unlike TableObject.Clone, each copy shares its source's FileStructure instance. ViewText is
    ''' not copied, and OriginalConnection is the new one the constructor creates.
    ''' </summary>
    Public Function Clone() As TableCollection
      Dim theTO As TableObject
      Dim tmpTC As New TableCollection
      Try
        For Each Table As TableObject In InnerList
          theTO = New TableObject
          theTO.CanonicalTableName = Table.CanonicalTableName
          theTO.Catalog = Table.Catalog
          theTO.Schema = Table.Schema
          theTO.TableName = Table.TableName
          theTO.SimpleTableName = Table.SimpleTableName
          theTO.FileStructure = Table.FileStructure
          theTO.TableDefinitionType = Table.TableDefinitionType
          theTO.ObjectType = Table.ObjectType
          theTO.DescriptiveName = Table.DescriptiveName
          theTO.Description = Table.Description
          theTO.QueryAlias = Table.QueryAlias
          tmpTC.Add(theTO)
        Next
      Catch ex As Exception
        Throw ex
      Finally
        If tmpTC Is Nothing Then tmpTC = New TableCollection
      End Try
      Clone = tmpTC
    End Function

#Region " Public Properties "

    ''' <summary>
    ''' Counts the TableObjects in the list.
    ''' </summary>
    Public Function StructureItemCount() As Integer
      StructureItemCount = Me.InnerList.Count()
    End Function

    ''' <summary>
    ''' Reads and writes InnerList directly; an index outside 0 to Count - 1 throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Default Public Property Item(ByVal idx As Integer) As TableObject
      Get
        Return (CType(Me.InnerList(idx), TableObject))
      End Get
      Set(ByVal Value As TableObject)
        Me.InnerList(idx) = Value
      End Set
    End Property

#End Region

#Region " Public Routines "

    ''' <summary>
    ''' Scans the whole list without stopping, so when several tables share the name, the last match
    ''' is returned; Nothing means no match. Names are compared with the VB = operator, so Nothing
    ''' and "" count as equal.
    ''' </summary>
    Public Function ItemData(ByVal CanonicalTableName As String) As TableObject

      Dim idx As Int32 = -1
      Dim theTable As TableObject

      For Each theTable In Me.InnerList
        If theTable.CanonicalTableName = CanonicalTableName Then
          idx = Me.InnerList.IndexOf(theTable)
        End If
      Next
      If idx <> -1 Then
        Return (CType(Me.InnerList(idx), TableObject))
      Else
        Return (Nothing)
      End If
    End Function

    ''' <summary>
    ''' Performs the same scan as ItemData(String) and returns the same result for the same input.
    ''' </summary>
    Public Function GetTableByCanonicalTableName(ByVal CanonicalTableName As String) As TableObject
      Dim idx As Int32 = -1
      Dim theTable As TableObject

      For Each theTable In Me.InnerList
        If theTable.CanonicalTableName = CanonicalTableName Then
          idx = Me.InnerList.IndexOf(theTable)
        End If
      Next
      If idx <> -1 Then
        Return (CType(Me.InnerList(idx), TableObject))
      Else
        Return (Nothing)
      End If
    End Function

    ''' <summary>
    ''' The last table whose QueryAlias matches wins. A table with no alias set matches a search for
    ''' "".
    ''' </summary>
    Public Function GetTableByQueryAlias(ByVal QueryAlias As String) As TableObject
      Dim idx As Int32 = -1

      Dim theTable As TableObject
      For Each theTable In Me.InnerList
        If theTable.QueryAlias = QueryAlias Then
          idx = Me.InnerList.IndexOf(theTable)
        End If
      Next
      If idx <> -1 Then
        Return (CType(Me.InnerList(idx), TableObject))
      Else
        Return (Nothing)
      End If
    End Function

    ''' <summary>
    ''' Matches on the unqualified name only, so tables with the same name in different schemas
    ''' can't be told apart; the last one found is returned.
    ''' </summary>
    Public Function GetTableBySimpleTableName(ByVal SimpleTableName As String) As TableObject
      Dim idx As Int32 = -1

      Dim theTable As TableObject
      For Each theTable In Me.InnerList
        If theTable.SimpleTableName = SimpleTableName Then
          idx = Me.InnerList.IndexOf(theTable)
        End If
      Next
      If idx <> -1 Then
        Return (CType(Me.InnerList(idx), TableObject))
      Else
        Return (Nothing)
      End If
    End Function

    ''' <summary>
    ''' Uses reference equality, because TableObject does not override Equals; returns -1 when the
    ''' object is absent.
    ''' </summary>
    Public Function IndexOf(ByVal TableObj As TableObject) As Integer
      Return Me.InnerList.IndexOf(TableObj)
    End Function

    ''' <summary>
    ''' Returns the position of the last table whose canonical name matches, or -1.
    ''' </summary>
    Public Function IndexOf(ByVal CanonicalTableName As String) As Integer
      Dim idx As Int32 = -1

      Dim theTable As TableObject
      For Each theTable In Me.InnerList
        If theTable.CanonicalTableName = CanonicalTableName Then
          idx = Me.InnerList.IndexOf(theTable)
        End If
      Next

      Return idx
    End Function

    ''' <summary>
    ''' Returns the same reference that was passed in. An object that is not in the list gives index
    ''' -1, and the lookup then throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Function ItemData(ByVal TableObj As TableObject) As TableObject
      Dim idx As Int32 = Me.InnerList.IndexOf(TableObj)
      Return (CType(Me.InnerList(idx), TableObject))
    End Function

    Public Sub Remove(ByVal TableObj As TableObject)
      Me.InnerList.Remove(TableObj)
    End Sub

    ''' <summary>
    ''' Removes the last table with a matching canonical name and returns True, or returns False
    ''' when none matches.
    ''' </summary>
    Public Function Remove(ByVal CanonicalTableName As String) As Boolean
      Remove = True

      Dim idx As Int32 = -1
      Dim theTable As TableObject

      For Each theTable In Me.InnerList
        If theTable.CanonicalTableName = CanonicalTableName Then
          idx = Me.InnerList.IndexOf(theTable)
        End If
      Next
      If idx <> -1 Then theTable = Me.InnerList.Item(idx) Else theTable = Nothing

      If theTable IsNot Nothing Then
        Me.InnerList.Remove(theTable)
      Else
        Remove = False
      End If
    End Function
    ''' <summary>
    ''' Reads the object at Index and then removes it by reference, which takes out that object's
    ''' first occurrence in the list.
    ''' </summary>
    Public Sub Remove(ByVal Index As Int32)
      Dim theTable As TableObject
      theTable = Me.InnerList.Item(Index)
      If theTable IsNot Nothing Then Me.InnerList.Remove(theTable)
    End Sub
#End Region

  End Class

#End Region

End Namespace
