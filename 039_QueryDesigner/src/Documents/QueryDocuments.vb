Option Explicit On

Imports System.Collections.ObjectModel
Imports System.Collections.Generic
Imports BeldeTia

Namespace Documents
    ''' <summary>
    ''' This Collection represents the Query Documents
    ''' It is the main container for a given Query set.
    ''' </summary>
    <Serializable()> _
   Public Class QueryDocuments
        Inherits System.Collections.CollectionBase

#Region "Query Documents and QueryDocument Methods"

        ''' <summary>
        ''' Adds a new Query to the collection
        ''' </summary>
        ''' <param name="Value">A QueryDocument object</param>
        Public Function Add(ByVal Value As QueryDocument) As QueryDocument
            ' Going through InnerList skips the CollectionBase OnValidate, OnInsert and OnSet
            ' hooks, and a Nothing entry is accepted here. Every lookup below reads a member of
            ' each element, so a Nothing entry makes them throw.
            InnerList.Add(Value)
            Return Value
        End Function

        ''' <summary>
        ''' Adds one or more additional Queries to an existing
        ''' Query Collection.
        ''' </summary>
        Public Sub AppendCollection(ByVal Queries As QueryDocuments)
            ' This adds the elements of Queries in their order, not the collection as one item. A
            ' Nothing argument throws ArgumentNullException.
            InnerList.AddRange(Queries)
        End Sub

        ''' <summary>
        ''' Returns the number of queries in the collection
        ''' </summary>
        Public Function QueryCount() As Integer
            Return InnerList.Count()
        End Function

        ''' <summary>
        ''' Retrieves the Query at the position specifed by idx.
        ''' </summary>
        Default Public Property Item(ByVal idx As Integer) As QueryDocument
            Get
                ' This throws InvalidCastException if the element is not a QueryDocument.
                Return CType(InnerList(idx), QueryDocument)
            End Get
            Set(ByVal value As QueryDocument)
                InnerList(idx) = value
            End Set
        End Property

        ''' <summary>
        ''' Retrieves a Query by Query ID.
        ''' </summary>
        Public Function ItemData(ByVal QueryId As Integer) As QueryDocument
            Dim m_Result As QueryDocument
            Dim idx As Integer = -1
            For Each m_Result In InnerList
                If m_Result.Id = QueryId Then
                    idx = InnerList.IndexOf(m_Result)
                    Exit For
                End If
            Next
            If idx <> -1 Then
                m_Result = CType(InnerList(idx), QueryDocument)
            Else
                ' The loop variable still holds the last element when nothing matched, so it must
                ' be reset here or a miss would return the wrong query.
                m_Result = Nothing
            End If
            Return m_Result
        End Function

        ''' <summary>
        ''' Retrieves a Query by the Query Name
        ''' </summary>
        Public Function ItemData(ByVal QueryName As String) As QueryDocument
            Dim m_Result As QueryDocument = Nothing
            Dim idx As Integer = -1

            For Each m_Result In InnerList
                ' With VB "=" a Nothing name and an empty name are equal, and the first matching
                ' query wins when names repeat.
                If m_Result.QueryName = QueryName Then
                    idx = InnerList.IndexOf(m_Result)
                    Exit For
                End If
            Next
            If idx <> -1 Then
                m_Result = CType(InnerList(idx), QueryDocument)
            Else
                ' As above, a miss must not return whatever element the loop visited last.
                m_Result = Nothing
            End If
            Return m_Result
        End Function

        ''' <summary>
        ''' Retrieves a QueryDocument based on QueryName.
        ''' </summary>
        Public Function GetQueryByName(ByVal QueryName As String) As QueryDocument
            Return ItemData(QueryName)
        End Function

        ''' <summary>
        '''     Updates Query Name when the document Query Name 
        '''     is changed during or after editing.
        ''' </summary>
        ''' <remarks>
        '''     Call from the SaveSpecification/UseSpecification routines
        '''     to set the Name of the Document to be the name of the 
        '''     Query Specification file when ever a Save As occurs.
        ''' </remarks>
        Public Sub UpdateQueryName(ByVal OldQueryName As String, ByVal NewQueryName As String)
            Dim m_Result As QueryDocument
            Dim idx As Integer = -1
            For Each m_Result In InnerList
                If m_Result.QueryName = OldQueryName Then
                    idx = InnerList.IndexOf(m_Result)
                    Exit For
                End If
            Next
            If idx >= 0 Then
                ' Only the first query with the old name is renamed. When none matches, nothing
                ' changes.
                CType(InnerList(idx), QueryDocument).QueryName = NewQueryName
            End If
        End Sub

        ''' <summary>
        ''' Retrieves the LOVSelectionType property of a query
        ''' </summary>
        ''' <param name="QueryName">Name of the query to retrieves</param>
        ''' <returns>QueryDocment.LovSelectionType</returns>
        Public Function GetLOVSelectionType(ByVal QueryName As String) As QueryDocument.LOVSelectionTypes
            ' MultiSelection is returned when no query has this name.
            Dim m_Result As QueryDocument.LOVSelectionTypes = QueryDocument.LOVSelectionTypes.MultiSelection
            Dim m_Query As QueryDocument
            Dim idx As Integer = -1
            For Each m_Query In InnerList
                ' Both sides are upper-cased, so this match ignores case, unlike the name lookups
                ' that use "=". A Nothing QueryName, or a query without a name, throws
                ' NullReferenceException.
                If m_Query.QueryName.ToUpper = QueryName.ToUpper Then
                    idx = InnerList.IndexOf(m_Query)
                    Exit For
                End If
            Next
            If idx >= 0 Then
                m_Result = CType(InnerList(idx), QueryDocument).LOVSelectionType
            End If
            Return m_Result
        End Function

        ''' <summary>
        ''' Sets the LOVSelectionType of a query in the collection.
        ''' </summary>
        ''' <param name="QueryName">Name of the query whose LOVSelectionType is to change</param>
        Public Sub SetLOVSelectionType(ByVal QueryName As String, ByVal LOVSelectionType As QueryDocument.LOVSelectionTypes)
            Dim idx As Integer = -1
            Dim m_Query As QueryDocument
            For Each m_Query In InnerList
                If m_Query.QueryName.ToUpper = QueryName.ToUpper Then
                    idx = InnerList.IndexOf(m_Query)
                    Exit For
                End If
            Next
            If idx >= 0 Then
                CType(InnerList(idx), QueryDocument).LOVSelectionType = LOVSelectionType
            End If
        End Sub

        ''' <summary>
        ''' Updates a QueryName in the Document collection.
        ''' </summary>
        Public Sub UpdateQueryByName(ByVal QueryName As String, ByVal QueryDoc As QueryDocument)
            If QueryDoc Is Nothing Then Exit Sub
            ' A document without a name is ignored silently and is neither stored nor replaced.
            If QueryDoc.QueryName Is Nothing Then Exit Sub

            Dim idx As Integer = -1
            Dim m_Result As QueryDocument
            For Each m_Result In InnerList
                If m_Result.QueryName = QueryName Then
                    idx = InnerList.IndexOf(m_Result)
                    Exit For
                End If
            Next
            If idx >= 0 Then
                ' Replacing in place keeps the query's position. When no name matches, the
                ' document is appended, so this both updates and inserts.
                InnerList(idx) = QueryDoc
            Else
                InnerList.Add(QueryDoc)
            End If
        End Sub

        ''' <summary>
        ''' Updates a Query in the Document collection based on ID.
        ''' </summary>
        Public Sub UpdateQueryById(ByVal QueryId As String, ByVal QueryDoc As QueryDocument)
            If QueryDoc Is Nothing Then Exit Sub
            If QueryDoc.QueryName Is Nothing Then Exit Sub

            Dim idx As Integer = -1
            Dim m_Result As QueryDocument
            For Each m_Result In InnerList
                ' QueryId is converted on every pass, and a non-numeric string throws
                ' InvalidCastException once the list holds any query. For example, "12" matches a
                ' query whose Id is 12.
                If m_Result.Id = CType(QueryId, Double) Then
                    idx = InnerList.IndexOf(m_Result)
                    Exit For
                End If
            Next
            If idx >= 0 Then
                InnerList(idx) = QueryDoc
            Else
                InnerList.Add(QueryDoc)
            End If
        End Sub

        ''' <summary>
        ''' Returns the numeric index of a Query object based on the 
        ''' Query name.
        ''' </summary>
        ''' <returns>-1 if not found</returns>
        Public Function IndexOfByQueryName(ByVal QueryName As String) As Integer
            Dim idx As Integer = -1
            Dim m_Query As QueryDocument
            For Each m_Query In InnerList
                If m_Query.QueryName = QueryName Then
                    idx = InnerList.IndexOf(m_Query)
                    Exit For
                End If
            Next
            Return idx
        End Function

        ''' <summary>
        ''' Returns the numeric Index of the QueryDocument object based on QueryId.
        ''' </summary>
        ''' <returns>-1 if not found.</returns>
        Public Function IndexOfByQueryId(ByVal QueryId As Integer) As Integer
            Dim idx As Integer = -1
            Dim m_Query As QueryDocument
            For Each m_Query In InnerList
                If m_Query.Id = QueryId Then
                    idx = InnerList.IndexOf(m_Query)
                    Exit For
                End If
            Next
            Return idx
        End Function

        ''' <summary>
        ''' Returns the numeric index of a query based on the query object
        ''' </summary>
        Public Function IndexOf(ByVal Query As QueryDocument) As Integer
            Return InnerList.IndexOf(Query)
        End Function

        ''' <summary>
        ''' Removes a Query based on the Query Object
        ''' </summary>
        Public Sub Remove(ByVal Query As QueryDocument)
            ' Removing an object that is not in the list does nothing.
            InnerList.Remove(Query)
        End Sub

        ''' <summary>
        ''' Removes a query based on the collection index
        ''' </summary>
        Public Sub Remove(ByVal Index As Integer)
            Dim Query As QueryDocument
            ' Removing by object drops its first occurrence, which is this entry unless the same
            ' object also sits at a lower index. An index outside 0 to Count - 1 throws
            ' ArgumentOutOfRangeException.
            Query = CType(InnerList(Index), QueryDocument)
            If Not Query Is Nothing Then
                InnerList.Remove(Query)
            End If
        End Sub

        ''' <summary>
        ''' Removes a Query from the Collection by ID
        ''' </summary>
        Public Sub RemoveByQueryId(ByVal QueryId As Integer)

            ' The -1 check matters because Remove(-1) would throw.
            Dim idx As Integer = IndexOfByQueryId(QueryId)
            If idx >= 0 Then
                Remove(idx)
            End If

        End Sub

        ''' <summary>
        ''' Removes a query from the collection by name.
        ''' </summary>
        ''' <param name="QueryName">Name of the Query</param>
        Public Sub RemoveByQueryName(ByVal QueryName As String)

            Dim idx As Integer = IndexOfByQueryName(QueryName)
            If idx >= 0 Then
                Remove(idx)
            End If

        End Sub


#End Region


    End Class

End Namespace
