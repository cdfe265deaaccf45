' Holds an ordered, serializable list of TableObject items and offers lookup, removal, copying and
' tabular export over it. The members here work straight on the CollectionBase InnerList, so they
' bypass the OnInsert, OnRemove and OnSet hooks that CollectionBase calls through its own IList
' methods. Lookups by CanonicalTableName, QueryAlias or SimpleTableName scan the whole list and
' keep the last match, giving Nothing or -1 when none is found. Clone builds new TableObject items
' field by field, while AsDataTable flattens the same fields into string columns for binding or
' display.
Imports System.Collections

<Serializable()> Public Class TableCollection
    Inherits CollectionBase

#Region " Properties, Methods, etc "

    ''' <summary>
    ''' Appends the reference as is, with Nothing and duplicates accepted, and returns it so callers
    ''' can add the object and use it in one expression.
    ''' </summary>
    Public Function Add(ByVal Value As TableObject) As TableObject

        Me.InnerList.Add(Value)

        Return Value

    End Function

    ''' <summary>
    ''' Copies the item references of Tables onto the end of this list in their order, so both
    ''' collections then share the same TableObject instances; passing Nothing makes AddRange throw
    ''' ArgumentNullException.
    ''' </summary>
    Public Sub AppendCollection(ByVal Tables As TableCollection)

        Me.InnerList.AddRange(Tables)

    End Sub

    ''' <summary>
    ''' Makes a new collection of new TableObject instances carrying the eleven copied properties.
    ''' Unlike TableObject.Clone, it assigns FileStructure as is instead of cloning it, leaves
    ''' ViewText unset and keeps the fresh ConnectionObject from the TableObject constructor. A
    ''' Nothing entry in the list makes the property reads throw.
    ''' </summary>
    Public Function Clone() As TableCollection

        Dim oCollection As New TableCollection
        Dim oNewTableObj As TableObject

        Try

            For Each oTableObj As TableObject In Me.InnerList
                oNewTableObj = New TableObject

                oNewTableObj.CanonicalTableName = oTableObj.CanonicalTableName
                oNewTableObj.Catalog = oTableObj.Catalog
                oNewTableObj.Schema = oTableObj.Schema
                oNewTableObj.TableName = oTableObj.TableName
                oNewTableObj.SimpleTableName = oTableObj.SimpleTableName
                oNewTableObj.FileStructure = oTableObj.FileStructure
                oNewTableObj.TableDefinitionType = oTableObj.TableDefinitionType
                oNewTableObj.ObjectType = oTableObj.ObjectType
                oNewTableObj.DescriptiveName = oTableObj.DescriptiveName
                oNewTableObj.Description = oTableObj.Description
                oNewTableObj.QueryAlias = oTableObj.QueryAlias

                oCollection.Add(oNewTableObj)

            Next

        Catch ex As Exception

            Throw ex

        Finally

            If oCollection Is Nothing Then
                oCollection = New TableCollection
            End If

        End Try

        Return oCollection

    End Function

    ''' <summary>
    ''' Builds a DataTable named Tables with one string column per exported property and one row per
    ''' item, in list order. An empty collection yields the columns with no rows. FileStructure,
    ''' ViewText and OriginalConnection are not exported.
    ''' </summary>
    Public Function AsDataTable() As DataTable

        Dim oTable As New DataTable("Tables")
        Dim oColumn As DataColumn
        Dim oRow As DataRow

        oColumn = New DataColumn("CanonicalTableName", GetType(System.String))
        oTable.Columns.Add(oColumn)

        oColumn = New DataColumn("Catalog", GetType(System.String))
        oTable.Columns.Add(oColumn)

        oColumn = New DataColumn("Schema", GetType(System.String))
        oTable.Columns.Add(oColumn)

        oColumn = New DataColumn("TableName", GetType(System.String))
        oTable.Columns.Add(oColumn)

        oColumn = New DataColumn("SimpleTableName", GetType(System.String))
        oTable.Columns.Add(oColumn)

        oColumn = New DataColumn("TableDefinitionType", GetType(System.String))
        oTable.Columns.Add(oColumn)

        oColumn = New DataColumn("ObjectType", GetType(System.String))
        oTable.Columns.Add(oColumn)

        oColumn = New DataColumn("DescriptiveName", GetType(System.String))
        oTable.Columns.Add(oColumn)

        oColumn = New DataColumn("Description", GetType(System.String))
        oTable.Columns.Add(oColumn)

        oColumn = New DataColumn("QueryAlias", GetType(System.String))
        oTable.Columns.Add(oColumn)

        Try

            ' Configure a DataTable to represent a Table object (with some column attributes)
            For Each oTableObj As TableObject In Me.InnerList

                oRow = oTable.NewRow()

                oRow.Item("CanonicalTableName") = oTableObj.CanonicalTableName
                oRow.Item("Catalog") = oTableObj.Catalog
                oRow.Item("Schema") = oTableObj.Schema
                oRow.Item("TableName") = oTableObj.TableName
                oRow.Item("SimpleTableName") = oTableObj.SimpleTableName
                ' Enums are stored by name, so a Repository definition appears as the text
                ' Repository rather than 1.
                oRow.Item("TableDefinitionType") = oTableObj.TableDefinitionType.ToString
                oRow.Item("ObjectType") = oTableObj.ObjectType.ToString
                oRow.Item("DescriptiveName") = oTableObj.DescriptiveName
                oRow.Item("Description") = oTableObj.Description
                oRow.Item("QueryAlias") = oTableObj.QueryAlias

                oTable.Rows.Add(oRow)

            Next

        Catch ex As Exception

            Throw ex

        End Try

        Return oTable

    End Function


    ''' <summary>
    ''' Gives the same value as the inherited Count.
    ''' </summary>
    Public Function StructureItemCount() As Integer

        Return Me.InnerList.Count

    End Function

    ''' <summary>
    ''' Indexes straight into the list, so an index below 0 or at or past the count throws
    ''' ArgumentOutOfRangeException. The setter replaces the item in place without the
    ''' CollectionBase hooks.
    ''' </summary>
    Default Public Property Item(ByVal idx As Integer) As TableObject

        Get
            Return DirectCast(Me.InnerList.Item(idx), TableObject)
        End Get

        Set(ByVal value As TableObject)
            Me.InnerList.Item(idx) = value
        End Set

    End Property

    ''' <summary>
    ''' Runs the same search as GetTableByCanonicalTableName. The loop does not stop at a hit, so
    ''' with duplicate names the last match is returned, and Nothing when none matches. VB string =
    ''' treats Nothing and an empty string as equal, and its case handling follows Option Compare.
    ''' </summary>
    Public Function ItemData(ByVal CanonicalTableName As String) As TableObject

        Dim iIndex As Integer = -1
        Dim oStructureObj As TableObject

        For Each oStructureObj In Me.InnerList

            If oStructureObj.CanonicalTableName = CanonicalTableName Then
                ' IndexOf finds the first position holding this reference, which differs from the
                ' loop position only if the same object was added more than once.
                iIndex = Me.InnerList.IndexOf(oStructureObj)
            End If
        Next

        If iIndex <> -1 Then
            oStructureObj = DirectCast(Me.InnerList.Item(iIndex), TableObject)
        Else
            oStructureObj = Nothing
        End If

        Return oStructureObj

    End Function

    Public Function GetTableByCanonicalTableName(ByVal CanonicalTableName As String) As TableObject

        Dim iIndex As Integer = -1
        Dim oTableObj As TableObject

        For Each oTableObj In Me.InnerList

            If oTableObj.CanonicalTableName = CanonicalTableName Then
                iIndex = Me.InnerList.IndexOf(oTableObj)
            End If

        Next

        If iIndex <> -1 Then
            oTableObj = DirectCast(Me.InnerList.Item(iIndex), TableObject)
        Else
            oTableObj = Nothing
        End If

        Return oTableObj

    End Function

    ''' <summary>
    ''' Returns the last item whose QueryAlias equals the argument, or Nothing. For example, with
    ''' aliases T1, T2, T1 a search for T1 returns the third item.
    ''' </summary>
    Public Function GetTableByQueryAlias(ByVal QueryAlias As String) As TableObject

        Dim iIndex As Integer = -1
        Dim oTableObj As TableObject

        For Each oTableObj In Me.InnerList

            If oTableObj.QueryAlias = QueryAlias Then
                iIndex = Me.InnerList.IndexOf(oTableObj)
            End If

        Next

        If iIndex <> -1 Then
            oTableObj = DirectCast(Me.InnerList.Item(iIndex), TableObject)
        Else
            oTableObj = Nothing
        End If

        Return oTableObj

    End Function

    ''' <summary>
    ''' Matches on SimpleTableName with the same last-match and Nothing rules as the other lookups.
    ''' </summary>
    Public Function GetTableBySimpleTableName(ByVal SimpleTableName As String) As TableObject

        Dim iIndex As Integer = -1
        Dim oTableObj As TableObject

        For Each oTableObj In Me.InnerList

            If oTableObj.SimpleTableName = SimpleTableName Then
                iIndex = Me.InnerList.IndexOf(oTableObj)
            End If

        Next

        If iIndex <> -1 Then
            oTableObj = DirectCast(Me.InnerList.Item(iIndex), TableObject)
        Else
            oTableObj = Nothing
        End If

        Return oTableObj

    End Function

    ''' <summary>
    ''' Finds the first position of this object using ArrayList.IndexOf, which compares with Equals,
    ''' and gives -1 when it is absent.
    ''' </summary>
    Public Function IndexOf(ByVal TableObj As TableObject) As Integer

        Return Me.InnerList.IndexOf(TableObj)

    End Function

    ''' <summary>
    ''' Returns the position of the last item with this CanonicalTableName, or -1, which callers
    ''' must check before indexing.
    ''' </summary>
    Public Function IndexOf(ByVal CanonicalTableName As String) As Integer

        Dim iIndex As Integer = -1
        Dim oTableObj As TableObject

        For Each oTableObj In Me.InnerList

            If oTableObj.CanonicalTableName = CanonicalTableName Then
                iIndex = Me.InnerList.IndexOf(oTableObj)
            End If
        Next

        Return iIndex

    End Function

    ''' <summary>
    ''' Returns the item only when it is present. An absent object gives IndexOf -1, and the indexer
    ''' then throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Function ItemData(ByVal TableObj As TableObject) As TableObject

        Dim iIndex As Integer
        iIndex = Me.InnerList.IndexOf(TableObj)

        Return DirectCast(Me.InnerList(iIndex), TableObject)

    End Function

    ''' <summary>
    ''' Removes the first occurrence of this object; an absent object is ignored without error.
    ''' </summary>
    Public Sub Remove(ByVal TableObj As TableObject)

        Me.InnerList.Remove(TableObj)

    End Sub

    ''' <summary>
    ''' Removes the last item matching CanonicalTableName and returns True, or returns False and
    ''' leaves the list unchanged when no name matches.
    ''' </summary>
    Public Function Remove(ByVal CanonicalTableName As String) As Boolean

        Dim bRemoved As Boolean = True
        Dim iIndex As Integer = -1
        Dim oTableObj As TableObject

        For Each oTableObj In Me.InnerList

            If oTableObj.CanonicalTableName = CanonicalTableName Then
                iIndex = Me.InnerList.IndexOf(oTableObj)
            End If

        Next

        If iIndex <> -1 Then
            oTableObj = DirectCast(Me.InnerList(iIndex), TableObject)
        Else
            oTableObj = Nothing
        End If

        If Not oTableObj Is Nothing Then
            Me.InnerList.Remove(oTableObj)
        Else
            bRemoved = False
        End If

        Return bRemoved

    End Function

    ''' <summary>
    ''' Reads the item at Index, where an out-of-range index throws, and removes it by reference.
    ''' That drops the first occurrence of the object, so if the same object also sits earlier, that
    ''' earlier slot goes instead; a Nothing entry is left in place.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)

        Dim oTableObj As TableObject

        oTableObj = DirectCast(Me.InnerList(Index), TableObject)
        If Not oTableObj Is Nothing Then
            Me.InnerList.Remove(oTableObj)
        End If

    End Sub

#End Region

End Class

''' <summary>
''' Members take implicit values 0 through 15 in declaration order, from Odbc = 0 to
''' CommaDelimitedFile = 15, so inserting or reordering a member renumbers every member after it.
''' </summary>
Public Enum ConnectionTypes
    Odbc
    Oledb
    MsSql
    Oracle
    SqlLite
    Teradata
    MySQL
    DB2
    PostgreSQL
    Excel
    Access
    ' Kinds the query designer (039) names and no provider here serves: DBInstance treats them as any
    ' other unlisted type.
    Internal
    BpcwDb
    Informix
    Unknown
    CommaDelimitedFile
End Enum
