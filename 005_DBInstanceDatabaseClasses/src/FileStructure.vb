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
End Class
