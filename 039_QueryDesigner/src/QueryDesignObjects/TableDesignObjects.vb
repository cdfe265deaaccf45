' Holds the tables placed on a query design in two list types built on CollectionBase.
' xmlTableDesignObjects stores plain public-field records whose fields XmlSerializer can write and
' read, and TableDesignObjects stores TableDesignObject instances. Both follow the same pattern of
' add, append, indexed access, lookup and removal. Lookups by alias or by the table's canonical or
' simple name scan the whole list and keep the index of the last match. A missing match yields
' Nothing, -1 or False, while lookup by object reference and removal by position assume the item
' exists and let the underlying ArrayList throw otherwise.
#Region " Option Statements "

Option Explicit On 
Option Strict On

#End Region

#Region " Imported Namespaces "

Imports System.Xml.Serialization
Imports BrasaZa.DatabaseClasses
Imports System.Drawing

#End Region

Namespace QueryDesignObjects

''' <summary>
''' One table's state on the design surface, held as public fields; the defaults give a 200 by 200
''' box at the origin with an empty alias.
''' </summary>
<Serializable> Public Class xmlTableDesignObject
    Public m_Alias As String = ""
    Public m_Height As Integer = 200
    Public m_Width As Integer = 200
    Public m_BubbleHelpText As String = ""
    Public m_Tag As String = ""
    Public X As Integer = 0
    Public Y As Integer = 0
    Public m_TableObject As TableObject = Nothing
    ''' <summary>
    ''' The colour is kept as a packed ARGB Integer from ToArgb rather than a Color, so it is stored
    ''' as a plain number and Color.FromArgb can rebuild it; gray is the default.
    ''' </summary>
    Public m_DBColor As Integer = System.Drawing.Color.Gray.ToArgb
    Public m_UseUserDefinedColor As Boolean
End Class

<Serializable> Public Class xmlTableDesignObjects
    Inherits CollectionBase

    ''' <summary>
    ''' Add returns the same instance it stored, so a caller can create and register an entry in one
    ''' expression; duplicates and Nothing are accepted without checks.
    ''' </summary>
    Public Function Add(ByVal Value As xmlTableDesignObject) As xmlTableDesignObject
        InnerList.Add(Value)
        Return Value
    End Function

    Public Sub AppendCollection(ByVal Tables As xmlTableDesignObjects)
        ' AddRange enumerates the other collection through its ICollection interface, so both
        ' lists then refer to the same entry objects; passing Nothing makes ArrayList throw.
        InnerList.AddRange(Tables)
    End Sub

    Public Function TableCount() As Integer
        Return InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As xmlTableDesignObject
        Get
            Return DirectCast(InnerList(idx), xmlTableDesignObject)
        End Get
        Set(ByVal Value As xmlTableDesignObject)
            InnerList(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' The alias search keeps scanning after a hit, so when two entries share an alias the last one
    ''' wins: with aliases A, B, A, a search for A returns the entry at index 2. With no match the
    ''' result is Nothing.
    ''' </summary>
    Public Function ItemData(ByVal sAlias As String) As xmlTableDesignObject
        Dim idx As Integer = -1
        Dim objCurrent As xmlTableDesignObject
        ' For Each converts every element to xmlTableDesignObject, so a foreign type in the list
        ' throws InvalidCastException; the VB = operator treats a Nothing alias as equal to an
        ' empty string.
        For Each objCurrent In InnerList
            If objCurrent.m_Alias = sAlias Then
                idx = InnerList.IndexOf(objCurrent)
            End If
        Next
        If idx <> -1 Then
            objCurrent = DirectCast(InnerList(idx), xmlTableDesignObject)
        Else
            objCurrent = Nothing
        End If
        Return objCurrent
    End Function

    Public Function IndexOf(ByVal TableObj As xmlTableDesignObject) As Integer
        Return InnerList.IndexOf(TableObj)
    End Function

    ''' <summary>
    ''' Entries whose m_TableObject is Nothing are skipped, and as in the alias search the last
    ''' match's position is returned, or -1 when nothing matches.
    ''' </summary>
    Public Function IndexOf(ByVal CanonicalTableName As String) As Integer
        Dim iIndex As Integer = -1
        Dim objCurrent As xmlTableDesignObject
        For Each objCurrent In InnerList
            If Not objCurrent.m_TableObject Is Nothing AndAlso objCurrent.m_TableObject.CanonicalTableName = CanonicalTableName Then
                iIndex = InnerList.IndexOf(objCurrent)
            End If
        Next
        Return iIndex
    End Function

    ''' <summary>
    ''' Assumes TableObj is already in the list: if it is not, IndexOf gives -1 and reading
    ''' InnerList(-1) throws ArgumentOutOfRangeException instead of returning Nothing.
    ''' </summary>
    Public Function ItemData(ByVal TableObj As xmlTableDesignObject) As xmlTableDesignObject
        Dim idx As Integer = InnerList.IndexOf(TableObj)
        Return DirectCast(InnerList(idx), xmlTableDesignObject)
    End Function

    Public Sub Remove(ByVal TableObj As xmlTableDesignObject)
        InnerList.Remove(TableObj)
    End Sub

    ''' <summary>
    ''' Finds the last entry whose table has the given canonical name and removes it, returning
    ''' False only when nothing matched; any earlier entry with the same name stays in the list.
    ''' </summary>
    Public Function RemoveByCanonicalTableName(ByVal CanonicalTableName As String) As Boolean
        Dim bolRetValue As Boolean = True
        Dim iIndex As Integer = -1
        Dim objCurrent As xmlTableDesignObject
        For Each objCurrent In InnerList
            If Not objCurrent.m_TableObject Is Nothing AndAlso objCurrent.m_TableObject.CanonicalTableName = CanonicalTableName Then
                iIndex = InnerList.IndexOf(objCurrent)
            End If
        Next
        If iIndex <> -1 Then
            objCurrent = DirectCast(InnerList(iIndex), xmlTableDesignObject)
        Else
            objCurrent = Nothing
        End If
        If Not objCurrent Is Nothing Then
            InnerList.Remove(objCurrent)
        Else
            bolRetValue = False
        End If
        Return bolRetValue
    End Function

    ''' <summary>
    ''' Uses the same search-then-remove steps keyed on m_Alias, so one call removes at most one
    ''' entry, the last with that alias.
    ''' </summary>
    Public Function RemoveByAlias(ByVal sAlias As String) As Boolean
        Dim bolRetValue As Boolean = True
        Dim iIndex As Integer = -1
        Dim objCurrent As xmlTableDesignObject
        For Each objCurrent In InnerList
            If objCurrent.m_Alias = sAlias Then
                iIndex = InnerList.IndexOf(objCurrent)
            End If
        Next
        If iIndex <> -1 Then
            objCurrent = DirectCast(InnerList(iIndex), xmlTableDesignObject)
        Else
            objCurrent = Nothing
        End If
        If Not objCurrent Is Nothing Then
            InnerList.Remove(objCurrent)
        Else
            bolRetValue = False
        End If
        Return bolRetValue
    End Function

    ''' <summary>
    ''' Reads the entry at Index, which throws when out of range, then removes it by value;
    ''' ArrayList.Remove drops the first equal element, which is the one at Index unless the same
    ''' object also appears earlier.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim objToRemove As xmlTableDesignObject
        Dim objCurrent As xmlTableDesignObject
        objCurrent = DirectCast(InnerList(Index), xmlTableDesignObject)
        objToRemove = objCurrent
        If Not objToRemove Is Nothing Then
            InnerList.Remove(objToRemove)
        End If
    End Sub

End Class

''' <summary>
''' Holds TableDesignObject items with the same members as xmlTableDesignObjects, plus lookup and
''' removal by simple table name; each search reads the item's Alias or Table members.
''' </summary>
<Serializable> Public Class TableDesignObjects
    Inherits CollectionBase

    Public Function Add(ByVal Value As TableDesignObject) As TableDesignObject
        InnerList.Add(Value)
        Return Value
    End Function

    Public Sub AppendCollection(ByVal Tables As TableDesignObjects)
        ' The ICollection cast passes the other collection to AddRange, and its entries are added
        ' by reference.
        InnerList.AddRange(CType(Tables, ICollection))
    End Sub

    Public Function TableCount() As Integer
        Return InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As TableDesignObject
        Get
            Return DirectCast(InnerList(idx), TableDesignObject)
        End Get
        Set(ByVal Value As TableDesignObject)
            InnerList(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives the same result as GetTableByQueryAlias: the last alias match, or Nothing.
    ''' </summary>
    Public Function ItemData(ByVal sAlias As String) As TableDesignObject
        Dim idx As Integer = -1
        Dim objCurrent As TableDesignObject
        For Each objCurrent In InnerList
            If objCurrent.Alias = sAlias Then
                idx = InnerList.IndexOf(objCurrent)
            End If
        Next
        If idx <> -1 Then
            objCurrent = DirectCast(InnerList(idx), TableDesignObject)
        Else
            objCurrent = Nothing
        End If
        Return objCurrent
    End Function

    ''' <summary>
    ''' Scans every entry, skipping those with no Table, and returns the last one whose canonical
    ''' name matches, or Nothing.
    ''' </summary>
    Public Function GetTableByCanonicalTableName(ByVal CanonicalTableName As String) As TableDesignObject
        Dim idx As Integer = -1
        Dim objCurrent As TableDesignObject
        For Each objCurrent In InnerList
            If Not objCurrent.Table Is Nothing AndAlso objCurrent.Table.CanonicalTableName = CanonicalTableName Then
                idx = InnerList.IndexOf(objCurrent)
            End If
        Next
        If idx <> -1 Then
            objCurrent = DirectCast(InnerList(idx), TableDesignObject)
        Else
            objCurrent = Nothing
        End If
        Return objCurrent
    End Function

    Public Function GetTableByQueryAlias(ByVal QueryAlias As String) As TableDesignObject
        Dim idx As Integer = -1
        Dim objCurrent As TableDesignObject
        For Each objCurrent In InnerList
            If objCurrent.Alias = QueryAlias Then
                idx = InnerList.IndexOf(objCurrent)
            End If
        Next
        If idx <> -1 Then
            objCurrent = DirectCast(InnerList(idx), TableDesignObject)
        Else
            objCurrent = Nothing
        End If
        Return objCurrent
    End Function

    ''' <summary>
    ''' When several entries share a simple name, the last one in list order is returned.
    ''' </summary>
    Public Function GetTableBySimpleTableName(ByVal SimpleTableName As String) As TableDesignObject
        Dim idx As Integer = -1
        Dim objCurrent As TableDesignObject
        For Each objCurrent In InnerList
            If Not objCurrent.Table Is Nothing AndAlso objCurrent.Table.SimpleTableName = SimpleTableName Then
                idx = InnerList.IndexOf(objCurrent)
            End If
        Next
        If idx <> -1 Then
            objCurrent = DirectCast(InnerList(idx), TableDesignObject)
        Else
            objCurrent = Nothing
        End If
        Return objCurrent
    End Function

    Public Function IndexOf(ByVal TableObj As TableDesignObject) As Integer
        Return InnerList.IndexOf(TableObj)
    End Function

    Public Function IndexOf(ByVal CanonicalTableName As String) As Integer
        Dim iIndex As Integer = -1
        Dim objCurrent As TableDesignObject
        For Each objCurrent In InnerList
            If Not objCurrent.Table Is Nothing AndAlso objCurrent.Table.CanonicalTableName = CanonicalTableName Then
                iIndex = InnerList.IndexOf(objCurrent)
            End If
        Next
        Return iIndex
    End Function

    ''' <summary>
    ''' As in the xml list, TableObj must already be present or InnerList(-1) throws.
    ''' </summary>
    Public Function ItemData(ByVal TableObj As TableDesignObject) As TableDesignObject
        Dim idx As Integer = InnerList.IndexOf(TableObj)
        Return DirectCast(InnerList(idx), TableDesignObject)
    End Function

    Public Sub Remove(ByVal TableObj As TableDesignObject)
        InnerList.Remove(TableObj)
    End Sub

    Public Function RemoveByCanonicalTableName(ByVal CanonicalTableName As String) As Boolean
        Dim bolRetValue As Boolean = True
        Dim iIndex As Integer = -1
        Dim objCurrent As TableDesignObject
        For Each objCurrent In InnerList
            If Not objCurrent.Table Is Nothing AndAlso objCurrent.Table.CanonicalTableName = CanonicalTableName Then
                iIndex = InnerList.IndexOf(objCurrent)
            End If
        Next
        If iIndex <> -1 Then
            objCurrent = DirectCast(InnerList(iIndex), TableDesignObject)
        Else
            objCurrent = Nothing
        End If
        If Not objCurrent Is Nothing Then
            InnerList.Remove(objCurrent)
        Else
            bolRetValue = False
        End If
        Return bolRetValue
    End Function

    Public Function RemoveByAlias(ByVal sAlias As String) As Boolean
        Dim bolRetValue As Boolean = True
        Dim iIndex As Integer = -1
        Dim objCurrent As TableDesignObject
        For Each objCurrent In InnerList
            If objCurrent.Alias = sAlias Then
                iIndex = InnerList.IndexOf(objCurrent)
            End If
        Next
        If iIndex <> -1 Then
            objCurrent = DirectCast(InnerList(iIndex), TableDesignObject)
        Else
            objCurrent = Nothing
        End If
        If Not objCurrent Is Nothing Then
            InnerList.Remove(objCurrent)
        Else
            bolRetValue = False
        End If
        Return bolRetValue
    End Function

    ''' <summary>
    ''' Removes the last entry whose Table has the given simple name; False means nothing matched
    ''' and the list is unchanged.
    ''' </summary>
    Public Function RemoveBySimpleTableName(ByVal SimpleTableName As String) As Boolean
        Dim bolRetValue As Boolean = True
        Dim iIndex As Integer = -1
        Dim objCurrent As TableDesignObject
        For Each objCurrent In InnerList
            If Not objCurrent.Table Is Nothing AndAlso objCurrent.Table.SimpleTableName = SimpleTableName Then
                iIndex = InnerList.IndexOf(objCurrent)
            End If
        Next
        If iIndex <> -1 Then
            objCurrent = DirectCast(InnerList(iIndex), TableDesignObject)
        Else
            objCurrent = Nothing
        End If
        If Not objCurrent Is Nothing Then
            InnerList.Remove(objCurrent)
        Else
            bolRetValue = False
        End If
        Return bolRetValue
    End Function

    ''' <summary>
    ''' Removal is by value, so if the same object sits earlier in the list, that earlier slot is
    ''' the one removed.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim objToRemove As TableDesignObject
        Dim objCurrent As TableDesignObject
        objCurrent = DirectCast(InnerList(Index), TableDesignObject)
        objToRemove = objCurrent
        If Not objToRemove Is Nothing Then
            InnerList.Remove(objToRemove)
        End If
    End Sub

End Class

End Namespace
