''' <summary>
''' Keeps an ordered, serializable list of BlueSkyGroupValue objects on CollectionBase's InnerList
''' and mirrors BlueSkyGroupCollection member for member. Add and AppendCollection store the given
''' references, while Clone creates a new BlueSkyGroupValue for each member and copies all five
''' properties, so the clone shares no member objects with the source. ItemData, IndexOf(GroupId)
''' and RemoveByGroupId scan every element without stopping, so with GroupIds 3, 8, 3 a search for 3
''' finds position 2. RemoveByGroupId returns False when nothing matches. Remove(Index) fetches the
''' element at Index and then removes the first element equal to it.
''' </summary>
<Serializable()> _
Public Class BlueSkyGroupValueCollection
    Inherits CollectionBase

    Public Function Add(ByVal Value As BlueSkyGroupValue) As BlueSkyGroupValue

        InnerList.Add(Value)
        Return Value

    End Function

    Public Sub AppendCollection(ByVal Objects As BlueSkyGroupValueCollection)

        InnerList.AddRange(Objects)

    End Sub

    ' Create a new collection and copy the properties from the current collection
    Public Function Clone() As BlueSkyGroupValueCollection
        ' Create a new list
        Dim NewList As BlueSkyGroupValueCollection = New BlueSkyGroupValueCollection()
        Dim NewMember As BlueSkyGroupValue

        Try
            ' Enumerate through the current collection and copy its members
            ' to the new list.
            For Each ListMember As BlueSkyGroupValue In Me.InnerList

                ' Copy properties
                NewMember = New BlueSkyGroupValue()
                NewMember.GroupId = ListMember.GroupId
                NewMember.KeyValue = ListMember.KeyValue
                NewMember.Group1Value = ListMember.Group1Value
                NewMember.Group2Value = ListMember.Group2Value
                NewMember.Group3Value = ListMember.Group3Value

                ' Add the copy to the collection
                NewList.Add(NewMember)
            Next

        Catch ex As Exception
            Throw ex
        Finally
            If (NewList Is Nothing) Then NewList = New BlueSkyGroupValueCollection()
        End Try

        Return NewList
    End Function

    Public Function ObjectCount() As Integer
        Return InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As BlueSkyGroupValue
        Get
            Return CType(Me.InnerList(idx), BlueSkyGroupValue)
        End Get
        Set(ByVal Value As BlueSkyGroupValue)
            Me.InnerList(idx) = Value
        End Set
    End Property

    Public Function ItemData(ByVal GroupId As Integer) As BlueSkyGroupValue
        Dim idx As Integer = -1

        Dim objItem As BlueSkyGroupValue

        For Each objItem In Me.InnerList
            If (objItem.GroupId = GroupId) Then idx = Me.InnerList.IndexOf(objItem)
        Next

        If (idx <> -1) Then
            objItem = CType(Me.InnerList(idx), BlueSkyGroupValue)
        Else
            objItem = Nothing
        End If

        Return objItem
    End Function

    Public Function IndexOf(ByVal TheObject As BlueSkyGroupValue) As Integer
        Return Me.InnerList.IndexOf(TheObject)
    End Function

    Public Function IndexOf(ByVal GroupId As Integer) As Integer
        Dim idx As Integer = -1

        Dim objItem As BlueSkyGroupValue

        For Each objItem In Me.InnerList
            If (objItem.GroupId = GroupId) Then idx = Me.InnerList.IndexOf(objItem)
        Next

        Return idx
    End Function

    Public Overloads Sub Remove(ByVal TheObject As BlueSkyGroupValue)
        Me.InnerList.Remove(TheObject)
    End Sub

    Public Function RemoveByGroupId(ByVal GroupId As Integer) As Boolean
        Dim success As Boolean = True

        Dim idx As Integer = -1
        Dim objItem As BlueSkyGroupValue

        For Each objItem In Me.InnerList
            If (objItem.GroupId = GroupId) Then idx = Me.InnerList.IndexOf(objItem)
        Next

        If (idx <> -1) Then
            objItem = CType(Me.InnerList(idx), BlueSkyGroupValue)
        Else
            objItem = Nothing
        End If

        If Not (objItem Is Nothing) Then
            Me.InnerList.Remove(objItem)
        Else
            success = False
        End If

        Return success
    End Function

    Public Overloads Sub Remove(ByVal Index As Integer)

        Dim objItem As BlueSkyGroupValue = CType(Me.InnerList(Index), BlueSkyGroupValue)

        If Not (objItem Is Nothing) Then Me.InnerList.Remove(objItem)

    End Sub

End Class
