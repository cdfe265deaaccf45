''' <summary>
''' Keeps an ordered list of CRFileStructureItem objects that can be reached by position or by their
''' JoinKey string. Additions report failure through a Boolean and the LastError text instead of
''' throwing. Key lookups, UpdateStructure and Remove by key each scan the whole list and settle on
''' the last item whose JoinKey matches, so repeated keys resolve to the latest of them. Nothing
''' here stops two items from sharing a JoinKey.
''' </summary>
<Serializable()> _
Public Class CRFileStructureItems
    Inherits CollectionBase

    ''' <summary>
    ''' Holds the message of the most recent failed Add or UpdateStructure; those calls reset it to
    ''' an empty string first, and the other members leave it untouched.
    ''' </summary>
    Private m_LastError As String

    Public ReadOnly Property LastError() As String
        Get
            Return m_LastError
        End Get
    End Property
    Public Function Add(ByVal Value As CRFileStructureItem) As Boolean
        Add = True
        m_LastError = ""
        Try
            InnerList.Add(Value)
        Catch ex As Exception
            m_LastError = ex.Message
            Add = False
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Builds the item from the structure and key, then hands it to the other Add, which resets
    ''' LastError again and does the insert; an exception from the item's constructor is caught here
    ''' and becomes False with its message.
    ''' </summary>
    Public Function Add(ByVal iDrataRa As CRFileStructure, ByVal Key As String) As Boolean
        Dim sc As CRFileStructureItem
        Add = True
        m_LastError = ""
        Try
            sc = New CRFileStructureItem(iDrataRa, Key)
            If sc IsNot Nothing Then
                Return Add(sc)
            Else
                Add = False
                m_LastError = "Unable to create new CRFileStructureItem Instance"
            End If
        Catch ex As Exception
            Add = False
            m_LastError = ex.Message
        Finally

        End Try
    End Function
    Public Function ItemCount() As Integer
        Return InnerList.Count
    End Function
    Default Public Property Item(ByVal idx As Integer) As CRFileStructureItem
        Get
            Return CType(InnerList(idx), CRFileStructureItem)
        End Get
        Set(ByVal Value As CRFileStructureItem)
            InnerList(idx) = Value
        End Set
    End Property
    ''' <summary>
    ''' Walks every item and keeps the index of the last JoinKey match, so with keys A, B, A the
    ''' second A is returned; no match gives Nothing rather than an error.
    ''' </summary>
    Public Function ItemData(ByVal Index As String) As CRFileStructureItem
        Dim si As CRFileStructureItem
        Dim i As Integer = -1
        Dim enu As IEnumerator = InnerList.GetEnumerator
        While enu.MoveNext
            si = enu.Current
            If si.JoinKey = Index Then
                i = InnerList.IndexOf(si)
            End If
        End While

        If i <> -1 Then
            si = CType(InnerList(i), CRFileStructureItem)
        Else
            si = Nothing
        End If
        ItemData = si
    End Function
    ''' <summary>
    ''' Unlike the key overload, this performs no check, so an index outside 0 to Count-1 raises
    ''' ArrayList's ArgumentOutOfRangeException.
    ''' </summary>
    Public Function ItemData(ByVal Index As Integer) As CRFileStructureItem
        Dim si As CRFileStructureItem
        si = CType(InnerList(Index), CRFileStructureItem)
        ItemData = si
    End Function
    ''' <summary>
    ''' Replaces only the DrataRa of the matched item, leaving its position and JoinKey as they were.
    ''' Returns False with LastError set when the key is missing.
    ''' </summary>
    Public Function UpdateStructure(ByVal Index As String, ByVal drataRa As CRFileStructure) As Boolean
        Dim si As CRFileStructureItem
        Dim i As Integer = -1
        m_LastError = ""
        UpdateStructure = True
        Dim enu As IEnumerator = InnerList.GetEnumerator
        While enu.MoveNext
            si = enu.Current
            If si.JoinKey = Index Then
                i = InnerList.IndexOf(si)
            End If
        End While

        If i <> -1 Then
            si = CType(InnerList(i), CRFileStructureItem)
            si.DrataRa = drataRa
        Else
            UpdateStructure = False
            m_LastError = "JoinKey does not exist"
        End If
    End Function
    Public Function IndexOf(ByVal str As CRFileStructureItem) As Integer
        IndexOf = InnerList.IndexOf(str)
    End Function
    ''' <summary>
    ''' Returns -1 when no item carries the key; otherwise the position of the last matching item,
    ''' in line with ItemData and Remove by key.
    ''' </summary>
    Public Function IndexOf(ByVal sJoinKey As String) As Integer
        Dim crfss As CRFileStructureItem
        IndexOf = -1
        Dim enu As IEnumerator = InnerList.GetEnumerator
        While enu.MoveNext
            crfss = enu.Current
            If crfss.JoinKey = sJoinKey Then
                IndexOf = InnerList.IndexOf(crfss)
            End If
        End While
    End Function
    ''' <summary>
    ''' A key that is not present leaves the list as it was and reports nothing.
    ''' </summary>
    Public Sub Remove(ByVal Index As String)
        Dim sc As CRFileStructureItem
        Dim i As Integer = -1
        Dim enu As IEnumerator = InnerList.GetEnumerator
        While enu.MoveNext
            sc = enu.Current
            If sc.JoinKey = Index Then
                i = InnerList.IndexOf(sc)
            End If
        End While

        If i <> -1 Then
            sc = CType(InnerList(i), CRFileStructureItem)
        Else
            sc = Nothing
        End If
        If Not sc Is Nothing Then
            InnerList.Remove(sc)
        End If
    End Sub

    Public Sub Remove(ByVal Index As Integer)
        Dim drataRa As CRFileStructureItem = Nothing
        ' Out-of-range indexes return without changing the list or raising an error.
        If Index < 0 Then
            Exit Sub
        ElseIf Index > InnerList.Count Then
            Exit Sub
        End If

        Try
            drataRa = CType(InnerList(Index), CRFileStructureItem)
            If drataRa IsNot Nothing Then
                InnerList.Remove(drataRa)
            End If
        Catch ex As Exception
        Finally
            If drataRa IsNot Nothing Then
                drataRa = Nothing
            End If
        End Try
    End Sub
End Class
