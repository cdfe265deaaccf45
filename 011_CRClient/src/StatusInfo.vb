''' <summary>
''' Holds one job's name, status, type and dates; unset dates equal Date.MinValue.
''' </summary>
Public Class StatusInfo
	Public JobName As String = ""
	Public JobStatus As String = ""
	Public JobType As String = ""
	Public StartDate As Date = Nothing
	Public EndDate As Date = Nothing
End Class
