' Keeps an ordered list of column cross-references on top of CollectionBase. Lookups compare names
' case-insensitively by upper-casing both sides. Searches by data-table name or database name scan
' the whole list and keep the last match, so when names are duplicated the later entry wins. Clone
' builds new reference objects holding copied names, so the copy can be edited without changing
' this collection's items.
Option Strict On

<Serializable()> _
Public Class DataTableColumnCrossReferenceCollection
    Inherits CollectionBase

    '********************************************************************************************************************************
    Public Function Add(ByVal Value As DataTableColumnCrossReference) As DataTableColumnCrossReference
        InnerList.Add(Value)
        Return Value
    End Function
    '********************************************************************************************************************************
    Public Sub AppendCollection(ByVal Objects As DataTableColumnCrossReferenceCollection)
        ' AddRange appends the same object references held by the other collection, so both
        ' collections share those items; passing Nothing raises ArgumentNullException.
        InnerList.AddRange(Objects)
    End Sub
    '********************************************************************************************************************************
    Public Function Clone() As DataTableColumnCrossReferenceCollection

        Dim RetVal As New DataTableColumnCrossReferenceCollection
        Try
            Dim ThisObject As DataTableColumnCrossReference
            Dim NewObject As DataTableColumnCrossReference

            ' Only the two name strings are copied into each new object, so changing a cloned
            ' entry leaves the original untouched.
            For Each ThisObject In InnerList
                NewObject = New DataTableColumnCrossReference
                NewObject.DataTableColumnName = ThisObject.DataTableColumnName
                NewObject.DatabaseColumnName = ThisObject.DatabaseColumnName
                RetVal.Add(NewObject)
            Next

            Return RetVal
        Catch ex As Exception
            Throw ex
        Finally
            If RetVal Is Nothing Then RetVal = New DataTableColumnCrossReferenceCollection
        End Try

    End Function

    '********************************************************************************************************************************
    Public Function ObjectCount() As Integer
        Return InnerList.Count
    End Function
    '********************************************************************************************************************************
    Default Public Overloads Property Item(ByVal idx As Integer) As DataTableColumnCrossReference
        Get
            ' An idx outside 0 to Count-1 raises ArgumentOutOfRangeException from the inner list.
            Return CType(InnerList(idx), DataTableColumnCrossReference)
        End Get
        Set(ByVal Value As DataTableColumnCrossReference)
            InnerList(idx) = Value
        End Set
    End Property
    '********************************************************************************************************************************
    Public Function ItemData(ByVal DataTableColumnName As String) As DataTableColumnCrossReference
        ' Works the same way as LookupByDataTableColumn. The loop does not stop at a match, so idx
        ' ends on the last matching entry; with entries "Id", "Name", "ID" and a search for "id",
        ' idx becomes 2.
        Dim idx As Integer = -1
        Dim ThisObject As DataTableColumnCrossReference
        For Each ThisObject In InnerList
            ' A Nothing name on an entry, or a Nothing argument, raises NullReferenceException at
            ' ToUpper.
            If ThisObject.DataTableColumnName.ToUpper = DataTableColumnName.ToUpper Then
                idx = InnerList.IndexOf(ThisObject)
            End If
        Next
        If idx <> -1 Then
            ThisObject = CType(InnerList(idx), DataTableColumnCrossReference)
        Else
            ThisObject = Nothing
        End If

        Return ThisObject
    End Function

    '********************************************************************************************************************************
    Public Function LookupByDataTableColumn(ByVal DataTableColumnName As String) As DataTableColumnCrossReference
        Dim idx As Integer = -1
        Dim ThisObject As DataTableColumnCrossReference

        For Each ThisObject In InnerList
            ' The comparison is case-insensitive, so "CustomerID" matches "customerid"; Nothing is
            ' returned when no entry matches.
            If ThisObject.DataTableColumnName.ToUpper = DataTableColumnName.ToUpper Then
                idx = InnerList.IndexOf(ThisObject)
            End If
        Next

        If idx <> -1 Then
            ThisObject = CType(InnerList(idx), DataTableColumnCrossReference)
        Else
            ThisObject = Nothing
        End If

        Return ThisObject
    End Function
    '********************************************************************************************************************************
    Public Function LookupByDatabaseColumn(ByVal DatabaseColumnName As String) As DataTableColumnCrossReference
        Dim idx As Integer = -1
        Dim ThisObject As DataTableColumnCrossReference

        For Each ThisObject In InnerList
            ' This is the same last-match scan, applied to the database-side name.
            If ThisObject.DatabaseColumnName.ToUpper = DatabaseColumnName.ToUpper Then
                idx = InnerList.IndexOf(ThisObject)
            End If
        Next

        If idx <> -1 Then
            ThisObject = CType(InnerList(idx), DataTableColumnCrossReference)
        Else
            ThisObject = Nothing
        End If

        Return ThisObject
    End Function
    '********************************************************************************************************************************
    Public Function IndexOf(ByVal TheObject As DataTableColumnCrossReference) As Integer
        Return InnerList.IndexOf(TheObject)
    End Function
    '********************************************************************************************************************************
    Public Function IndexOf(ByVal DataTableColumnName As String) As Integer
        ' Returns -1 when no name matches, and otherwise the position of the last matching entry.
        Dim idx As Integer = -1
        Dim ThisObject As DataTableColumnCrossReference

        For Each ThisObject In InnerList
            If ThisObject.DataTableColumnName.ToUpper = DataTableColumnName.ToUpper Then
                idx = InnerList.IndexOf(ThisObject)
            End If
        Next

        Return idx
    End Function
    '********************************************************************************************************************************
    Public Overloads Sub Remove(ByVal TheObject As DataTableColumnCrossReference)
        InnerList.Remove(TheObject)
    End Sub
    '********************************************************************************************************************************
    Public Overloads Function Remove(ByVal DataTableColumnName As String) As Boolean
        ' Returns False only when no entry has that name; otherwise the last matching entry's
        ' object is removed, and only that one, even if other entries share the name.
        Dim RetVal As Boolean = True
        Dim ThisObject As DataTableColumnCrossReference
        Dim ThisIndex As Integer = -1

        For Each ThisObject In InnerList
            If ThisObject.DataTableColumnName.ToUpper = DataTableColumnName.ToUpper Then
                ThisIndex = InnerList.IndexOf(ThisObject)
            End If
        Next

        If ThisIndex <> -1 Then
            ThisObject = CType(InnerList(ThisIndex), DataTableColumnCrossReference)
        Else
            ThisObject = Nothing
        End If
        If ThisObject IsNot Nothing Then
            InnerList.Remove(ThisObject)
        Else
            RetVal = False
        End If

        Return RetVal
    End Function
    '********************************************************************************************************************************
    Public Overloads Sub Remove(ByVal Index As Integer)
        Dim TheObject As DataTableColumnCrossReference
        ' The item is fetched by position and then removed by reference; an Index outside 0 to
        ' Count-1 throws before anything is removed.
        TheObject = CType(InnerList(Index), DataTableColumnCrossReference)
        If TheObject IsNot Nothing Then
            InnerList.Remove(TheObject)
        End If
    End Sub
    '********************************************************************************************************************************

End Class
