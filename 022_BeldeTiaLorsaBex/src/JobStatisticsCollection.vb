' Keeps JobStatistics objects in a typed list and flattens them into a DataTable for display. Add,
' Item, IndexOf and Remove wrap the inner list, and GetDataTable walks it in insertion order,
' copying each entry into one row.
Imports CRAdmin

Public Class JobStatisticsCollection
    Inherits CollectionBase

    Public Sub Add(ByVal Value As Object)
        MyBase.InnerList.Add(CType(Value, JobStatistics))
    End Sub

    Public Function Add(ByVal Value As JobStatistics) As JobStatistics
        MyBase.InnerList.Add(Value)
        Return Value
    End Function

    Public Function StatisticsCount() As Integer
        Return MyBase.InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As JobStatistics
        Get
            Return CType(MyBase.InnerList.Item(idx), JobStatistics)
        End Get
        Set(ByVal Value As JobStatistics)
            MyBase.InnerList.Item(idx) = Value
        End Set
    End Property

    Public Function ItemData(ByVal js As JobStatistics) As JobStatistics
        Dim idx As Integer
        idx = MyBase.InnerList.IndexOf(js)
        Return CType(MyBase.InnerList.Item(idx), JobStatistics)
    End Function

    Public Function IndexOf(ByVal js As JobStatistics) As Integer
        Dim idx As Integer
        idx = MyBase.InnerList.IndexOf(js)
        Return idx
    End Function

    Public Sub Remove(ByVal js As JobStatistics)
        MyBase.InnerList.Remove(js)
    End Sub

    ''' <summary>
    ''' Reads the item at Index, then removes the first entry equal to it; an out-of-range index
    ''' throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim js As JobStatistics

        js = CType(MyBase.InnerList.Item(Index), JobStatistics)
        If Not (js Is Nothing) Then
            MyBase.InnerList.Remove(js)
        End If
    End Sub


    ''' <summary>
    ''' Columns are created with names only, so each is a String column and every numeric, enum and
    ''' date value is stored as text; RecordsPerMinute and RunTime are not copied. An empty list
    ''' gives the nine columns and no rows.
    ''' </summary>
    Public Function GetDataTable() As DataTable
        Dim jsDt As New DataTable("JobStatistics")

        jsDt.Columns.Add(New DataColumn("JobName"))
        jsDt.Columns.Add(New DataColumn("JobObj"))
        jsDt.Columns.Add(New DataColumn("JobObjType"))
        jsDt.Columns.Add(New DataColumn("JobObjStatus"))
        jsDt.Columns.Add(New DataColumn("JobObjRecordCount"))
        jsDt.Columns.Add(New DataColumn("JobObjStartTime"))
        jsDt.Columns.Add(New DataColumn("JobObjCurTime"))
        jsDt.Columns.Add(New DataColumn("JobObjSecondsDiff"))
        jsDt.Columns.Add(New DataColumn("JobObjRecsPerSecond"))

        If Not (Me.InnerList Is Nothing) Then
            Dim jsDr As DataRow
            Dim jsStats As JobStatistics
            For Each jsStats In Me.InnerList
                jsDr = jsDt.NewRow
                jsDr("JobName") = jsStats.JobName
                jsDr("JobObj") = jsStats.ObjectName
                jsDr("JobObjType") = jsStats.ObjectType
                jsDr("JobObjStatus") = jsStats.ObjectStatus
                jsDr("JobObjRecordCount") = jsStats.RecordCount
                ' Formats with the current culture's default date pattern; an unset start time
                ' shows DateTime.MinValue.
                jsDr("JobObjStartTime") = jsStats.StartTime.ToString
                ' The current time is derived rather than stored: StartTime plus SecondsDiff
                ' seconds, so a start of 10:00:00 with SecondsDiff 90 gives 10:01:30.
                jsDr("JobObjCurTime") = jsStats.StartTime.AddSeconds(jsStats.SecondsDiff).ToString
                jsDr("JobObjSecondsDiff") = jsStats.SecondsDiff
                jsDr("JobObjRecsPerSecond") = jsStats.RecordsPerSecond

                jsDt.Rows.Add(jsDr)
            Next
        End If
        Return jsDt
    End Function
End Class
