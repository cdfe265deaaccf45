''' <summary>
''' Records progress for one object of a job: record counts, rates, elapsed seconds, status and
''' start time, with a request status the constructor sets to Success.
''' </summary>
Public Class JobStatistics
    Public Enum JobStatisticsRequestStatusTypes
        Success
        [Error]
    End Enum

    Public RequestStatus As JobStatisticsRequestStatusTypes
    Public RequestMessage As String
    Public JobName As String = ""
    Public ObjectName As String = ""
    Public ObjectType As String = ""
    Public RecordCount As Long = 0
    Public RecordsPerSecond As Long = 0
    Public RecordsPerMinute As Integer = 0
    Public SecondsDiff As Long = 0
    Public ObjectStatus As JobStatus.JobStatusTypes = JobStatus.JobStatusTypes.Ready
    ''' <summary>
    ''' Nothing here is DateTime.MinValue, which JobStatisticsCollection.GetDataTable shows as the
    ''' start time until a caller sets it.
    ''' </summary>
    Public StartTime As DateTime = Nothing
    Public RunTime As String = ""

    Public Sub New()
        RequestStatus = JobStatisticsRequestStatusTypes.Success
        RequestMessage = ""
    End Sub
End Class
