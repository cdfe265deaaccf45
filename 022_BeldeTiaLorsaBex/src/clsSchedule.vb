' Defines one schedule's settings as public fields, and a holder that pairs a schedule with its
' job name and scheduler path.
Imports CRAdmin.CRAdmin

Public Class SchedulerObject
    Public SchedulerPath As String = ""
    Public JobName As String = ""
    Public SchedulerObj As Schedule = Nothing


End Class

Public Class Schedule
    Public ScheduleId As Integer = -1
    Public ScheduledBy As String = ""
    Public JobName As String = ""
    Public JobPath As String = ""
    Public JobParameters As String = ""
    Public JobType As String = "DATASET"
    ''' <summary>
    ''' IsAlert is a String, so CBool(False) is stored as the text "False".
    ''' </summary>
    Public IsAlert As String = CBool(False)
    ''' <summary>
    ''' Date fields set to Nothing start at Date.MinValue, and txtMinutes below starts at 0.
    ''' </summary>
    Public LastRan As Date = Nothing
    Public NextRun As Date = Nothing

    Public rdoPublishToZENTAVIO As Boolean = False
    Public rdoOn As Boolean = False
    Public cboOnDate As Date = Nothing
    Public rdoLastDayOfEachMonth As Boolean = False
    Public rdoEvery As Boolean = False
    Public lstDays As String = ""
    Public txtMinutes As Integer = Nothing
    Public rdoFrequency As Boolean = False
    Public rdoBetween As Boolean = False
    Public txtBetweenFrom As DateTime = Nothing
    Public txtBetweenTo As Date = Nothing
    Public txtRunAt As Date = Nothing
    Public rdoExpireOn As Boolean = False
    Public rdoExpireOnDate As Date = Nothing
    Public rdoExpireOnTime As Date = Nothing
    Public rdoHoldFlag As Boolean = False
End Class
