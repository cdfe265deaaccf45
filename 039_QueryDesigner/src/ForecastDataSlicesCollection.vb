''' <summary>
''' Keeps an ordered list of ForecastDataSlices and offers lookups, removals and a replace operation
''' keyed by FID, user id and group field. FID and group field are matched case-insensitively by
''' upper-casing both sides, while integer user ids are matched exactly. The filtering methods
''' return new collections that hold the very same slice instances as this one, whereas Clone copies
''' each slice's fields into new objects. SetValues relies on the three-key Remove to clear earlier
''' selections before adding new ones, so repeating a call replaces entries rather than accumulating
''' them.
''' </summary>
<Serializable()> _
Public Class ForecastDataSlicesCollection
    Inherits CollectionBase

#Region "Constructors/Destructors"

    Public Sub New()
        MyBase.New()
    End Sub

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Returns the argument so a caller can add a slice and keep its reference in one expression.
    ''' </summary>
    Public Function Add(ByVal Value As ForecastDataSlices) As ForecastDataSlices
        InnerList.Add(Value)
        Return Value
    End Function

    Public Sub AppendCollection(ByVal Objects As ForecastDataSlicesCollection)
        ' Adds the other collection's slices in their order, by reference, so later edits to a
        ' slice show up in both collections.
        InnerList.AddRange(Objects)
    End Sub

    ''' <summary>
    ''' Builds a fresh slice for every element and copies all five fields, keeping the order.
    ''' Changing a slice in the clone leaves the original untouched, unlike the results of GetData.
    ''' </summary>
    Public Function Clone() As ForecastDataSlicesCollection

        Dim obj As ForecastDataSlices
        Dim tmp_obj As ForecastDataSlices
        Dim collEnum As IEnumerator

        Try
            Clone = New ForecastDataSlicesCollection
            collEnum = InnerList.GetEnumerator
            While collEnum.MoveNext

                obj = collEnum.Current
                tmp_obj = New ForecastDataSlices
                tmp_obj.FID = obj.FID
                tmp_obj.USER_ID = obj.USER_ID
                tmp_obj.USER_NAME = obj.USER_NAME
                tmp_obj.GROUP_FIELD = obj.GROUP_FIELD
                tmp_obj.SEL_VALUE = obj.SEL_VALUE

                Clone.Add(tmp_obj)
            End While

        Catch ex As System.Exception
            Throw ex
        Finally
            If Clone Is Nothing Then Clone = New ForecastDataSlicesCollection
        End Try

    End Function


    ''' <summary>
    ''' Same value as the inherited Count.
    ''' </summary>
    Public Function ObjectCount() As Integer
        Return InnerList.Count
    End Function

    ''' <summary>
    ''' Indexes straight into the inner list, so an index below zero or at or beyond ObjectCount
    ''' throws.
    ''' </summary>
    Default Public Property Item(ByVal idx As Integer) As ForecastDataSlices
        Get
            Return CType(InnerList(idx), ForecastDataSlices)
        End Get
        Set(ByVal Value As ForecastDataSlices)
            InnerList(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' Collects every slice whose FID matches ignoring case, so "abc" finds "ABC". Returns an empty
    ''' collection when nothing matches.
    ''' </summary>
    Public Function GetData(ByVal FID As String) As ForecastDataSlicesCollection

        Dim result As New ForecastDataSlicesCollection
        Dim idx As Integer = -1
        Dim obj As ForecastDataSlices
        Dim collEnum As IEnumerator

        collEnum = InnerList.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            If obj.FID.ToUpper = FID.ToUpper Then
                result.Add(obj)
            End If
        End While

        Return result
    End Function

    Public Function GetData(ByVal UserId As Integer) As ForecastDataSlicesCollection

        Dim result As New ForecastDataSlicesCollection
        Dim idx As Integer = -1
        Dim obj As ForecastDataSlices
        Dim collEnum As IEnumerator

        collEnum = InnerList.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            If obj.USER_ID = UserId Then
                result.Add(obj)
            End If
        End While

        Return result
    End Function


    ''' <summary>
    ''' VB's And evaluates all three comparisons for every slice, not stopping at the first
    ''' mismatch.
    ''' </summary>
    Public Function GetData(ByVal FID As String, ByVal UserId As Integer, ByVal GroupField As String) As ForecastDataSlicesCollection

        Dim result As New ForecastDataSlicesCollection
        Dim idx As Integer = -1
        Dim obj As ForecastDataSlices
        Dim collEnum As IEnumerator

        collEnum = InnerList.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            If obj.FID.ToUpper = FID.ToUpper _
                And obj.USER_ID = UserId _
                And obj.GROUP_FIELD.ToUpper = GroupField.ToUpper Then
                result.Add(obj)
            End If
        End While

        Return result
    End Function

    Public Function GetData(ByVal UserId As Integer, ByVal GroupField As String) As ForecastDataSlicesCollection

        Dim result As New ForecastDataSlicesCollection
        Dim idx As Integer = -1
        Dim obj As ForecastDataSlices
        Dim collEnum As IEnumerator

        collEnum = InnerList.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            If obj.USER_ID = UserId _
                And obj.GROUP_FIELD.ToUpper = GroupField.ToUpper Then
                result.Add(obj)
            End If
        End While

        Return result
    End Function

    ''' <summary>
    ''' Carries its own name because a GetData overload taking a single String already filters by
    ''' FID.
    ''' </summary>
    Public Function GetDataForGroup(ByVal GroupField As String) As ForecastDataSlicesCollection

        Dim result As New ForecastDataSlicesCollection
        Dim idx As Integer = -1
        Dim obj As ForecastDataSlices
        Dim collEnum As IEnumerator

        collEnum = InnerList.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            If obj.GROUP_FIELD.ToUpper = GroupField.ToUpper Then
                result.Add(obj)
            End If
        End While

        Return result
    End Function

    ''' <summary>
    ''' UserId arrives as a string and is compared with the integer USER_ID through VB's numeric
    ''' conversion, so "7" matches a slice whose USER_ID is 7.
    ''' </summary>
    Public Function GetData(ByVal FID As String, ByVal UserId As String) As ForecastDataSlicesCollection

        Dim result As New ForecastDataSlicesCollection
        Dim idx As Integer = -1
        Dim obj As ForecastDataSlices
        Dim collEnum As IEnumerator

        collEnum = InnerList.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            If obj.FID.ToUpper = FID.ToUpper _
                And obj.USER_ID = UserId Then
                result.Add(obj)
            End If
        End While

        Return result
    End Function


    ''' <summary>
    ''' Replaces one user's selections for an FID and group field. Values {"A", " ", Nothing, "B"}
    ''' leave exactly two slices, with SEL_VALUE "A" and "B". Duplicate values such as {"A", "A"}
    ''' are not merged and give two slices.
    ''' </summary>
    Public Sub SetValues(ByVal FID As String, ByVal UserId As Integer, ByVal UserName As String, ByVal GroupField As String, ByVal Values As ArrayList)
        Dim aSlice As ForecastDataSlices
        Dim strValue As String = ""

        ' Clearing first means a second call with the same keys does not leave the previous
        ' selections behind.
        Remove(FID, UserId, GroupField)

        For Each strValue In Values
            ' Nothing is treated as empty. Blank or whitespace-only entries add no slice, while
            ' kept values are stored untrimmed, so " A" stays " A".
            If strValue Is Nothing Then strValue = ""
            If strValue.Trim <> "" Then
                aSlice = New ForecastDataSlices
                aSlice.FID = FID
                aSlice.USER_ID = UserId
                aSlice.USER_NAME = UserName
                aSlice.GROUP_FIELD = GroupField
                aSlice.SEL_VALUE = strValue
                InnerList.Add(aSlice)
            End If
        Next

    End Sub

    ''' <summary>
    ''' ForecastDataSlices does not override Equals, so this finds the position of that exact
    ''' instance, not of an equal-looking slice.
    ''' </summary>
    Public Function IndexOf(ByVal TheObject As ForecastDataSlices) As Integer
        Return InnerList.IndexOf(TheObject)

    End Function

    ''' <summary>
    ''' The loop keeps overwriting idx, so the result is the position of the last matching slice, or
    ''' -1 when none match.
    ''' </summary>
    Public Function IndexOf(ByVal FID As String) As Integer
        Dim idx As Integer = -1
        Dim obj As ForecastDataSlices
        Dim collEnum As IEnumerator

        collEnum = InnerList.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            If obj.FID.ToUpper = FID.ToUpper Then
                idx = InnerList.IndexOf(obj)
            End If
        End While

        Return idx
    End Function

    Public Function IndexOf(ByVal UserId As Integer) As Integer
        Dim idx As Integer = -1
        Dim obj As ForecastDataSlices
        Dim collEnum As IEnumerator

        collEnum = InnerList.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            If obj.USER_ID = UserId Then
                idx = InnerList.IndexOf(obj)
            End If
        End While

        Return idx
    End Function

    Public Function IndexOf(ByVal FID As String, ByVal UserId As Integer) As Integer
        Dim idx As Integer = -1
        Dim obj As ForecastDataSlices
        Dim collEnum As IEnumerator

        collEnum = InnerList.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            If obj.FID.ToUpper = FID.ToUpper _
                And obj.USER_ID = UserId Then
                idx = InnerList.IndexOf(obj)
            End If
        End While

        Return idx
    End Function

    Public Sub Remove(ByVal TheObject As ForecastDataSlices)
        InnerList.Remove(TheObject)
    End Sub

    ''' <summary>
    ''' Matches are gathered into tmp first, because removing from InnerList while its enumerator is
    ''' running would make the next MoveNext throw.
    ''' </summary>
    Public Sub Remove(ByVal FID As String)
        Dim obj As ForecastDataSlices
        Dim collEnum As IEnumerator
        Dim tmp As New ArrayList

        collEnum = InnerList.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            If obj.FID.ToUpper = FID.ToUpper Then
                tmp.Add(obj)
            End If
        End While

        collEnum = tmp.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            ' Resolves to the single-slice overload, which removes this exact instance.
            Me.Remove(obj)
        End While

    End Sub

    Public Sub Remove(ByVal UserId As Integer)
        Dim obj As ForecastDataSlices
        Dim collEnum As IEnumerator
        Dim tmp As New ArrayList

        collEnum = InnerList.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            If obj.USER_ID = UserId Then
                tmp.Add(obj)
            End If
        End While

        collEnum = tmp.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            Me.Remove(obj)
        End While

    End Sub

    ''' <summary>
    ''' Returns True when at least one slice was removed.
    ''' </summary>
    Public Function Remove(ByVal FID As String, ByVal UserId As Integer) As Boolean
        Dim obj As ForecastDataSlices
        Dim collEnum As IEnumerator
        Dim tmp As New ArrayList

        collEnum = InnerList.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            If obj.FID.ToUpper = FID.ToUpper _
                And obj.USER_ID = UserId Then
                tmp.Add(obj)
            End If
        End While

        collEnum = tmp.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            Me.Remove(obj)

        End While

        Return tmp.Count > 0
    End Function

    ''' <summary>
    ''' SetValues calls this to clear old selections; the Boolean result tells whether any existed.
    ''' </summary>
    Public Function Remove(ByVal FID As String, ByVal UserId As Integer, ByVal GroupField As String) As Boolean
        Dim obj As ForecastDataSlices
        Dim collEnum As IEnumerator
        Dim tmp As New ArrayList

        collEnum = InnerList.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            If obj.FID.ToUpper = FID.ToUpper _
                And obj.USER_ID = UserId _
                And obj.GROUP_FIELD.ToUpper = GroupField.ToUpper Then
                tmp.Add(obj)
            End If
        End While

        collEnum = tmp.GetEnumerator
        While collEnum.MoveNext
            obj = collEnum.Current
            Me.Remove(obj)

        End While

        Return tmp.Count > 0
    End Function

#End Region

End Class
