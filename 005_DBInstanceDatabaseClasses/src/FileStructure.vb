''' <summary>
''' One column of a table or query as the database reports it (DBInstance.GetTableSchema and
''' GetQuerySchema). Not the same as DrataRa.CRStructure.FileStructure, the job's column.
''' </summary>
<Serializable()> _
Public Class FileStructure
    Public ActualColumnName As String = ""
    Public AliasColumnName As String = ""
    Public SimpleColumnName As String = ""
    Private m_DescriptiveColumnName As String = ""
    Public Ordinal As Integer = 0
    Public IsKey As Boolean = False
    Public ColumnSize As Integer = 0
    Public NumericPrecision As Integer = 0
    Public Datatype As String = ""
    Public Tag As Object = Nothing
    ''' <summary>The query designer's field id (unique within a world; -1 until given) and its "alias.column" id.</summary>
    Public Id As Integer = -1
    Public QueryId As String
    Public IsForeignKey As Boolean = False
    Public ShortDescription As String = ""
    ''' <summary>A calculated column: Calculation holds its SQL expression.</summary>
    Public IsCalcColumn As Boolean = False
    Public Calculation As String = ""
    Public Hidden As Boolean = False
    Public SelectedForQuery As Boolean = False
    ''' <summary>The value a caller puts on the column while it writes a row (not saved with the column).</summary>
    <NonSerialized(), System.Xml.Serialization.XmlIgnore()> Public Value As Object

    ''' <summary>Raised when the descriptive name changes; Key is the field's tree tag, "Id&lt;TDx7570&gt;QueryId".</summary>
    <NonSerialized()> Public Event DescriptiveColumnNameChanged(ByVal NewValue As String, ByVal Key As String)

    Public Property DescriptiveColumnName() As String
        Get
            Return m_DescriptiveColumnName
        End Get
        Set(ByVal Value As String)
            m_DescriptiveColumnName = Value
            RaiseEvent DescriptiveColumnNameChanged(Value, CStr(Id) & "<TDx7570>" & QueryId)
        End Set
    End Property

    Public Function Clone() As FileStructure
        Return CType(Me.MemberwiseClone, FileStructure)
    End Function

    ''' <summary>
    ''' Maps a provider's type name (VARCHAR, INT4, System.Int32, ...) to the basic type names the
    ''' job's columns use (String, Integer, DateTime, Decimal, ...).
    ''' </summary>
    Public Function MapToBasicVBType(ByVal TypeName As String) As String
        Return New DrataRa.CRStructure.FileStructure().MapDataTypeFromSystem(TypeName)
    End Function
    Public NumericScale As Integer = 0
    Public DefaultAggregation As DefaultAggrFunctions = DefaultAggrFunctions.AsDefined
    ''' <summary>Set by a copy's type mapping: the CREATE TABLE type gets (size), or (precision,scale).</summary>
    Public IncludeSizing As Boolean = False
    Public IncludeDecimals As Boolean = False
    ''' <summary>The column is VARBINARY at the source and is read as text for the copy.</summary>
    Public ConvertFromBinary As Boolean = False

    ''' <summary>The aggregation a query applies to the column by default; the values are the web service's.</summary>
    Public Enum DefaultAggrFunctions
        AsDefined
        GROUP
        SUM
    End Enum

    ''' <summary>The kind of value a column holds, whatever the provider calls its type.</summary>
    Public Enum GenericDataTypes
        GenericField
        Text
        Number
        DateTime
        Bool
        Binary
        Image
        ''' <summary>A calculated column (the query designer's icon for it).</summary>
        Calc
    End Enum

    Public Function GetGenericDataType() As GenericDataTypes
        If IsCalcColumn Then Return GenericDataTypes.Calc
        Dim t As String = If(Datatype, "").ToUpper
        If t.Contains("IMAGE") Then Return GenericDataTypes.Image
        If t.Contains("BINARY") OrElse t.Contains("BLOB") OrElse t.Contains("BYTE") OrElse t = "BYTEA" Then Return GenericDataTypes.Binary
        If t.Contains("DATE") OrElse t.Contains("TIME") Then Return GenericDataTypes.DateTime
        If t.StartsWith("BOOL") OrElse t = "BIT" Then Return GenericDataTypes.Bool
        If t.Contains("CHAR") OrElse t.Contains("TEXT") OrElse t.Contains("STRING") OrElse t.Contains("CLOB") Then Return GenericDataTypes.Text
        If t.Contains("INT") OrElse t.Contains("DEC") OrElse t.Contains("NUM") OrElse t.Contains("FLOAT") OrElse t.Contains("DOUBLE") OrElse
           t.Contains("REAL") OrElse t.Contains("MONEY") OrElse t.Contains("SINGLE") OrElse t = "BYTE" Then Return GenericDataTypes.Number
        Return GenericDataTypes.GenericField
    End Function

    Public ReadOnly Property IsDateType As Boolean
        Get
            Return GetGenericDataType() = GenericDataTypes.DateTime
        End Get
    End Property

    ''' <summary>The column's type as CREATE TABLE writes it: with (precision,scale) when IncludeDecimals, with (size)
    ''' when IncludeSizing.</summary>
    Friend Function TypeDefinition() As String
        If IncludeDecimals Then Return Datatype & "(" & Math.Max(NumericPrecision, 1) & "," & NumericScale & ")"
        If IncludeSizing Then Return Datatype & "(" & If(ColumnSize > 0, ColumnSize, 255) & ")"
        Return Datatype
    End Function

    ''' <summary>The column as a CREATE TABLE line names it: "NAME TYPE(size)".</summary>
    Public Function GetCreateTableDefinition(ByVal ConnectionType As ConnectionTypes) As String
        Return SimpleColumnName & " " & TypeDefinition()
    End Function

    ''' <summary>
    ''' The column as ALTER TABLE ... ADD or CREATE TABLE writes it for the given database: its name, then the type the
    ''' type mapping list gives that database for the column's basic type (sized where the mapping says so), or the
    ''' database's own type name (SqlTypeDefinition) where the list has none for it.
    ''' </summary>
    Public Function GetCreateTableDefinition(ByVal DBTypes As DrataRa.CRStructure.DBTypeMappingCollection, ByVal ConnectionType As ConnectionTypes) As String
        Dim dbName As String = ""
        Select Case ConnectionType
            Case ConnectionTypes.MsSql : dbName = "MS SQL Server"
            Case ConnectionTypes.Access : dbName = "MS Access"
            Case ConnectionTypes.Excel : dbName = "MS Excel"
            Case ConnectionTypes.Oracle : dbName = "Oracle"
            Case ConnectionTypes.MySQL : dbName = "MySQL"
            Case ConnectionTypes.DB2 : dbName = "IBM DB2"
            Case ConnectionTypes.Teradata : dbName = "Teradata"
            Case ConnectionTypes.Informix : dbName = "Informix"
        End Select
        Dim idx As Integer = If(DBTypes Is Nothing, -1, DBTypes.IndexOf(dbName, MapToBasicVBType(Datatype)))
        If idx < 0 Then Return WrapName(SimpleColumnName, ConnectionType) & " " & SqlTypeDefinition(ConnectionType)
        Dim mapping As DrataRa.CRStructure.DBTypeMapping = DBTypes(idx)
        Dim sizing As String = ""
        If mapping.IncludeSizing Then
            Dim size As Integer = If(ColumnSize > 0, ColumnSize, 255)
            sizing = If(IncludeDecimals, "(" & size & "," & NumericPrecision & ")", "(" & size & ")")
        End If
        Return WrapName(SimpleColumnName, ConnectionType) & " " & mapping.DBType & sizing
    End Function

    ''' <summary>
    ''' The value as a SQL literal for a database of the given type: Nothing or DBNull as NULL, numbers as they are,
    ''' dates in the connection's date format, texts quoted (MySQL also escapes the backslash), bytes as a hex literal.
    ''' </summary>
    Public Function PrepForSQL(ByVal Value As Object, ByVal ConnectionType As ConnectionTypes, Optional ByVal DateFormat As String = "") As String
        If Value Is Nothing OrElse IsDBNull(Value) Then Return "NULL"
        If TypeOf Value Is Boolean Then
            If ConnectionType = ConnectionTypes.PostgreSQL Then Return If(CBool(Value), "TRUE", "FALSE")
            Return If(CBool(Value), "1", "0")
        End If
        If TypeOf Value Is Date Then
            Dim fmt As String = If(DateFormat Is Nothing OrElse DateFormat.Trim = "", "yyyy-MM-dd HH:mm:ss", DateFormat)
            Return "'" & CDate(Value).ToString(fmt, Globalization.CultureInfo.InvariantCulture) & "'"
        End If
        ' A date column's value held as text (a caller's ToShortDateString) goes in the connection's date format too.
        If TypeOf Value Is String AndAlso IsDateType AndAlso IsDate(Value) Then Return PrepForSQL(CDate(Value), ConnectionType, DateFormat)
        If TypeOf Value Is Byte() Then
            Dim hex As String = BitConverter.ToString(CType(Value, Byte())).Replace("-", "")
            If ConnectionType = ConnectionTypes.PostgreSQL Then Return "decode('" & hex & "', 'hex')"
            Return "X'" & hex & "'"
        End If
        If TypeOf Value Is IConvertible AndAlso Not TypeOf Value Is String AndAlso Not TypeOf Value Is Char Then
            Return Convert.ToString(Value, Globalization.CultureInfo.InvariantCulture)
        End If
        Dim s As String = Value.ToString.Replace("'", "''")
        If ConnectionType = ConnectionTypes.MySQL Then s = s.Replace("\", "\\")
        Return "'" & s & "'"
    End Function

    ''' <summary>
    ''' The value, held as text, as a SQL literal for the column of the given .NET type name (System.Int32, ...; the
    ''' column's own Datatype where the name is System.DBNull or empty): numbers and booleans as they are, "" as NULL,
    ''' anything else quoted.
    ''' </summary>
    Public Function PrepForSQL(ByVal Value As Object, ByVal TypeName As String, ByVal ConnectionType As ConnectionTypes) As String
        If Value Is Nothing OrElse IsDBNull(Value) Then Return "NULL"
        Dim text As String = Value.ToString
        Select Case BasicType(TypeName)
            Case "INTEGER", "BIGINT", "SMALLINT", "SHORT", "DECIMAL", "DOUBLE", "BINARY"
                If text.Trim = "" Then Return "NULL"
                Dim d As Double
                If Double.TryParse(text, Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, d) Then Return text.Trim
            Case "BOOLEAN"
                If text.Trim = "" Then Return "NULL"
                Return PrepForSQL(CBool(text), ConnectionType)
        End Select
        Return PrepForSQL(text, ConnectionType)
    End Function

    ''' <summary>The basic type name (upper case) of a .NET or database type name; the column's own for System.DBNull or "".</summary>
    Private Function BasicType(ByVal TypeName As String) As String
        If TypeName Is Nothing OrElse TypeName.Trim = "" OrElse TypeName = "System.DBNull" Then TypeName = Datatype
        Return MapToBasicVBType(TypeName).ToUpper
    End Function

    ''' <summary>
    ''' The text a missing (NULL) value of the column is written as: "0" for numbers and booleans, "1900-01-01" for
    ''' dates, "" for anything else. The type is the column's Datatype, or the .NET type name given.
    ''' </summary>
    Public Function MapToDefaultValue(Optional ByVal TypeName As String = "") As String
        Select Case BasicType(TypeName)
            Case "INTEGER", "BIGINT", "SMALLINT", "SHORT", "DECIMAL", "DOUBLE", "BOOLEAN"
                Return "0"
            Case "DATETIME"
                Return "1900-01-01"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' The column name as SQL of the given database writes it: a plain name (letters, digits and "_", not starting
    ''' with a digit) as it is, any other between the database's identifier quotes ([..] for SQL Server, Access and
    ''' Excel, `..` for MySQL, ".." elsewhere).
    ''' </summary>
    Public Function WrapColumnNameForSQL(ByVal ColumnName As String, ByVal ConnectionType As ConnectionTypes) As String
        Return WrapName(ColumnName, ConnectionType)
    End Function

    Friend Shared Function WrapName(ByVal Name As String, ByVal ConnectionType As ConnectionTypes) As String
        If Name Is Nothing Then Name = ""
        If Text.RegularExpressions.Regex.IsMatch(Name, "^[A-Za-z_][A-Za-z0-9_]*$") Then Return Name
        Select Case ConnectionType
            Case ConnectionTypes.MsSql, ConnectionTypes.Access, ConnectionTypes.Excel
                Return "[" & Name & "]"
            Case ConnectionTypes.MySQL
                Return "`" & Name & "`"
            Case Else
                Return """" & Name & """"
        End Select
    End Function

    ''' <summary>
    ''' The table aliases a calculated column's SQL names: "t1" and "t2" for "t1.QTY * t2.PRICE" (text in quotes
    ''' left out), each once.
    ''' </summary>
    Public Function ExtractTablesAliases() As ArrayList
        Dim aliases As New ArrayList
        If Calculation Is Nothing Then Return aliases
        Dim sql As String = Text.RegularExpressions.Regex.Replace(Calculation, "'[^']*'", "")
        For Each m As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(sql, "(?<![\w.])([A-Za-z_][A-Za-z0-9_]*)\s*\.\s*[A-Za-z_\[""`]")
            If Not aliases.Contains(m.Groups(1).Value) Then aliases.Add(m.Groups(1).Value)
        Next
        Return aliases
    End Function

    ''' <summary>
    ''' The column as CREATE TABLE for the given database writes its type: basic type names (String, Integer,
    ''' Decimal, DateTime, ...) as that database names them, character types sized by ColumnSize, decimals with
    ''' (ColumnSize, NumericPrecision) where IncludeDecimals is set (the query designer's columns carry size and
    ''' decimals so), else with the precision and scale read from the database; other names as they are.
    ''' </summary>
    Friend Function SqlTypeDefinition(ByVal ConnectionType As ConnectionTypes) As String
        Dim size As Integer = If(ColumnSize > 0, ColumnSize, 255)
        Select Case If(Datatype, "").ToUpper
            Case "STRING", "VARCHAR", "NVARCHAR", "VARCHAR2", "CHAR", "NCHAR"
                Dim t As String = If(Datatype.ToUpper = "STRING", "VARCHAR", Datatype.ToUpper)
                If ConnectionType = ConnectionTypes.Oracle AndAlso t = "VARCHAR" Then t = "VARCHAR2"
                Return t & "(" & size & ")"
            Case "INTEGER", "INT"
                Return "INTEGER"
            Case "SMALLINT", "SHORT"
                Return "SMALLINT"
            Case "BIGINT"
                Return If(ConnectionType = ConnectionTypes.Oracle, "NUMBER(19)", "BIGINT")
            Case "DECIMAL", "NUMERIC", "NUMBER"
                If IncludeDecimals Then Return "DECIMAL(" & size & "," & NumericPrecision & ")"
                If NumericPrecision > 0 Then Return "DECIMAL(" & NumericPrecision & "," & NumericScale & ")"
                Return "DECIMAL(18,4)"
            Case "DOUBLE", "FLOAT"
                Select Case ConnectionType
                    Case ConnectionTypes.PostgreSQL : Return "DOUBLE PRECISION"
                    Case ConnectionTypes.MySQL : Return "DOUBLE"
                    Case Else : Return "FLOAT"
                End Select
            Case "DATETIME", "DATE", "TIMESTAMP"
                Select Case ConnectionType
                    Case ConnectionTypes.PostgreSQL : Return "TIMESTAMP"
                    Case ConnectionTypes.Oracle : Return "DATE"
                    Case Else : Return "DATETIME"
                End Select
            Case "BOOLEAN", "BIT"
                Select Case ConnectionType
                    Case ConnectionTypes.MsSql, ConnectionTypes.Access : Return "BIT"
                    Case ConnectionTypes.PostgreSQL : Return "BOOLEAN"
                    Case ConnectionTypes.Oracle : Return "NUMBER(1)"
                    Case Else : Return "SMALLINT"
                End Select
            Case "BINARY"
                Select Case ConnectionType
                    Case ConnectionTypes.MsSql : Return "VARBINARY(MAX)"
                    Case ConnectionTypes.PostgreSQL : Return "BYTEA"
                    Case ConnectionTypes.MySQL : Return "LONGBLOB"
                    Case Else : Return "BLOB"
                End Select
        End Select
        Return TypeDefinition()
    End Function

    ''' <summary>
    ''' Maps the .NET type name in Datatype (System.Int32, ...) through the database's type mapping list to the type
    ''' that database names, as the job's column (DrataRa.CRStructure.FileStructure) maps it. Supported is False
    ''' when the list has no entry for the type.
    ''' </summary>
    Public Function MapSimpleDataTypeToDatabase(ByVal DBTypes As DrataRa.CRStructure.DBTypeMappingCollection, ByRef Supported As Boolean) As String
        Dim JobColumn As New DrataRa.CRStructure.FileStructure
        JobColumn.Datatype = MapToBasicVBType(Datatype)
        Dim Sizing As Boolean
        Dim SqlType As String = JobColumn.MapDataTypeToANSISQL(DBTypes, Sizing)
        Supported = SqlType IsNot Nothing AndAlso SqlType <> ""
        Return If(Supported, SqlType, Datatype)
    End Function
End Class

<Serializable()> _
Public Class FileStructureCollection
    Inherits CollectionBase

    Public Function Add(ByVal Value As FileStructure) As FileStructure
        InnerList.Add(Value)
        Return Value
    End Function

    Public Sub Insert(ByVal Index As Integer, ByVal Value As FileStructure)
        InnerList.Insert(Index, Value)
    End Sub

    Default Public ReadOnly Property Item(ByVal idx As Integer) As FileStructure
        Get
            Return CType(InnerList.Item(idx), FileStructure)
        End Get
    End Property

    Public Function GetByActualColumnName(ByVal ActualColumnName As String) As FileStructure
        For Each fs As FileStructure In InnerList
            If String.Compare(fs.ActualColumnName, ActualColumnName, True) = 0 Then Return fs
        Next
        Return Nothing
    End Function

    Public Sub RemoveByActualColumnName(ByVal ActualColumnName As String)
        Dim fs As FileStructure = GetByActualColumnName(ActualColumnName)
        If fs IsNot Nothing Then InnerList.Remove(fs)
    End Sub

    ''' <summary>
    ''' Puts the size, precision and type read from the database's column metadata on the column
    ''' of that name.
    ''' </summary>
    Public Sub UpdateColumnTypeInfo(ByVal ColumnName As String, ByVal Ordinal As Integer, ByVal ColumnLength As Integer, ByVal Precision As Integer, ByVal Scale As Integer, ByVal DatatypeName As String)
        For Each fs As FileStructure In InnerList
            If String.Compare(fs.SimpleColumnName, ColumnName, True) = 0 Then
                fs.ColumnSize = ColumnLength
                fs.NumericPrecision = Precision
                If DatatypeName IsNot Nothing AndAlso DatatypeName <> "" Then fs.Datatype = fs.MapToBasicVBType(DatatypeName)
            End If
        Next
    End Sub

    Public Function Clone() As FileStructureCollection
        Dim c As New FileStructureCollection
        For Each fs As FileStructure In InnerList
            c.Add(fs.Clone)
        Next
        Return c
    End Function

    Public Function GetBySimpleColumnName(ByVal SimpleColumnName As String) As FileStructure
        For Each fs As FileStructure In InnerList
            If String.Compare(fs.SimpleColumnName, SimpleColumnName, True) = 0 Then Return fs
        Next
        Return Nothing
    End Function

    Public Sub RemoveBySimpleColumnName(ByVal SimpleColumnName As String)
        Dim fs As FileStructure = GetBySimpleColumnName(SimpleColumnName)
        If fs IsNot Nothing Then InnerList.Remove(fs)
    End Sub

    ''' <summary>
    ''' Puts the size, precision, scale and the provider's own type name, as its column metadata gives them, on the
    ''' column of that name.
    ''' </summary>
    Public Sub UpdateColumnTypeInfo(ByVal ColumnName As String, ByVal Ordinal As Integer, ByVal ColumnLength As Integer, ByVal Precision As Integer, ByVal Scale As Integer, ByVal DatatypeName As String, ByVal Nullable As Boolean)
        Dim fs As FileStructure = GetBySimpleColumnName(ColumnName)
        If fs Is Nothing Then Return
        fs.ColumnSize = ColumnLength
        fs.NumericPrecision = Precision
        fs.NumericScale = Scale
        If DatatypeName IsNot Nothing AndAlso DatatypeName <> "" Then fs.Datatype = DatatypeName
    End Sub

    ''' <summary>The column of that field id, Nothing when there is none.</summary>
    Public Function ItemData(ByVal Id As Integer) As FileStructure
        For Each fs As FileStructure In InnerList
            If fs.Id = Id Then Return fs
        Next
        Return Nothing
    End Function

    ''' <summary>The column of that name (SimpleColumnName, any case), Nothing when there is none.</summary>
    Public Function ItemData(ByVal SimpleColumnName As String) As FileStructure
        Return GetBySimpleColumnName(SimpleColumnName)
    End Function

    Public Sub RemoveId(ByVal Id As Integer)
        Dim fs As FileStructure = ItemData(Id)
        If fs IsNot Nothing Then InnerList.Remove(fs)
    End Sub

    ''' <summary>Removes the column shown under that caption (its DescriptiveColumnName).</summary>
    Public Sub Remove(ByVal DescriptiveColumnName As String)
        For Each fs As FileStructure In InnerList
            If fs.DescriptiveColumnName = DescriptiveColumnName Then
                InnerList.Remove(fs)
                Return
            End If
        Next
    End Sub

    Public Sub UpdateDescriptiveName(ByVal Id As Integer, ByVal Name As String)
        Dim fs As FileStructure = ItemData(Id)
        If fs IsNot Nothing Then fs.DescriptiveColumnName = Name
    End Sub

    Public Sub UpdateAliasName(ByVal Id As Integer, ByVal Name As String)
        Dim fs As FileStructure = ItemData(Id)
        If fs IsNot Nothing Then fs.AliasColumnName = Name
    End Sub

    ''' <summary>A renamed calculated column: its name and caption both take the new name.</summary>
    Public Sub UpdateCalcFieldNames(ByVal Id As Integer, ByVal Name As String)
        Dim fs As FileStructure = ItemData(Id)
        If fs Is Nothing Then Return
        fs.ActualColumnName = Name
        fs.DescriptiveColumnName = Name
    End Sub

    Public Sub UpdateShortDescriptionIfEmpty(ByVal Id As Integer, ByVal Description As String)
        Dim fs As FileStructure = ItemData(Id)
        If fs IsNot Nothing AndAlso (fs.ShortDescription Is Nothing OrElse fs.ShortDescription.Trim = "") Then fs.ShortDescription = Description
    End Sub

    Public Function GetSimpleColumnName(ByVal Id As Integer) As String
        Dim fs As FileStructure = ItemData(Id)
        Return If(fs Is Nothing, "", fs.SimpleColumnName)
    End Function

    Public Sub SetPrimaryKeyBySimpleColumnName(ByVal SimpleColumnName As String, ByVal IsKey As Boolean)
        Dim fs As FileStructure = GetBySimpleColumnName(SimpleColumnName)
        If fs IsNot Nothing Then fs.IsKey = IsKey
    End Sub

    Public Sub SetForeignKeyBySimpleColumnName(ByVal SimpleColumnName As String, ByVal IsForeignKey As Boolean)
        Dim fs As FileStructure = GetBySimpleColumnName(SimpleColumnName)
        If fs IsNot Nothing Then fs.IsForeignKey = IsForeignKey
    End Sub

    ''' <summary>Puts the value on the column of that name.</summary>
    Public Sub UpdateValue(ByVal SimpleColumnName As String, ByVal Value As Object)
        Dim fs As FileStructure = GetBySimpleColumnName(SimpleColumnName)
        If fs IsNot Nothing Then fs.Value = Value
    End Sub

    ''' <summary>Drops the columns the table has no column for.</summary>
    Public Sub RemoveUnmatchedFields(ByVal Table As DataTable)
        For i As Integer = InnerList.Count - 1 To 0 Step -1
            If Not Table.Columns.Contains(CType(InnerList(i), FileStructure).SimpleColumnName) Then InnerList.RemoveAt(i)
        Next
    End Sub

    ''' <summary>"INSERT INTO table (columns)" in the database's SQL (names quoted where they need it); the caller adds the VALUES.</summary>
    Public Function BuildInsertStatementTemplate(ByVal TableName As String, ByVal ConnectionType As ConnectionTypes) As String
        Dim names As New List(Of String)
        For Each fs As FileStructure In InnerList
            names.Add(FileStructure.WrapName(fs.SimpleColumnName, ConnectionType))
        Next
        Return "INSERT INTO " & TableName & " (" & String.Join(", ", names.ToArray) & ")"
    End Function

    ''' <summary>CREATE TABLE in the database's SQL: each column's type as that database names it (SqlTypeDefinition).</summary>
    Public Function BuildCreateTableStatement(ByVal TableName As String, ByVal ConnectionType As ConnectionTypes) As String
        Dim cols As New List(Of String)
        For Each fs As FileStructure In InnerList
            cols.Add(FileStructure.WrapName(fs.SimpleColumnName, ConnectionType) & " " & fs.SqlTypeDefinition(ConnectionType))
        Next
        Return "CREATE TABLE " & TableName & " (" & vbCrLf & String.Join("," & vbCrLf, cols.ToArray) & vbCrLf & ")"
    End Function

    ''' <summary>Fills the collection from the columns the web service returns (its own FileStructure class).</summary>
    Public Sub LoadFromWebServiceArray(ByVal WebServiceColumns As Array)
        If WebServiceColumns Is Nothing Then Return
        For Each w As Object In WebServiceColumns
            Dim fs As New FileStructure
            fs.ActualColumnName = w.ActualColumnName
            fs.AliasColumnName = w.AliasColumnName
            fs.SimpleColumnName = w.SimpleColumnName
            fs.Ordinal = w.Ordinal
            fs.IsKey = w.IsKey
            fs.ColumnSize = w.ColumnSize
            fs.NumericPrecision = w.NumericPrecision
            fs.Datatype = w.Datatype
            fs.DefaultAggregation = CType(CInt(w.DefaultAggregation), FileStructure.DefaultAggrFunctions)
            InnerList.Add(fs)
        Next
    End Sub

    ''' <summary>The column names joined by ", ", each between the quotes given.</summary>
    Public Function GetFieldListForSQL(ByVal ConnectionType As ConnectionTypes, ByVal BeginQuote As String, ByVal EndQuote As String, ByVal UseAliases As Boolean) As String
        Dim names As New List(Of String)
        For Each fs As FileStructure In InnerList
            names.Add(BeginQuote & If(UseAliases AndAlso fs.AliasColumnName <> "", fs.AliasColumnName, fs.SimpleColumnName) & EndQuote)
        Next
        Return String.Join(", ", names.ToArray)
    End Function

    ''' <summary>"INSERT INTO table (columns)", to which the caller adds the VALUES.</summary>
    Public Function BuildInsertStatementTemplate(ByVal TableName As String, ByVal ConnectionType As ConnectionTypes, ByVal BeginQuote As String, ByVal EndQuote As String, ByVal UseAliases As Boolean) As String
        Return "INSERT INTO " & BeginQuote & TableName & EndQuote & " (" & GetFieldListForSQL(ConnectionType, BeginQuote, EndQuote, UseAliases) & ")"
    End Function

    ''' <summary>CREATE TABLE with each column's type as it stands in Datatype (with sizing or decimals where set).</summary>
    Public Function BuildCreateTableStatementAsIs(ByVal TableName As String, ByVal ConnectionType As ConnectionTypes, ByVal BeginQuote As String, ByVal EndQuote As String, ByVal UseAliases As Boolean) As String
        Dim cols As New List(Of String)
        For Each fs As FileStructure In InnerList
            cols.Add(BeginQuote & If(UseAliases AndAlso fs.AliasColumnName <> "", fs.AliasColumnName, fs.SimpleColumnName) & EndQuote & " " & fs.TypeDefinition())
        Next
        Return "CREATE TABLE " & BeginQuote & TableName & EndQuote & " (" & vbCrLf & String.Join("," & vbCrLf, cols.ToArray) & vbCrLf & ")"
    End Function
End Class
