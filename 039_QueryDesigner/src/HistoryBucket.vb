' Keeps an ordered list of history buckets, each tying a year label and a column ordinal to a
' date, and can fill in dates that were never set. HistoryBuckets is a list built on
' CollectionBase, and its XmlInclude attribute lets XML serialization handle its HistoryBucket
' elements. Lookups and removals by year and column scan the whole list, and GuessEmptyBuckets
' derives missing dates from the nearest later bucket that has a date.
Imports System.Xml.Serialization
<Serializable()> _
Public Class HistoryBucket
    Public Year As String
    Public ColumnOrdinal As Integer
    ''' <summary>
    ''' A DateCode in year 1, such as an unassigned DateTime, is what GuessEmptyBuckets treats as an
    ''' empty bucket.
    ''' </summary>
    Public DateCode As DateTime
End Class


<Serializable()> _
<XmlInclude(GetType(HistoryBucket))> _
Public Class HistoryBuckets
    Inherits CollectionBase

    ''' <summary>
    ''' Accepts any object but casts it first, so a value that is not a HistoryBucket throws
    ''' InvalidCastException and nothing is added.
    ''' </summary>
    Public Overloads Sub Add(ByVal Value As Object)
        InnerList.Add(CType(Value, HistoryBucket))
    End Sub

    ''' <summary>
    ''' Returns the same instance it stored, so the caller can keep working with the added bucket.
    ''' </summary>
    Public Overloads Function Add(ByVal Value As HistoryBucket) As HistoryBucket
        InnerList.Add(Value)
        Return Value
    End Function

    Public Overloads Sub Add(ByVal Year As String, ByVal ColumnOrdinal As Integer, ByVal HistoryDate As DateTime)
        Dim NewHB As New HistoryBucket
        NewHB.Year = Year
        NewHB.ColumnOrdinal = ColumnOrdinal
        NewHB.DateCode = HistoryDate
        InnerList.Add(NewHB)
    End Sub

    ''' <summary>
    ''' Walks from the last bucket to the first, carrying the most recent date seen; with monthly
    ''' grouping, buckets [empty, empty, March] become [January, February, March]. Empty buckets
    ''' after the last dated one stay empty because no date has been carried yet.
    ''' </summary>
    Public Sub GuessEmptyBuckets(ByVal GroupType As ForecastDefinition.GroupedIntoTypes)
        Dim I As Integer = 0
        Dim HB As HistoryBucket = Nothing
        Dim HistoryDate As DateTime

        HB = Nothing
        For I = Me.InnerList.Count - 1 To 0 Step -1
            HB = CType(Me.InnerList(I), HistoryBucket)
            ' Only a year-1 bucket with a carried date is filled, and the filled date becomes the
            ' new carried date, so a run of empty buckets steps back one period each.
            If HB.DateCode.Year = 1 AndAlso HistoryDate.Year <> 1 Then
                Select Case GroupType
                    Case ForecastDefinition.GroupedIntoTypes.DailyBuckets
                        HB.DateCode = HistoryDate.AddDays(-1)
                        HistoryDate = HB.DateCode
                    Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                        HB.DateCode = HistoryDate.AddDays(-7)
                        HistoryDate = HB.DateCode
                    Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
                        HB.DateCode = HistoryDate.AddMonths(-1)
                        HistoryDate = HB.DateCode
                    Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                        HB.DateCode = HistoryDate.AddMonths(-3)
                        HistoryDate = HB.DateCode
                    Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
                        HB.DateCode = HistoryDate.AddYears(-1)
                        HistoryDate = HB.DateCode
                End Select
            Else
                ' A dated bucket resets the carried date, while an empty bucket with nothing
                ' carried leaves it in year 1.
                HistoryDate = HB.DateCode
            End If
        Next
    End Sub

    Public Function BucketCount() As Integer
        Return InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As HistoryBucket
        Get
            Return CType(InnerList(idx), HistoryBucket)
        End Get
        Set(ByVal Value As HistoryBucket)
            InnerList(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' Scans every bucket and keeps the last match, so with duplicate year and column pairs the
    ''' later entry is returned; no match returns Nothing.
    ''' </summary>
    Public Function ItemData(ByVal Year As String, ByVal ColumnOrdinal As Integer) As HistoryBucket
        Dim HB As HistoryBucket = Nothing
        Dim I As Integer = -1

        For Each HB In InnerList
            If HB.Year = Year And HB.ColumnOrdinal = ColumnOrdinal Then
                I = InnerList.IndexOf(HB)
            End If
        Next
        If I < 0 Then Return Nothing
        HB = CType(InnerList(I), HistoryBucket)
        Return HB
    End Function

    Public Overloads Sub Remove(ByVal hb As HistoryBucket)
        InnerList.Remove(hb)
    End Sub
    ''' <summary>
    ''' Removes at most one bucket, the last one matching the year and column, and does nothing when
    ''' none match.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Year As String, ByVal ColumnOrdinal As Integer)
        Dim HB As HistoryBucket = Nothing
        Dim I As Integer = -1

        For Each HB In InnerList
            If HB.Year = Year And HB.ColumnOrdinal = ColumnOrdinal Then
                I = InnerList.IndexOf(HB)
            End If
        Next
        If I >= 0 Then
            HB = CType(InnerList(I), HistoryBucket)
            If Not HB Is Nothing Then InnerList.Remove(HB)
        End If
    End Sub

    ''' <summary>
    ''' An index outside the list throws from the inner list, and a slot holding Nothing is left in
    ''' place.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Index As Integer)
        Dim HB As HistoryBucket = Nothing
        HB = CType(InnerList(Index), HistoryBucket)
        If Not HB Is Nothing Then InnerList.RemoveAt(Index)
    End Sub
End Class
