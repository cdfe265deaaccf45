Imports System.Diagnostics
Imports System.Threading

''' <summary>
''' Runs the due jobs of one schedule file (the scheduler service keeps one per application
''' domain): a timer checks every IntervalSeconds, reloads the file every seventh check, and starts
''' a job whose NextRun falls in the current minute.
''' </summary>
Public Class CRSchedulerProcess
    Private sf As CRSchedulerFunctions
    Private m_FileName As String
    Private s As CRScheduler
    Private m_Schedule As CRSchedulerCollection
    Private m_Command As String = ""
    Private m_CommandLineArgs As String = ""
    Private m_LastError As String = ""
    Private m_StopFlag As String = False
    Private m_State As New TimerState
    Private m_IntervalSeconds As Integer = 58000
    Private m_FileReloadRotation As Integer = 7
    Private m_ServerWaitTime As Integer

    Public Sub New(ByVal filename As String, ByVal WaitTime As String)
        MyBase.New()
        m_FileName = filename
        m_Schedule = Nothing
        m_ServerWaitTime = CInt(WaitTime)
    End Sub

    Public Property IntervalSeconds() As Integer
        Get
            Return CInt(m_IntervalSeconds / 1000)
        End Get
        Set(ByVal Value As Integer)
            m_IntervalSeconds = Value * 1000
            If (Not m_State Is Nothing) AndAlso (Not m_State.tmr Is Nothing) Then
                m_State.tmr.Change(1000, m_IntervalSeconds)
            End If
        End Set
    End Property

    Public Property StopTimer() As Boolean
        Get
            Return CBool(m_StopFlag)
        End Get
        Set(ByVal Value As Boolean)
            m_StopFlag = CStr(Value)
            If CBool(m_StopFlag) Then
                If Not m_State Is Nothing Then
                    If Not m_State.tmr Is Nothing Then
                        m_State.tmr.Dispose()
                    End If
                    m_State.tmr = Nothing
                    m_State.counter = 0
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LastError() As String
        Get
            Return m_LastError
        End Get
    End Property

    Public ReadOnly Property Schedule() As CRSchedulerCollection
        Get
            Return m_Schedule
        End Get
    End Property

    Private Sub LoadSchedule()
        If Not (m_Schedule Is Nothing) Then
            m_Schedule.Clear()
            m_Schedule = Nothing
        End If
        sf = New CRSchedulerFunctions(m_FileName, m_ServerWaitTime)
        If (Not sf Is Nothing) Then
            sf.LoadSchedule()
            m_Schedule = sf.Schedule
            sf.Cleanup()
        End If
        sf = Nothing
        If Not (m_Schedule Is Nothing) Then
            For Each s In m_Schedule
                s.CalculateNextRun(Date.Now)
            Next
        End If
    End Sub

    Public Sub StartTimer()
        Dim tc As New TimerCallback(AddressOf CheckStatus)
        LoadSchedule()
        Dim tmr As New Timer(tc, m_State, m_IntervalSeconds, m_IntervalSeconds)
        If m_State Is Nothing Then
            m_State = New TimerState
        End If
        m_State.tmr = tmr
        m_State.counter = 0
    End Sub

    '---timer callback method---
    Private Sub CheckStatus(ByVal state As Object)
        If CBool(m_StopFlag) Then Exit Sub
        If Not (m_State Is Nothing) Then
            m_State.counter = m_State.counter + 1
            If m_State.counter >= m_FileReloadRotation Then
                m_State.counter = 0
                LoadSchedule()
            End If
        End If
        Dim Tm As DateTime = Date.Now
        If Not (m_Schedule Is Nothing) Then
            For Each s In m_Schedule
                If Tm.Year = s.NextRun.Year AndAlso Tm.Month = s.NextRun.Month AndAlso Tm.Day = s.NextRun.Day AndAlso Tm.Hour = s.NextRun.Hour AndAlso Tm.Minute = s.NextRun.Minute Then
                    m_Command = ""
                    s.LastRan = Now
                    s.CalculateNextRun(Now.AddMinutes(2))
                    ' The run and the next run go back to the file, where the reload finds them.
                    sf = New CRSchedulerFunctions(m_FileName, m_ServerWaitTime)
                    sf.UpdateRunTimes(s)
                    sf = Nothing
                    If Not (s.JobPath Is Nothing) Then
                        'Run the job
                        m_Command = s.JobPath
                        m_CommandLineArgs = s.JobParameters
                        Try
                            RunNoWait()
                        Catch ex As Exception
                            m_LastError = s.FormatException(ex)
                            CRScheduler.TraceLog(m_LastError)
                        End Try
                    End If
                End If
            Next
        End If
    End Sub

    Public Function RunNoWait() As Boolean
        Dim result As Boolean = True
        Dim myProcess As Process
        Try
            myProcess = New Process
            ' Job paths are written with '\' (a workbook's BuildSSOlapDatasets.exe): a program started from such a path on Mono
            ' takes the wrong folder for its own, and cannot load what lies beside it.
            myProcess.StartInfo.FileName = m_Command.Replace("\"c, IO.Path.DirectorySeparatorChar)
            myProcess.StartInfo.Arguments = m_CommandLineArgs
            myProcess.StartInfo.UseShellExecute = True
            myProcess.Start()
        Catch e As Exception
            result = False
            Throw New Exception("An error occurred running " & m_Command & " " & m_CommandLineArgs, e)
        Finally
            myProcess = Nothing
        End Try
        Return result
    End Function

End Class
Public Class TimerState
    Public counter As Integer = 0
    Public tmr As Timer
End Class

<Serializable()> _
Public Class CRSchedulerObject
    Public SchedulerPath As String = ""
    Public JobName As String = ""
    Public SchedulerObj As CRScheduler = Nothing
End Class
