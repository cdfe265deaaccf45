''' <summary>
''' Keeps an ordered list of PivotField entries, each a field name plus a pivot type such as Key,
''' Measure or Variable, stored in CollectionBase's InnerList. Name lookups compare upper-cased
''' names and scan the whole list, so when names repeat the last match wins. ItemData feeds
''' DoesFieldExist, which guards AddIfNotExists and Replace. GetKeyFields, GetMeasureFields and
''' GetVariableField read types in list order. SetBestGuessVariableField and SwapVariableField move
''' the Variable type from one field to another, by re-adding the field or by retyping it in place.
''' </summary>
<Serializable()> _
Public Class PivotFieldCollection

    Inherits CollectionBase

    ''' <summary>
    ''' Stores the given instance itself, so later changes made through the returned reference show
    ''' in the collection; no duplicate-name check is made.
    ''' </summary>
    Public Function Add(ByVal Value As PivotField) As PivotField
        Me.InnerList.Add(Value)
        Return Value
    End Function

    ''' <summary>
    ''' Appends a new entry without checking for an existing name, so two entries can share a name
    ''' and name lookups then see the later one.
    ''' </summary>
    Public Function Add(ByVal FieldName As String, ByVal pt As PivotField.PivotTypes) As PivotField
        Dim po As New PivotField
        po.FieldName = FieldName
        po.PivotType = pt
        Me.InnerList.Add(po)
        Return po
    End Function

    ''' <summary>
    ''' Does nothing when a field of that name exists in any letter case, so that field keeps its
    ''' current type.
    ''' </summary>
    Public Sub AddIfNotExists(ByVal FieldName As String, ByVal pt As PivotField.PivotTypes)
        Dim po As New PivotField
        If Me.DoesFieldExist(FieldName) = False Then
            po.FieldName = FieldName
            po.PivotType = pt
            Me.InnerList.Add(po)
        End If
    End Sub

    ''' <summary>
    ''' Removes one matching entry (the last) and then appends, so the replaced field moves to the
    ''' end of the list.
    ''' </summary>
    Public Sub Replace(ByVal FieldName As String, ByVal pt As PivotField.PivotTypes)
        Dim po As New PivotField
        If Me.DoesFieldExist(FieldName) = True Then
            Me.Remove(FieldName)
        End If
        po.FieldName = FieldName
        po.PivotType = pt
        Me.InnerList.Add(po)
    End Sub

    Public Function DoesFieldExist(ByVal FieldName As String) As Boolean
        Dim b As Boolean = False
        Dim fl As PivotField = Me.ItemData(FieldName)
        If Not (fl Is Nothing) Then
            b = True
        Else
            b = False
        End If
        Return b
    End Function

    ''' <summary>
    ''' Picks the last Key field in list order, e.g. keys A then B gives B, removes it and re-adds
    ''' it as Variable at the end; any field already of type Variable keeps that type.
    ''' </summary>
    Public Sub SetBestGuessVariableField()
        Dim strKF As String = ""
        Dim f As PivotField

        Try

            For Each f In Me.InnerList
                If f.PivotType = PivotField.PivotTypes.Key Then
                    strKF = f.FieldName
                End If
            Next
            ' The Add runs only when Remove reports a match, so a failed removal adds nothing.
            If strKF <> "" AndAlso Me.Remove(strKF) Then Me.Add(strKF, PivotField.PivotTypes.Variable)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Adds the same PivotField objects rather than copies, so retyping an entry in either
    ''' collection shows in both; Clone gives independent copies.
    ''' </summary>
    Public Sub AppendCollection(ByVal Objects As PivotFieldCollection)
        Me.InnerList.AddRange(Objects)
    End Sub

    ''' <summary>
    ''' Builds new PivotField objects holding each name and type, so changes to the clone leave this
    ''' collection untouched.
    ''' </summary>
    Public Function Clone() As PivotFieldCollection
        Dim o As PivotField
        Dim v As New PivotFieldCollection
        Try
            For Each f As PivotField In Me.InnerList
                o = New PivotField
                o.FieldName = f.FieldName
                o.PivotType = f.PivotType
                v.Add(o)
            Next
        Catch ex As Exception
            Throw ex
        Finally
            If v Is Nothing Then
                v = New PivotFieldCollection
            End If
        End Try
        Return v
    End Function

    Public Sub ClearFields()
        Me.InnerList.Clear()
    End Sub

    ''' <summary>
    ''' Names are gathered first and removed in a second pass, because removing from InnerList
    ''' inside its own For Each would break the enumerator.
    ''' </summary>
    Public Sub ClearFieldsOfType(ByVal pt As PivotField.PivotTypes)
        Dim p As PivotField
        Dim strFieldName As String
        Dim a As New ArrayList
        Try
            For Each p In Me.InnerList
                If p.PivotType = pt Then
                    a.Add(p.FieldName)
                End If
            Next
            For Each strFieldName In a
                Me.Remove((strFieldName))
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Retypes every entry whose name matches case-insensitively, not just the first; an unknown
    ''' name changes nothing.
    ''' </summary>
    Public Sub SetFieldType(ByVal FieldName As String, ByVal pt As PivotField.PivotTypes)
        Dim a As New ArrayList
        Try
            For Each v As PivotField In Me.InnerList
                If v.FieldName.ToUpper = FieldName.ToUpper Then
                    v.PivotType = pt
                End If
            Next
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns names in list order, or an empty list when no field has type Key.
    ''' </summary>
    Public Function GetKeyFields() As ArrayList
        Dim a As New ArrayList
        Try
            For Each v As PivotField In Me.InnerList
                If v.PivotType = PivotField.PivotTypes.Key Then
                    a.Add(v.FieldName)
                End If
            Next
            Return a
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    Public Function GetMeasureFields() As ArrayList
        Dim a As New ArrayList
        Try
            For Each v As PivotField In Me.InnerList
                If v.PivotType = PivotField.PivotTypes.Measure Then
                    a.Add(v.FieldName)
                End If
            Next
            Return a
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Keeps overwriting a, so the last Variable field in list order is returned, or an empty
    ''' string when none exists.
    ''' </summary>
    Public Function GetVariableField() As String
        Dim a As String = ""
        Try
            For Each v As PivotField In Me.InnerList
                If v.PivotType = PivotField.PivotTypes.Variable Then
                    a = v.FieldName
                End If
            Next
            Return a
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' The old Variable becomes Key before newField becomes Variable, so if newField already is the
    ''' Variable it ends as Variable again.
    ''' </summary>
    Public Sub SwapVariableField(ByVal newField As String)
        Dim a As String = ""
        a = GetVariableField()
        SetFieldType(a, PivotField.PivotTypes.Key)
        SetFieldType(newField, PivotField.PivotTypes.Variable)
    End Sub

    Public Function ObjectCount() As Integer
        Return Me.InnerList.Count
    End Function

    ''' <summary>
    ''' Default property, so collection(i) reads or replaces the entry at index i; an index out of
    ''' range throws from the ArrayList.
    ''' </summary>
    Default Public Property Item(ByVal idx As Integer) As PivotField
        Get
            Return CType(Me.InnerList.Item(idx), PivotField)
        End Get
        Set(ByVal value As PivotField)
            Me.InnerList.Item(idx) = value
        End Set
    End Property

    ''' <summary>
    ''' Scans the whole list instead of stopping at the first hit, so with "Qty" and later "QTY" the
    ''' later entry is returned; returns Nothing when no name matches.
    ''' </summary>
    Public Function ItemData(ByVal FieldName As String) As PivotField
        Dim A As Integer = -1
        Dim O As PivotField
        For Each O In Me.InnerList
            If O.FieldName.ToUpper = FieldName.ToUpper Then
                A = Me.InnerList.IndexOf(O)
            End If
        Next

        If A <> -1 Then
            Return CType(Me.InnerList(A), PivotField)
        Else
            Return Nothing
        End If
    End Function

    Public Function IndexOf(ByVal TheObject As PivotField) As Integer
        Return Me.InnerList.IndexOf(TheObject)
    End Function

    ''' <summary>
    ''' Follows the same last-match rule as ItemData and returns -1 when no name matches.
    ''' </summary>
    Public Function IndexOf(ByVal FieldName As String) As Integer
        Dim A As Integer = -1
        Dim O As PivotField
        For Each O In Me.InnerList
            If O.FieldName.ToUpper = FieldName.ToUpper Then
                A = Me.InnerList.IndexOf(O)
            End If
        Next
        Return A
    End Function

    Public Sub Remove(ByVal TheObject As PivotField)
        Me.InnerList.Remove(TheObject)
    End Sub

    ''' <summary>
    ''' Returns False when no name matches, otherwise removes one entry, the last match, and returns
    ''' True.
    ''' </summary>
    Public Function Remove(ByVal FieldName As String) As Boolean
        Dim B As Boolean = True
        Dim A As Integer = -1
        Dim O As PivotField
        For Each O In Me.InnerList
            If O.FieldName.ToUpper = FieldName.ToUpper Then
                A = Me.InnerList.IndexOf(O)
            End If
        Next

        If A <> -1 Then
            O = CType(Me.InnerList(A), PivotField)
        Else
            O = Nothing
        End If
        If Not O Is Nothing Then
            Me.InnerList.Remove(O)
        Else
            B = False
        End If

        Return B

    End Function

    ''' <summary>
    ''' Reads the entry by position first, so an index out of range throws before anything is
    ''' removed.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim O As PivotField = CType(Me.InnerList(Index), PivotField)
        If Not O Is Nothing Then
            Me.InnerList.Remove(O)
        End If
    End Sub

End Class
