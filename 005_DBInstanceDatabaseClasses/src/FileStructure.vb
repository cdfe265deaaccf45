''' <summary>
''' One column of a table or query as the database reports it (DBInstance.GetTableSchema and
''' GetQuerySchema). Not the same as DrataRa.CRStructure.FileStructure, the job's column.
''' </summary>
<Serializable()> _
Public Class FileStructure
    Public ActualColumnName As String = ""
    Public AliasColumnName As String = ""
    Public SimpleColumnName As String = ""
    Public DescriptiveColumnName As String = ""
    Public Ordinal As Integer = 0
    Public IsKey As Boolean = False
    Public ColumnSize As Integer = 0
    Public NumericPrecision As Integer = 0
    Public Datatype As String = ""
    Public Tag As Object = Nothing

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
    End Enum

    Public Function GetGenericDataType() As GenericDataTypes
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
    ''' The value as a SQL literal for a database of the given type: Nothing or DBNull as NULL, numbers as they are,
    ''' dates in the connection's date format, texts quoted (MySQL also escapes the backslash), bytes as a hex literal.
    ''' </summary>
    Public Function PrepForSQL(ByVal Value As Object, ByVal ConnectionType As ConnectionTypes, ByVal DateFormat As String) As String
        If Value Is Nothing OrElse IsDBNull(Value) Then Return "NULL"
        If TypeOf Value Is Boolean Then
            If ConnectionType = ConnectionTypes.PostgreSQL Then Return If(CBool(Value), "TRUE", "FALSE")
            Return If(CBool(Value), "1", "0")
        End If
        If TypeOf Value Is Date Then
            Dim fmt As String = If(DateFormat Is Nothing OrElse DateFormat.Trim = "", "yyyy-MM-dd HH:mm:ss", DateFormat)
            Return "'" & CDate(Value).ToString(fmt, Globalization.CultureInfo.InvariantCulture) & "'"
        End If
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
