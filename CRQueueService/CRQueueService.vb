''' <summary>
''' Runs the job queue (DSQUEUE.DB beside the exe): QueueDataFunctions starts the queued jobs, at
''' most NumberOfConcurrentRunningReports at a time, each at the least busy execution location.
''' </summary>
Public Class CRQueueService
    Inherits System.ServiceProcess.ServiceBase

    Private m_Queue As CRAdmin.QueueManagement.QueueDataFunctions

    Public Sub New()
        MyBase.New()
        ' The name 025's control panel starts and stops.
        Me.ServiceName = If(IntPtr.Size = 8, "BlueSky Queue Mgmt 64-bit", "BlueSky Queue Mgmt 32-bit")
    End Sub

    <MTAThread()> _
    Shared Sub Main()
        System.ServiceProcess.ServiceBase.Run(New System.ServiceProcess.ServiceBase() {New CRQueueService})
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)
        m_Queue = New CRAdmin.QueueManagement.QueueDataFunctions
        m_Queue.StartQueueProcess()
    End Sub

    Protected Overrides Sub OnStop()
        If m_Queue IsNot Nothing Then
            m_Queue.StopQueueProcess()
            m_Queue = Nothing
        End If
    End Sub
End Class
