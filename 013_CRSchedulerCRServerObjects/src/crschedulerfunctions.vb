' Keeps a collection of scheduled jobs as XML in a single file, and each public change runs a full
' load, modify and write cycle on it. Reads and writes both go through GetLockedFileHandle, which
' opens the file with no sharing and retries once a second on I/O conflicts until the timeout, so
' processes sharing the file take turns. The stream field and m_Schedule hold state for one call
' only: the changing methods clear m_Schedule, and Cleanup in Finally releases the lock. Failures
' come back as return values, with the detail in LastError, and not as exceptions.
Option Explicit On 

Imports System
Imports System.IO
Imports System.Xml.Serialization
Imports System.Threading

Public Class CRSchedulerFunctions

    'Property Fields
    Private m_Filename As String
    ''' <summary>
    ''' Filled by LoadSchedule or by CreateNew and read by WriteScheduleFile, so a write always
    ''' saves whatever collection was last loaded or set here.
    ''' </summary>
    Private m_Schedule As CRSchedulerCollection
    ''' <summary>
    ''' Counts retry attempts, and each one sleeps about one second, so it is roughly the number of
    ''' seconds spent waiting for a locked file.
    ''' </summary>
    Private m_FileTimeout As Integer
    Private m_LastError As String

    ''' <summary>
    ''' The one stream used for both reading and writing; GetLockedFileHandle opens it and Cleanup
    ''' closes it, so only one open handle exists at a time.
    ''' </summary>
    Private infile_stream As FileStream

    ''' <summary>
    ''' Timeouts below 30 are raised to 30; for example, 10 becomes 30, which allows 31 failed
    ''' attempts before GetLockedFileHandle gives up.
    ''' </summary>
    Public Sub New(ByVal filename As String, FileTimeout As Integer)
        m_Filename = filename
        m_Schedule = Nothing
        If FileTimeout < 30 Then
            m_FileTimeout = 30
        Else
            m_FileTimeout = FileTimeout
        End If
    End Sub
    ''' <summary>
    ''' Leaves the filename unset and the timeout at zero.
    ''' </summary>
    Public Sub New()


    End Sub
    ''' <summary>
    ''' Safe to call repeatedly; it is called before each open and in each Finally so the exclusive
    ''' lock never outlives an operation.
    ''' </summary>
    Public Sub Cleanup()
        If Not infile_stream Is Nothing Then
            infile_stream.Close()
            infile_stream = Nothing
        End If

    End Sub
    Public ReadOnly Property LastError() As String
        Get
            LastError = m_LastError
        End Get
    End Property
    ''' <summary>
    ''' Builds the text as the message, then the inner exception message in brackets on a new line,
    ''' then a blank line and the stack trace, with CR LF as the line break.
    ''' </summary>
    Private Function ParseException(ByVal Ex As Exception) As String
        Dim result As String, NL As String
        NL = vbCr & vbLf
        result = ""
        If Not Ex Is Nothing Then
            If Not Ex.Message Is Nothing Then result = Ex.Message
            If Not Ex.InnerException Is Nothing Then
                result += NL & " [" & Ex.InnerException.Message & "]"
            End If
            If Not Ex.StackTrace Is Nothing Then
                result += NL & NL & Ex.StackTrace
            End If
        End If
        ParseException = result

    End Function

    ''' <summary>
    ''' Returns "OK" or error text; only exceptions also copy that text into LastError.
    ''' </summary>
    Public Function CreateNew() As String
        Dim result As String

        result = "OK"
        m_LastError = ""
        Try
            m_Schedule = New CRSchedulerCollection
            If Not WriteScheduleFile() Then
                result = "Error Creating file"
            End If
            Cleanup()
            ' Success is judged by the return value of WriteScheduleFile and by whether the file
            ' now exists. An existing file is overwritten with an empty
            ' schedule.
            If Not File.Exists(m_Filename) Then
                result = "Error Creating file"
            End If
        Catch Ex As Exception
            result = ParseException(Ex)
            m_LastError = result
        Finally
            Cleanup()
        End Try
        CreateNew = result

    End Function

    Public ReadOnly Property Filename() As String
        Get
            Filename = m_Filename
        End Get
    End Property
    Public ReadOnly Property FileTimeout() As Integer
        Get
            FileTimeout = m_FileTimeout
        End Get
    End Property

    Public Property Schedule() As CRSchedulerCollection
        Get
            Schedule = m_Schedule
        End Get
        Set(ByVal Value As CRSchedulerCollection)
            m_Schedule = Value
        End Set
    End Property

    ''' <summary>
    ''' Later checks overwrite earlier ones, so when several options are set the last one wins, e.g.
    ''' rdoOn and rdoFrequency with txtMinutes 15 gives "Every 15 Minutes". The result is empty when
    ''' no option is set, and rdoBetween only counts together with rdoFrequency.
    ''' </summary>
    Function BuildScheduleString(ByVal js As CRScheduler) As String
        BuildScheduleString = ""

        If js.rdoOn Then BuildScheduleString = "On " & js.cboOnDate.ToShortDateString() & " at " & js.txtRunAt.ToShortTimeString
        If js.rdoLastDayOfEachMonth Then BuildScheduleString = "On the Last Day of Each Month at " & js.txtRunAt.ToShortTimeString()
        If js.rdoEvery Then BuildScheduleString = "On every " & js.lstDays & " at " & js.txtRunAt.ToShortTimeString()
        If js.rdoFrequency Then
            BuildScheduleString = "Every " & CStr(js.txtMinutes) & " Minutes"
            If js.rdoBetween Then BuildScheduleString = BuildScheduleString & " Between " & js.txtBetweenFrom.ToShortTimeString() & " and " & js.txtBetweenTo.ToShortTimeString()
        End If
        Return BuildScheduleString
    End Function

    Public Function AddScheduleRecord(ByVal js As CRScheduler) As Boolean
        Dim result As Boolean
        'js = Schedule we are adding 
        result = True

        m_LastError = ""
        Try
            ' Removing by job name first makes an add act as a replace; the result is ignored
            ' because the remove returns False when the file does not exist yet, which is normal
            ' for a first add.
            RemoveScheduleRecord(js.JobName)
            If File.Exists(m_Filename) Then
                If Not LoadSchedule() Then
                    m_LastError = "Access Denied accessing " & m_Filename
                    Return False
                End If
            Else
                'if there is no scheduler file yet, then the load will fail and m_schedule will be null, so just go with a new collection instead..
                m_Schedule = New CRSchedulerCollection
            End If

            ' A successful LoadSchedule leaves m_Schedule set, so this is false only if an earlier
            ' step fails without returning.
            If Not m_Schedule Is Nothing Then
                m_Schedule.Add(js)
                If Not WriteScheduleFile() Then result = False
                ' Dropped so the next call has to reload and never writes a stale copy over
                ' another process's changes.
                m_Schedule = Nothing
            End If
        Catch Ex As Exception
            result = False
            m_LastError = ParseException(Ex)
        Finally
            Cleanup()
        End Try
        AddScheduleRecord = result

    End Function
    ''' <summary>
    ''' The file is rewritten even when no entry matches the name.
    ''' </summary>
    Public Function RemoveScheduleRecord(ByVal JobName As String) As Boolean
        Dim result As Boolean
        result = True
        m_LastError = ""
        Try
            If File.Exists(m_Filename) Then
                If Not LoadSchedule() Then
                    m_LastError = "Access Denied accessing " & m_Filename
                    Return False
                End If
            Else
                m_LastError = "File does not exist " & m_Filename
                Return False
            End If

            If Not m_Schedule Is Nothing Then
                m_Schedule.Remove(JobName)
                If Not WriteScheduleFile() Then result = False
                m_Schedule = Nothing
            End If
        Catch Ex As Exception
            result = False
            m_LastError = ParseException(Ex)
        Finally
            Cleanup()
        End Try
        RemoveScheduleRecord = result
    End Function
    ''' <summary>
    ''' Narrows the match to name, job type and scheduled-by; it otherwise follows the same load,
    ''' remove, write steps as the name-only overload.
    ''' </summary>
    Public Function RemoveScheduleRecord(ByVal JobName As String, ByVal JobType As String, ByVal ScheduledBy As String) As Boolean
        Dim result As Boolean
        result = True
        m_LastError = ""
        Try
            If File.Exists(m_Filename) Then
                If Not LoadSchedule() Then
                    m_LastError = "Access Denied accessing " & m_Filename
                    Return False
                End If
            Else
                m_LastError = "File does not exist " & m_Filename
                Return False
            End If

            If Not m_Schedule Is Nothing Then
                m_Schedule.Remove(JobName, JobType, ScheduledBy)
                If Not WriteScheduleFile() Then result = False
                m_Schedule = Nothing
            End If
        Catch Ex As Exception
            result = False
            m_LastError = ParseException(Ex)
        Finally
            Cleanup()
        End Try
        RemoveScheduleRecord = result
    End Function
    ''' <summary>
    ''' Writes LastRan and NextRun of js back to the file's entry with the same job name, job type
    ''' and scheduled-by. Returns False when the file or the entry is not there.
    ''' </summary>
    Public Function UpdateRunTimes(ByVal js As CRScheduler) As Boolean
        Dim result As Boolean = False
        Dim x As Integer
        m_LastError = ""
        Try
            If LoadSchedule() Then
                x = m_Schedule.IndexOf(js.JobName, js.JobType, js.ScheduledBy)
                ' When no entry matches, the file is not rewritten and the result stays False.
                If x >= 0 Then
                    m_Schedule.Item(x).LastRan = js.LastRan
                    m_Schedule.Item(x).NextRun = js.NextRun
                    result = WriteScheduleFile()
                End If
                m_Schedule = Nothing
            End If
        Catch Ex As Exception
            result = False
            m_LastError = ParseException(Ex)
        Finally
            Cleanup()
        End Try
        Return result
    End Function

    ''' <summary>
    ''' On success the read stream is left open and still holds the exclusive lock;
    ''' WriteScheduleFile closes it before writing, but a caller that only loads must call Cleanup.
    ''' </summary>
    Public Function LoadSchedule() As Boolean
        LoadSchedule = True
        m_Schedule = Nothing
        m_LastError = ""
        Cleanup()
        If Not File.Exists(m_Filename) Then
            Return False
        End If
        Try
            ' When the handle cannot be got, m_Schedule stays Nothing and the Finally block turns
            ' the result into False.
            If GetLockedFileHandle(FileMode.Open, FileAccess.Read) Then
                If Not infile_stream Is Nothing Then
                    Dim Xsp As New XmlSerializer(GetType(CRSchedulerCollection))
                    m_Schedule = Xsp.Deserialize(infile_stream)
                    LoadSchedule = True
                Else
                    LoadSchedule = False
                End If
            End If
        Catch Ex As Exception
            m_LastError = ParseException(Ex)
            LoadSchedule = False
            m_Schedule = Nothing
            Cleanup()
        Finally
            ' The final result depends only on whether a collection was read, whatever was set
            ' earlier in this call.
            If m_Schedule Is Nothing Then
                LoadSchedule = False
                Cleanup()
            Else
                LoadSchedule = True
            End If
        End Try

    End Function

    Private Function WriteScheduleFile() As Boolean
        WriteScheduleFile = False
        m_LastError = ""
        Try
            ' Releases the read lock left by LoadSchedule; otherwise the exclusive open below
            ' would clash with this object's own stream.
            Cleanup()
            ' FileMode.Create truncates the file, so the whole collection replaces the old
            ' contents.
            If GetLockedFileHandle(FileMode.Create, FileAccess.Write) Then
                Dim Xsp As New XmlSerializer(GetType(CRSchedulerCollection))
                Xsp.Serialize(infile_stream, m_Schedule)
                WriteScheduleFile = True
            Else
                WriteScheduleFile = False
            End If
        Catch Ex As Exception
            m_LastError = ParseException(Ex)
            WriteScheduleFile = False
        Finally
            Cleanup()
        End Try

    End Function
    ''' <summary>
    ''' Returns True with infile_stream open and unshared, or False with it Nothing and LastError
    ''' set for errors that cannot be retried.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As Boolean
        Dim retrying As Boolean = True
        Dim result As Boolean = False

        Dim counter As Integer = 0
        While retrying
            Try
                infile_stream = New FileStream(m_Filename, fm, fa, FileShare.None)
                result = True
                retrying = False
            Catch Ex As Exception
                infile_stream = Nothing
                ' Only sharing and lock conflicts are worth another attempt.
                retrying = TypeOf Ex Is IOException AndAlso Not TypeOf Ex Is DirectoryNotFoundException AndAlso Not TypeOf Ex Is FileNotFoundException
                If Not retrying Then m_LastError = ParseException(Ex)
            Finally
                ' Each failed attempt sleeps one second, including a final one that cannot be
                ' retried; with a timeout of 30, the 31st failure ends the loop.
                If result = False Then
                    counter = counter + 1
                    Thread.Sleep(1000)
                    If counter > m_FileTimeout Then
                        retrying = False
                    End If
                Else
                    retrying = False
                End If
            End Try
        End While
        ' Covers the case where the loop ends without opening the stream.
        If infile_stream Is Nothing Then
            result = False
        End If
        Return result
    End Function

End Class
