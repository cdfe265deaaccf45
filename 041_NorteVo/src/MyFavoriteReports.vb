' Keeps a list of favorite report entries, each with a group name, report type, name, path,
' comment and ordinal, and supports XML serialization. Entries are added with an ordinal the
' caller gives or one from GetNextOrdinal, then found by name or path, moved between groups and
' removed. SyncOrdinals and SortByGroupName clear the inner list and refill it with Clone results
' taken in sorted order, so entry references held before those calls are no longer list members.
' GetGroupNames and GetDataTable build views for display, and the table rows follow ordinal order.
Imports System.Xml.Serialization


<Serializable(), XmlInclude(GetType(FavoriteReportObject))> _
Public Class MyFavoriteReports
    Inherits System.Collections.CollectionBase

#Region "Add/Remove Methods"
    ''' <summary>
    ''' CType lets only FavoriteReportObject values into the list; any other type raises
    ''' InvalidCastException before the Add.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)
        Me.InnerList.Add(CType(Value, FavoriteReportObject))
    End Sub
    Public Function Add(ByVal Value As FavoriteReportObject) As FavoriteReportObject
        Me.InnerList.Add(Value)
        Return Value
    End Function

    ''' <summary>
    ''' The Nothing test must come before the Trim test, since Trim on Nothing would throw. The
    ''' ordinal comes from GetNextOrdinal: with existing ordinals 0, 4 and 2, the new entry gets 5.
    ''' </summary>
    Public Function Add(ByVal GroupName As String, ByVal ReportType As String, ByVal ReportName As String, ByVal ReportPath As String, ByVal Comment As String) As FavoriteReportObject
        Dim fv As FavoriteReportObject
        If GroupName Is Nothing Then GroupName = "Default"
        If GroupName.Trim = "" Then GroupName = "Default"
        fv = New FavoriteReportObject(GroupName, ReportType, ReportName, ReportPath, Comment, Me.GetNextOrdinal)
        Me.InnerList.Add(fv)
        Return fv
    End Function
    ''' <summary>
    ''' The caller's ordinal is stored unchecked. SyncOrdinals and GetDataTable use ordinals as
    ''' SortedList keys, where a repeated key raises an exception that those methods catch.
    ''' </summary>
    Public Function Add(ByVal GroupName As String, ByVal ReportType As String, ByVal ReportName As String, ByVal ReportPath As String, ByVal Comment As String, ByVal Ordinal As Integer) As FavoriteReportObject
        Dim fv As FavoriteReportObject
        If GroupName Is Nothing Then GroupName = "Default"
        If GroupName.Trim = "" Then GroupName = "Default"
        fv = New FavoriteReportObject(GroupName, ReportType, ReportName, ReportPath, Comment, Ordinal)
        Me.InnerList.Add(fv)
        Return fv
    End Function
    Public Function FavoritesCount() As Integer
        Return Me.InnerList.Count
    End Function
#End Region
#Region "Properties"
    Default Public Property Item(ByVal idx As Integer) As FavoriteReportObject
        Get
            Return CType(Me.InnerList(idx), FavoriteReportObject)
        End Get
        Set(ByVal Value As FavoriteReportObject)
            Me.InnerList(idx) = Value
        End Set
    End Property


    ''' <summary>
    ''' f must be in the list; otherwise IndexOf gives -1 and the indexer throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Function ItemData(ByVal f As FavoriteReportObject) As FavoriteReportObject
        Dim i As Integer
        i = Me.InnerList.IndexOf(f)
        Return CType(Me.InnerList(i), FavoriteReportObject)
    End Function
    Public Function IndexOf(ByVal f As FavoriteReportObject) As Integer
        Return Me.InnerList.IndexOf(f)
    End Function
    ''' <summary>
    ''' The scan never stops early, so when several entries share a name, the index of the last
    ''' match is returned. Matching is case-sensitive, and -1 means no match.
    ''' </summary>
    Public Function IndexOf(ByVal RptName As String) As Integer
        Dim i As Integer
        Dim f As FavoriteReportObject
        i = -1
        For Each f In Me.InnerList
            If f.ReportName = RptName Then i = Me.InnerList.IndexOf(f)
        Next
        Return i
    End Function

    ''' <summary>
    ''' Uses the same last-match rule as IndexOf(String) and returns an empty string when no name
    ''' matches.
    ''' </summary>
    Public Function GetReportPathByName(ByVal RptName As String) As String
        Dim f As FavoriteReportObject
        Dim i As Integer
        Dim path As String = ""
        i = -1
        For Each f In Me.InnerList
            If f.ReportName = RptName Then i = Me.InnerList.IndexOf(f)
        Next
        f = Nothing
        If i >= 0 Then
            f = CType(Me.InnerList(i), FavoriteReportObject)
            path = f.ReportPath
        End If
        Return path
    End Function

    ''' <summary>
    ''' A Nothing NewName leaves every entry unchanged, and a blank one becomes "Default". Groups
    ''' match without regard to case or surrounding spaces, and null group names are set to "" first
    ''' so Trim cannot fail.
    ''' </summary>
    Public Sub RenameFolder(ByVal OldName As String, ByVal NewName As String)
        Dim f As FavoriteReportObject
        If NewName Is Nothing Then Exit Sub
        If NewName.Trim = "" Then NewName = "Default"
        For Each f In Me.InnerList
            If f.GroupName Is Nothing Then f.GroupName = ""
            If f.GroupName.Trim.ToUpper = OldName.Trim.ToUpper() Then f.GroupName = NewName.Trim
        Next
    End Sub


    ''' <summary>
    ''' Every entry whose path matches, ignoring case, is moved. NewFolder is stored as given, with
    ''' no "Default" substitution.
    ''' </summary>
    Public Sub MoveReport(ByVal RptPath As String, ByVal NewFolder As String)
        Dim f As FavoriteReportObject
        Dim path As String = ""
        For Each f In Me.InnerList
            If f.ReportPath.ToUpper = RptPath.ToUpper Then f.GroupName = NewFolder
        Next
    End Sub

    ''' <summary>
    ''' Only the last entry whose path matches, ignoring case, is removed.
    ''' </summary>
    Public Sub RemoveReportByPath(ByVal RptPath As String)
        Dim f As FavoriteReportObject
        Dim i As Integer
        Dim path As String = ""
        i = -1
        For Each f In Me.InnerList
            If f.ReportPath.ToUpper = RptPath.ToUpper Then i = Me.InnerList.IndexOf(f)
        Next
        f = Nothing
        If i >= 0 Then
            Me.Remove(i)
        End If
    End Sub

    Public Sub Remove(ByVal f As FavoriteReportObject)
        Me.InnerList.Remove(f)
    End Sub

    ''' <summary>
    ''' The entry is fetched by index and then removed by value, which takes out the first element
    ''' equal to it.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim favorite As FavoriteReportObject
        favorite = CType(Me.InnerList(Index), FavoriteReportObject)
        If Not (favorite Is Nothing) Then
            Me.InnerList.Remove(favorite)
        End If
    End Sub

    ''' <summary>
    ''' Renumbers entries 0, 1, 2 in ordinal order: entries with ordinals 3, 7 and 5 become 0, 2 and
    ''' 1. A duplicate ordinal throws during the first loop, before Clear, so the list stays as it
    ''' was.
    ''' </summary>
    Public Sub SyncOrdinals()
        Dim slist As New SortedList
        Dim favorite As FavoriteReportObject
        Dim i As Integer = 0
        Try
            If Not (InnerList Is Nothing) Then
                For Each favorite In InnerList
                    slist.Add(favorite.Ordinal, favorite.Clone)
                Next
                InnerList.Clear()
                For Each favorite In slist.Values
                    favorite.Ordinal = i
                    Me.Add(favorite.Clone)
                    i += 1
                Next
            End If
        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Each key is the group name, the report name and a running counter, and the counter keeps
    ''' equal pairs apart. The counter is compared as text, so "10" sorts before "9". Ordinals are
    ''' not changed.
    ''' </summary>
    Public Sub SortByGroupName()
        Dim slist As New SortedList
        Dim favorite As FavoriteReportObject
        Dim i As Integer = 1
        Try
            If Not (InnerList Is Nothing) Then
                For Each favorite In InnerList
                    slist.Add(favorite.GroupName & favorite.ReportName & i.ToString, favorite.Clone)
                    i += 1
                Next
                InnerList.Clear()
                For Each favorite In slist.Values
                    Me.Add(favorite.Clone)
                Next
            End If
        Catch ex As Exception
        Finally
            slist = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' A Hashtable keeps each group name once, comparing with case. The returned order follows
    ''' Hashtable enumeration, not list order. Blank group names on the entries themselves are
    ''' rewritten to "Default".
    ''' </summary>
    Public Function GetGroupNames() As ArrayList
        Dim ht As New Hashtable
        Dim favorite As FavoriteReportObject
        Dim Groupname As String = ""

        Dim al As New ArrayList

        Try
            If Not (InnerList Is Nothing) Then

                For Each favorite In InnerList
                    Try
                        If favorite.GroupName Is Nothing Then favorite.GroupName = "Default"
                        If favorite.GroupName.Trim = "" Then favorite.GroupName = "Default"
                        If ht.Item(favorite.GroupName) Is Nothing Then ht.Add(favorite.GroupName, favorite.GroupName)
                    Catch ex As Exception

                    End Try
                Next

                For Each Groupname In ht.Values
                    al.Add(Groupname)
                Next
            End If
        Catch ex As Exception

        Finally
            If Not ht Is Nothing Then ht.Clear()
            ht = Nothing
        End Try
        Return al
    End Function

    ''' <summary>
    ''' Rows are ordered by ordinal, not by list position, and the columns are created without a
    ''' type. Any failure, such as a duplicate ordinal, yields an empty table named Favorites.
    ''' </summary>
    Public Function GetDataTable() As DataTable
        Dim tbl As DataTable
        Dim slist As New SortedList
        Dim favorite As FavoriteReportObject
        Dim rw As DataRow

        Try
            If Not (InnerList Is Nothing) Then

                tbl = New DataTable("Favorites")
                tbl.Columns.Add(New DataColumn("GROUPNAME"))
                tbl.Columns.Add(New DataColumn("OWNERSHIPTYPE"))
                tbl.Columns.Add(New DataColumn("NAME"))
                tbl.Columns.Add(New DataColumn("PATH"))
                tbl.Columns.Add(New DataColumn("COMMENT"))
                tbl.Columns.Add(New DataColumn("ORDINAL"))

                For Each favorite In InnerList
                    slist.Add(favorite.Ordinal, favorite.Clone)
                Next

                For Each favorite In slist.Values

                    rw = tbl.NewRow
                    rw("GROUPNAME") = favorite.GroupName
                    rw("OWNERSHIPTYPE") = favorite.OwnershipType
                    rw("NAME") = favorite.ReportName
                    rw("PATH") = favorite.ReportPath
                    rw("COMMENT") = favorite.Comment
                    rw("ORDINAL") = favorite.Ordinal
                    tbl.Rows.Add(rw)
                Next
            Else
                tbl = New DataTable("Favorites")
            End If
        Catch ex As Exception
            tbl = New DataTable("Favorites")
        Finally

        End Try
        Return tbl
    End Function

    ''' <summary>
    ''' Returns the highest ordinal plus one. An empty list, or one with only negative ordinals,
    ''' gives 1, while SyncOrdinals numbers from 0.
    ''' </summary>
    Public Function GetNextOrdinal() As Integer
        Dim i As Integer = 0
        Dim favorite As FavoriteReportObject


        Try
            If Not (InnerList Is Nothing) Then
                For Each favorite In InnerList
                    If i < favorite.Ordinal Then i = favorite.Ordinal
                Next
                i += 1
            Else
                i = 0
            End If
        Catch ex As Exception
            i = 0
        Finally

        End Try
        Return i
    End Function

#End Region
End Class
