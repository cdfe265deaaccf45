Namespace Documents
''' <summary>
''' Collection of <see cref="JoinObject">JoinObjects</see>.
''' </summary>
<Serializable(), System.Xml.Serialization.XmlInclude(GetType(JoinObject))> _
Public Class JoinObjects
    Inherits CollectionBase

    ''' <summary>
    ''' DirectCast throws InvalidCastException for anything that is not a JoinObject.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)
        Me.InnerList.Add(DirectCast(Value, JoinObject))
    End Sub

    Public Function Add(ByVal Value As JoinObject) As JoinObject
        Me.InnerList.Add(Value)
        Return Value
    End Function

    Public Sub Insert(ByVal InsertAtIndex As Int32, ByVal Value As JoinObject)
        Me.InnerList.Insert(InsertAtIndex, Value)
    End Sub

    ''' <summary>
    ''' Deep copy through BinaryFormatter, so JoinObject and everything it references must be
    ''' serializable.
    ''' </summary>
    Public Function Clone() As JoinObjects
        Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
        Dim JOC As JoinObjects
        Dim st As New System.IO.MemoryStream

        bf.Serialize(st, Me)
        ' Serialize leaves the stream at its end, so it must be rewound before Deserialize.
        st.Seek(0, System.IO.SeekOrigin.Begin)

        JOC = DirectCast(bf.Deserialize(st), JoinObjects)
        Clone = JOC
    End Function

    Public Function JoinCount() As Int32
        JoinCount = Me.InnerList.Count
    End Function

    Public Function GetJoinsForThisAlias(ByVal AliasValue As String) As JoinObjects
        Dim JO As JoinObject
        Dim JOC As New JoinObjects

        For Each JO In Me.InnerList
            ' Matches either end, and ignores case because both sides are upper-cased.
            If (JO.FromTableAlias.ToUpper = AliasValue.ToUpper) Or (JO.ToTableAlias.ToUpper = AliasValue.ToUpper) Then
                JOC.Add(JO)
            End If
        Next

        GetJoinsForThisAlias = JOC
    End Function

    Public Function GetJoinsForTheseAliases(ByVal FromTableAlias As String, ByVal ToTableAlias As String) As JoinObjects
        Dim JO As JoinObject
        Dim JOC As New JoinObjects

        For Each JO In Me.InnerList
            ' Direction matters here: only From = first argument and To = second match. Comparison
            ' uses =, not the upper-casing done in GetJoinsForThisAlias.
            If (JO.FromTableAlias = FromTableAlias) And (JO.ToTableAlias = ToTableAlias) Then JOC.Add(JO)
        Next

        GetJoinsForTheseAliases = JOC
    End Function

    ''' <summary>
    ''' Returns the last line that matches the FromTableAlias and the ToTableAlias.
    ''' </summary>
    Public Function GetLastMatchingIndex(ByVal FromTableAlias As String, ByVal ToTableAlias As String) As Int32
        ' Returns -1 when nothing matches. Nothing entries are skipped.
        Dim indx As Int32
        Dim returnVal As Int32

        returnVal = -1
        indx = -1

        ' since we need the LAST element, start at the end of the list.
        ' this should return the last relation if there are > 1 relation between the two aliases.
        indx = Me.InnerList.Count - 1
        Do While indx >= 0
            Dim jo As JoinObject
            jo = DirectCast(Me.InnerList(indx), JoinObject)
            If jo IsNot Nothing Then
                If (jo.FromTableAlias = FromTableAlias) And (jo.ToTableAlias = ToTableAlias) Then
                    returnVal = indx
                    Exit Do
                End If
            End If
            indx = indx - 1
        Loop

        GetLastMatchingIndex = returnVal
    End Function

    ''' <summary>
    ''' Returns a JoinObject for the given index value.
    ''' </summary>
    ''' <remarks>
    ''' A default indexed property has to be defined such that objects can access this collection
    ''' like this: oObject.col_Joins.Item(1)
    ''' </remarks>
    Default Public Property Item(ByVal idx As Integer) As JoinObject
        Get
            Return CType(Me.InnerList.Item(idx), JoinObject)
        End Get
        Set(ByVal Value As JoinObject)
            Me.InnerList.Item(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns a JoinObject for the given index value.
    ''' </summary>
    Public Function ItemData(ByVal Index As String) As JoinObject
        Dim PO As JoinObject = Nothing
        Dim IDX As Int32 = -1

        ' When several joins share the key, the last one wins because the loop does not stop at a
        ' match.
        For Each PO In Me.InnerList
            If PO.ConnectionKey = Index Then
                IDX = Me.InnerList.IndexOf(PO)
            End If
        Next

        If IDX < 0 Then Return Nothing
        PO = CType(Me.InnerList.Item(IDX), JoinObject)
        Return PO
    End Function

    Public Function ItemData(ByVal jn As JoinObject) As JoinObject
        Dim indx As Integer
        Dim returnJoin As JoinObject

        ' jn must be in the list. Otherwise IndexOf gives -1 and the lookup throws
        ' ArgumentOutOfRangeException.
        indx = Me.InnerList.IndexOf(jn)
        returnJoin = CType(Me.InnerList.Item(indx), JoinObject)
        ItemData = returnJoin
    End Function

    Public Function IndexOf(ByVal jn As JoinObject) As Int32
        Return Me.InnerList.IndexOf(jn)
    End Function

    Public Sub Remove(ByVal jn As JoinObject)
        Me.InnerList.Remove(jn)
    End Sub

    Public Sub Remove(ByVal Index As String)
        Dim d As JoinObject
        Dim IDX As Int32 = -1
        ' If no key matches, IDX stays -1 and nothing is removed.
        For Each d In Me.InnerList
            If d.ConnectionKey = Index Then
                IDX = Me.InnerList.IndexOf(d)
            End If
        Next
        If IDX >= 0 Then
            d = CType(Me.InnerList.Item(IDX), JoinObject)
            If d Is Nothing = False Then Me.InnerList.Remove(d)
        End If
    End Sub

    Public Sub Remove(ByVal Index As Int32)
        Dim d As JoinObject = CType(Me.InnerList.Item(Index), JoinObject)
        If d Is Nothing = False Then Me.InnerList.Remove(d)
    End Sub

#Region "Find Join With Key, Find Join For Given Aliases, Find Aliases Joined To Specified Alias"


    ''' <summary>
    ''' Adds to Aliases in place every intermediate alias needed to link the chosen ones. Only the
    ''' aliases present on entry are paired. Ones added here are not checked again.
    ''' </summary>
    Public Sub EnsureJoinPaths(ByRef Aliases As ArrayList, ByVal AllAliases As ArrayList)
        Dim SearchAliasList As ArrayList
        Dim SearchAliasList2 As ArrayList
        Dim strAlias As String
        Dim strAlias2 As String
        Dim SearchableAliasList As New ArrayList
        Dim JoinList As JoinObjects
        Dim MissingTableAliases As ArrayList = Nothing
        Dim strMissingAlias As String = ""
        Dim ForceList As New Hashtable

        ' The loops run over copies because adding to an ArrayList during For Each over it throws
        ' InvalidOperationException.
        SearchAliasList = DirectCast(Aliases.Clone, ArrayList)
        SearchAliasList2 = DirectCast(Aliases.Clone, ArrayList)

        'Aliases which cannot be joined.
        For Each strAlias In SearchAliasList
            Try
                ' Hashtable.Add throws on a duplicate key. Swallowing it lets Aliases hold
                ' repeats.
                ForceList.Add(strAlias, strAlias)
            Catch ex As Exception
            End Try
        Next

        ' Candidates for intermediates are all aliases not already chosen.
        For Each strAlias In AllAliases
            If ForceList.Item(strAlias) Is Nothing Then
                SearchableAliasList.Add(strAlias)
            End If
        Next


        ' Get the Joins.
        For Each strAlias In SearchAliasList
            For Each strAlias2 In SearchAliasList2
                ' Each pair is visited in both orders, and a join stored in either direction
                ' satisfies both passes.
                If strAlias <> strAlias2 Then
                    JoinList = Me.GetJoinsForTheseAliases(strAlias, strAlias2)
                    If JoinList.Count = 0 Then JoinList = Me.GetJoinsForTheseAliases(strAlias2, strAlias)
                    'No Join Exists between these two tables.
                    If JoinList.Count = 0 Then
                        ' Example: chosen A, C; all A, B, C; joins A-B and B-C. The candidates are
                        ' [B]. B joins both A and C, so B is added to Aliases.
                        MissingTableAliases = FindTablesThatIntersectTheseAliases(SearchableAliasList, strAlias, strAlias2)
                        If MissingTableAliases.Count > 0 Then
                            For Each strMissingAlias In MissingTableAliases
                                AddAliasIfNotExists(Aliases, strMissingAlias)
                            Next
                        End If
                    End If
                End If
            Next
        Next

    End Sub

    Public Function FindTablesThatIntersectTheseAliases(ByVal SearchList As ArrayList, ByVal Alias1 As String, ByVal Alias2 As String) As ArrayList
        Dim SequencedAliases As New ArrayList
        ' Each public call starts with an empty SequencedAliases.
        Return FindTablesThatIntersectTheseAliases(SearchList, Alias1, Alias2, SequencedAliases)
    End Function

    'SearchList is list of all aliases which can be joined.
    Private Function FindTablesThatIntersectTheseAliases(ByVal SearchList As ArrayList, ByVal Alias1 As String, ByVal Alias2 As String, ByRef SequencedAliases As ArrayList) As ArrayList
        Dim ReturnList As New ArrayList
        Dim Restricted As New ArrayList
        Dim IndirectSearchList As JoinObjects
        Dim Search1 As JoinObjects
        Dim Search2 As New JoinObjects
        Dim objJoin As JoinObject = Nothing
        Dim strSearchItem As String = ""
        Dim AliasList As New ArrayList
        Dim ReturnList_Child As New ArrayList

        For Each strSearchItem In SearchList

            'Retrieve all Joins to search for matching Aliases.
            IndirectSearchList = Me.GetJoinsForThisAlias(strSearchItem)

            If IndirectSearchList IsNot Nothing Then
                ' get all joins with from table = Alias1
                Search1 = IndirectSearchList.GetJoinsForThisAlias(Alias1)
                ' get all joins with from table = Alias2
                Search2 = IndirectSearchList.GetJoinsForThisAlias(Alias2)

                ' A candidate joined to both ends bridges them alone.
                If (Search1.Count > 0) And (Search2.Count > 0) Then
                    ' found a 3rd Alias so put the Alias into the return list, 
                    ' so long as we don't want to add strSearchItem to the list
                    ' of aliases in SequencedAliases, and eventually, the list of
                    ' aliases to be added to the QD
                    ReturnList.Add(strSearchItem)
                ElseIf (Search1.Count > 0) Or (Search2.Count > 0) Then

                    'Add strsearchItem in the list of sequenced aliases.
                    Dim SequencedCount As Int32 = SequencedAliases.Count
                    SequencedAliases.Add(strSearchItem)

                    'Since we found a join between alias1 and strSearchItem,
                    'we need to find a join between ALias2 and some other third table aliases
                    'which should not be strSearchItem since we already found the join between this item and 
                    'alias1.
                    Restricted = (DirectCast(SearchList.Clone, ArrayList))
                    ' Dropping the candidate keeps the recursion from revisiting it. Each level's
                    ' list is one shorter, so depth is at most the size of SearchList.
                    Restricted.Remove(strSearchItem)

                    'Find a table which joins Alias 2. RECURSION
                    If Search1.Count > 0 Then
                        ' Example: joins A-X, X-Y, Y-C and SearchList [X, Y]. X joins only A, so
                        ' the call recurses with [Y], X, C. Y joins both and returns [Y].
                        ' Appending [X] gives [Y, X].
                        ReturnList_Child = FindTablesThatIntersectTheseAliases(Restricted, strSearchItem, Alias2, SequencedAliases)
                        'Return the all the list of sequenced aliases starting with the item which
                        'joins the argument alias1 up to the item which joins argument alias 2.
                        If ReturnList_Child.Count > 0 Then
                            ' The result is a set of aliases to add, not a path in order.
                            ReturnList_Child.AddRange(SequencedAliases)
                            ReturnList.AddRange(ReturnList_Child)
                            Exit For
                        End If
                    ElseIf Search2.Count > 0 Then
                        ReturnList_Child = FindTablesThatIntersectTheseAliases(Restricted, Alias1, strSearchItem, SequencedAliases)
                        'Return the all the list of sequenced aliases starting with the item which
                        'joins the argument alias1 up to the item which joins argument alias 2.
                        If ReturnList_Child.Count > 0 Then
                            ReturnList_Child.AddRange(SequencedAliases)
                            ReturnList.AddRange(ReturnList_Child)
                            Exit For
                        End If
                    End If
                    SequencedAliases.RemoveRange(SequencedCount, SequencedAliases.Count - SequencedCount)

                End If
            End If
        Next

        'Return Distinct list.
        AliasList = BrasaZa.Globals.GetDistinctStringsList(ReturnList)

        ' Callers read Count on the result, so Nothing is replaced with an empty list.
        If AliasList Is Nothing Then

            AliasList = New ArrayList

        End If

        Return AliasList

    End Function

    ''' <summary>
    ''' Returns True only when the alias was added. Comparison uses =.
    ''' </summary>
    Private Function AddAliasIfNotExists(ByRef Aliases As ArrayList, ByVal AliasToAdd As String) As Boolean
        Dim strAlias As String
        Dim AliasExists As Boolean = False
        Dim AddedAlias As Boolean = False
        For Each strAlias In Aliases
            If strAlias = AliasToAdd Then
                AliasExists = True
                Exit For
            End If
        Next
        If AliasExists = False Then
            Aliases.Add(AliasToAdd)
            AddedAlias = True
        End If
        AddAliasIfNotExists = AddedAlias
    End Function


    ''' <summary>
    ''' Assumes the joinObj arg contains the AliasValue arg as a from or to alias.
    ''' Returns the alias that joins to the AliasValue.
    ''' </summary>
    Public Function GetAliasJoinedTo(ByVal joinObj As JoinObject, ByVal AliasValue As String) As String
        ' Returns "" when joinObj is Nothing or neither end matches. To is checked first, so a
        ' self-join returns that alias.
        Dim strReturnAliases As String = ""

        If joinObj Is Nothing Then Return ""

        If joinObj.ToTableAlias = AliasValue Then
            strReturnAliases = joinObj.FromTableAlias
        ElseIf joinObj.FromTableAlias = AliasValue Then
            strReturnAliases = joinObj.ToTableAlias
        End If
        Return strReturnAliases
    End Function
#End Region

End Class
End Namespace
