' Tallies how often each distinct string is added. Each Add looks up an entry by its text, then
' either raises that entry's count by one or appends a new entry. StringCount holds one string and
' its tally, and StringCounter keeps these entries in the base list in the order they were first
' seen. GreaterThanZeroList then extracts the strings that were seen more than once.
Namespace Documents
Public Class StringCount
    Public StringValue As String = Nothing
    ''' <summary>
    ''' Tally for StringValue; each later Add of the same text raises it by one.
    ''' </summary>
    Public i As Integer = 0

    Public Sub New()

    End Sub
    Public Sub New(ByVal value As String, ByVal Count As Integer)
        StringValue = value
        i = Count
    End Sub

End Class
Public Class StringCounter
    Inherits CollectionBase


    Public Sub Add(ByVal Value As Object)

        If TypeOf Value Is StringCount Then

            Dim idx As Integer
            Dim StringCountObject As StringCount
            StringCountObject = DirectCast(Value, StringCount)
            ' Matching is by text only, so adding a StringCount whose text is already stored
            ' raises the stored entry by one, whatever count the argument carries, and the
            ' argument itself is not kept.
            idx = IndexOf(StringCountObject.StringValue)
            If idx >= 0 Then
                DirectCast(Me.InnerList(idx), StringCount).i += 1

            Else
                Me.InnerList.Add(StringCountObject)
            End If

        End If

    End Sub

    Public Sub Add(ByVal sc As StringCount)
        Dim idx As Integer
        idx = IndexOf(sc.StringValue)
        If idx >= 0 Then
            DirectCast(Me.InnerList(idx), StringCount).i += 1

        Else
            Me.InnerList.Add(sc)
        End If

    End Sub
    Public Sub Add(ByVal StringValue As String)


        Dim ID As Integer = IndexOf(StringValue)
        If ID >= 0 Then
            DirectCast(Me.InnerList(ID), StringCount).i += 1
        Else
            ' A new string starts at 1, so adding "a" twice leaves one entry with i = 2.
            Me.InnerList.Add(New StringCount(StringValue, 1))
        End If

    End Sub
    Default Public Property Item(ByVal idx As Integer) As StringCount
        Get
            Return DirectCast(Me.InnerList(idx), StringCount)

        End Get
        Set(ByVal value As StringCount)
            Me.InnerList(idx) = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the list's Equals-based search, and StringCount does not override Equals, so this
    ''' matches the same object rather than equal text.
    ''' </summary>
    Public Function IndexOf(ByVal sc As StringCount) As Integer
        Return Me.InnerList.IndexOf(sc)
    End Function

    Public Function GreaterThanZeroList() As ArrayList
        Dim AList As ArrayList = New ArrayList
        For Each k As StringCount In Me.InnerList
            ' Keeps only strings with a count of at least 2 that are not blank after trimming; for
            ' example, counts x=1, y=3 and " "=4 give just "y".
            If k.i > 1 AndAlso k.StringValue IsNot Nothing AndAlso k.StringValue.Trim <> "" Then
                AList.Add(k.StringValue)
            End If
        Next
        Return AList

    End Function
    Public Function IndexOf(ByVal StringValue As String) As Integer
        Dim idx As Integer = -1
        For Each sc As StringCount In Me.InnerList
            ' VB string equality treats Nothing as equal to "", and the loop keeps scanning after
            ' a hit, so the index returned is that of the last match; -1 means absent.
            If sc.StringValue = StringValue Then
                idx = Me.InnerList.IndexOf(sc)
            End If
        Next
        Return idx

    End Function

    Public Sub Remove(ByVal sc As StringCount)

        Me.InnerList.Remove(sc)
    End Sub
    Public Sub Remove(ByVal Index As Integer)
        Dim sc As StringCount = Me.InnerList(Index)
        If sc IsNot Nothing Then
            Me.InnerList.Remove(sc)
        End If
    End Sub


End Class
End Namespace
