''' <summary>
''' Describes one job or batch: its name, path, status as enum and as text, process ID and run
''' window, plus a request status the constructor sets to Success.
''' </summary>
Public Class JobStatus
    Public Enum JobTypes
        Job
        Batch
    End Enum

    Public Enum JobStatusTypes
        Finished
        Running
        Aborted
        Stopped
        Ready
        NotCompiled
    End Enum

    Public Enum JobStatusRequestStatusTypes
        Success
        [Error]
    End Enum

    Public RequestStatus As JobStatusRequestStatusTypes
    Public RequestMessage As String
    Public JobName As String = ""
    Public JobType As JobTypes = JobTypes.Job
    ''' <summary>
    ''' A new status starts as NotCompiled, which is also what JobStatusCollection.ItemData returns
    ''' for a name it does not hold.
    ''' </summary>
    Public JobStatus As JobStatusTypes = JobStatusTypes.NotCompiled
    Public JobStatusString As String = ""
    Public ProcessID As String = "0"
    Public RunFromDateTime As DateTime = Nothing
    Public RunToDateTime As DateTime = Nothing
    Public JobPath As String = ""

    Public Sub New()
        RequestStatus = JobStatusRequestStatusTypes.Success
        RequestMessage = ""
    End Sub
End Class
