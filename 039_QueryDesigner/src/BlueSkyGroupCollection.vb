' Keeps an ordered, serializable list of BlueSkyGroup objects on CollectionBase's InnerList, with
' access by position and lookups and removals keyed on GroupId. Add and AppendCollection store the
' given references, while Clone builds a fresh BlueSkyGroup for each member by copying its fields.
' ItemData, IndexOf(GroupId) and RemoveByGroupId each scan the whole list without stopping, so
' when GroupIds repeat the last match decides. Nothing here requires unique GroupIds or rejects
' Nothing entries, yet the GroupId scans read GroupId from every element.
Imports System.ComponentModel

<Serializable()> _
Public Class BlueSkyGroupCollection
    Inherits CollectionBase

    Public Function Add(ByVal Value As BlueSkyGroup) As BlueSkyGroup

        ' Returns the argument itself, not a copy, so the caller and the list hold the same
        ' object.
        InnerList.Add(Value)
        Return Value

    End Function

    Public Sub AppendCollection(ByVal Objects As BlueSkyGroupCollection)

        ' Appends the other collection's elements in their order as the same references; passing
        ' Nothing makes ArrayList.AddRange throw ArgumentNullException.
        InnerList.AddRange(Objects)

    End Sub

    ' Create a new collection and copy the properties from the current collection
    Public Function Clone() As BlueSkyGroupCollection
        ' Create a new list
        Dim NewList As BlueSkyGroupCollection = New BlueSkyGroupCollection()
        Dim NewMember As BlueSkyGroup

        Try
            ' Enumerate through the current collection and copy its members
            ' to the new list.
            For Each ListMember As BlueSkyGroup In Me.InnerList

                ' Copy properties
                NewMember = New BlueSkyGroup()
                ' Each member is a new BlueSkyGroup, so changing a cloned member's scalar fields
                ' leaves the original member alone.
                NewMember.GroupId = ListMember.GroupId
                NewMember.Name = ListMember.Name
                NewMember.Category = ListMember.Category
                NewMember.OwnerId = ListMember.OwnerId
                NewMember.OwnerName = ListMember.OwnerName
                NewMember.IsPublic = ListMember.IsPublic
                NewMember.IsCondition = ListMember.IsCondition
                NewMember.KeyFieldName = ListMember.KeyFieldName
                NewMember.KeyFieldType = ListMember.KeyFieldType
                NewMember.Group1Name = ListMember.Group1Name
                NewMember.Group1Type = ListMember.Group1Type
                NewMember.Group1Visible = ListMember.Group1Visible
                NewMember.Group2Name = ListMember.Group2Name
                NewMember.Group2Type = ListMember.Group2Type
                NewMember.Group2Visible = ListMember.Group2Visible
                NewMember.Group3Name = ListMember.Group3Name
                NewMember.Group3Type = ListMember.Group3Type
                NewMember.Group3Visible = ListMember.Group3Visible
                ' Values is assigned directly rather than passed through its own Clone, so unless
                ' its type is a value type the clone and the original share one Values object.
                NewMember.Values = ListMember.Values

                ' Add the copy to the collection
                NewList.Add(NewMember)
            Next

        Catch ex As Exception
            Throw ex
        Finally
            If (NewList Is Nothing) Then NewList = New BlueSkyGroupCollection()
        End Try

        Return NewList
    End Function

    Public Function ObjectCount() As Integer
        Return InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As BlueSkyGroup
        Get
            ' An index outside 0 to Count-1 makes ArrayList throw ArgumentOutOfRangeException.
            Return CType(Me.InnerList(idx), BlueSkyGroup)
        End Get
        Set(ByVal Value As BlueSkyGroup)
            Me.InnerList(idx) = Value
        End Set
    End Property

    Public Function ItemData(ByVal GroupId As Integer) As BlueSkyGroup
        Dim idx As Integer = -1

        Dim objItem As BlueSkyGroup

        For Each objItem In Me.InnerList
            ' There is no Exit For, so the scan runs to the end: with GroupIds 5, 7, 5 a search
            ' for 5 ends with idx 2, the last match. Every element must be non-Nothing, because
            ' GroupId is read from each one.
            If (objItem.GroupId = GroupId) Then idx = Me.InnerList.IndexOf(objItem)
        Next

        If (idx <> -1) Then
            objItem = CType(Me.InnerList(idx), BlueSkyGroup)
        Else
            ' Nothing tells the caller that no member has this GroupId.
            objItem = Nothing
        End If

        Return objItem
    End Function

    Public Function IndexOf(ByVal TheObject As BlueSkyGroup) As Integer
        ' Returns -1 when the object is not in the list.
        Return Me.InnerList.IndexOf(TheObject)
    End Function

    Public Function IndexOf(ByVal GroupId As Integer) As Integer
        Dim idx As Integer = -1

        Dim objItem As BlueSkyGroup

        For Each objItem In Me.InnerList
            ' Uses the same last-match scan as ItemData and returns -1 when no member has the
            ' GroupId.
            If (objItem.GroupId = GroupId) Then idx = Me.InnerList.IndexOf(objItem)
        Next

        Return idx
    End Function

    Public Overloads Sub Remove(ByVal TheObject As BlueSkyGroup)
        Me.InnerList.Remove(TheObject)
    End Sub

    Public Function RemoveByGroupId(ByVal GroupId As Integer) As Boolean
        Dim success As Boolean = True

        Dim idx As Integer = -1
        Dim objItem As BlueSkyGroup

        For Each objItem In Me.InnerList
            ' Only the last member with a matching GroupId is removed, so a list with GroupIds 5,
            ' 7, 5 becomes 5, 7.
            If (objItem.GroupId = GroupId) Then idx = Me.InnerList.IndexOf(objItem)
        Next

        If (idx <> -1) Then
            objItem = CType(Me.InnerList(idx), BlueSkyGroup)
        Else
            objItem = Nothing
        End If

        If Not (objItem Is Nothing) Then
            Me.InnerList.Remove(objItem)
        Else
            ' False means nothing was removed and the list is unchanged.
            success = False
        End If

        Return success
    End Function

    Public Overloads Sub Remove(ByVal Index As Integer)

        ' An out-of-range Index throws here, before anything is removed.
        Dim objItem As BlueSkyGroup = CType(Me.InnerList(Index), BlueSkyGroup)

        ' Removal goes by the object, not the position: ArrayList.Remove deletes the first element
        ' equal to objItem, which is the one at Index unless an equal element sits earlier.
        If Not (objItem Is Nothing) Then Me.InnerList.Remove(objItem)

    End Sub

End Class
