' Keeps a queue of report jobs in a SQLite file and starts queued jobs on a timer, up to a set
' number at a time. Jobs live both in the JobQueue table and in the in-memory m_Queue. LoadQueue
' reads the Queued and Running rows into m_Queue, and WriteQueueData writes every item back using
' SQL that each item builds for itself. After StartQueueProcess, every timer pass does this:
' refresh running jobs, write, reload, start queued jobs, write again. StopQueueProcess stops the
' timer and does a final write. TraceLog writes a text trace, but only when a request file is
' present.
Option Strict On
Option Explicit On
Imports System.IO
Imports System.Data.SQLite
Imports System.Text


Namespace QueueManagement
Public Class QueueDataFunctions

    ''' <summary>
    ''' Database path, filled in by VerifyDBFileName; every database method calls that first, so the
    ''' path is never empty when a connection opens.
    ''' </summary>
    Private m_FileName As String
    ''' <summary>
    ''' In-memory job list. LoadQueue replaces it wholesale, the Queue setter can replace it, and
    ''' AddQueueJob creates it when it is Nothing; the timer pass and the public methods all read
    ''' it.
    ''' </summary>
    Private m_Queue As QueueDataCollection
    ''' <summary>
    ''' Text built by ProcessException; only LoadQueue failures set it.
    ''' </summary>
    Private m_LastError As String
    ''' <summary>
    ''' Highest number of jobs ProcessTheQueue lets run at once; the constructor guarantees it is at
    ''' least 2.
    ''' </summary>
    Private m_NumConcurrentJobs As Integer
    ''' <summary>
    ''' True only between StartQueueProcess and StopQueueProcess; the pass's Finally reads it to
    ''' decide whether to re-arm the timer.
    ''' </summary>
    Private m_RunFlag As Boolean = False
    ''' <summary>
    ''' Fires ProcessTheQueue every 10 seconds. System.Timers.Timer raises Elapsed on a thread-pool
    ''' thread, so a pass may run at the same time as calls made on other threads.
    ''' </summary>
    Private m_Timer As System.Timers.Timer

    ''' <summary>
    ''' Reads the concurrency limit, makes sure the database file exists and loads the queue; each
    ''' of these steps only logs its failures, so the object is always built, possibly with m_Queue
    ''' left as Nothing.
    ''' </summary>
    Public Sub New()
        Dim si As CRServerInit.CR.CRServerInitFile = Nothing
        m_Queue = Nothing
        m_NumConcurrentJobs = 5
        VerifyDBFileName()
        TraceLog("File = " & m_FileName)
        Try
            si = New CRServerInit.CR.CRServerInitFile
            Me.m_NumConcurrentJobs = si.ConfigSettings.NumberOfConcurrentRunningReports
        Catch ex As Exception

        Finally
            If si IsNot Nothing Then
                si.Cleanup()
                si = Nothing
            End If
            ' Runs whether or not the settings read worked. A failed read leaves the default of 5,
            ' and a setting of 0 or 1 is also raised to 5, so for example a configured 1 gives 5.
            If Me.m_NumConcurrentJobs <= 1 Then
                Me.m_NumConcurrentJobs = 5
            End If
        End Try
        TraceLog("Number of Concurrent Jobs = " & Me.m_NumConcurrentJobs.ToString)
        ' The table must exist before LoadQueue selects from it; on a fresh install this creates
        ' DSQUEUE.DB first.
        Try
            CreateQueueDatabaseIfNotExists()
        Catch ex As Exception
            TraceLog("ERROR: QueueDataFunctions Constructor on CreateQueueDatabaseIfNotExists: " & ex.Message)
        End Try

        Try
            LoadQueue()
        Catch ex As Exception
            TraceLog("ERROR: QueueDataFunctions Constructor on LoadQueue: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A replaced collection is not saved here; it reaches the database on the next WriteQueueData,
    ''' which runs during a timer pass or at stop.
    ''' </summary>
    Public Property Queue() As QueueDataCollection
        Get
            Return m_Queue
        End Get
        Set(ByVal value As QueueDataCollection)
            m_Queue = value
        End Set
    End Property

    ''' <summary>
    ''' Set only by ProcessException, so it reflects the most recent LoadQueue exception and is not
    ''' cleared on success.
    ''' </summary>
    Public ReadOnly Property LastError() As String
        Get
            Return m_LastError
        End Get
    End Property

    ''' <summary>
    ''' Shared so it can be used anywhere; it swallows every error, so tracing can never break the
    ''' caller. It writes to QUEUE_TRACE.LOG in the application base directory, and only when
    ''' TraceQueue.txt exists there.
    ''' </summary>
    Public Shared Sub TraceLog(ByVal sOutput As String)
        Dim oStream As FileStream = Nothing
        Dim NL As String = vbCrLf
        Dim sPath As String
        Dim sDate, fn As String
        Dim lMaxSize As Integer = 1000
        Dim str As StreamWriter = Nothing

        oStream = Nothing
        NL = vbCrLf

        Try
            sPath = AppDomain.CurrentDomain.BaseDirectory
            ' Guarantees a trailing backslash so the file names below can be appended directly.
            If sPath.Chars(sPath.Length - 1) <> "\" Then
                sPath = sPath & "\"
            End If

            'Do we have a special trace log request file?
            If IO.File.Exists(sPath & "TraceQueue.txt") = False Then
                ' Exit Try still runs the Finally, but no writer or stream exists yet, so nothing
                ' is closed.
                Exit Try
            End If
            Dim iCount As Integer = 0
            fn = sPath & "QUEUE_TRACE.LOG"
            If IO.File.Exists(fn) = False Then
                Try
                    oStream = New FileStream(fn, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                Catch ex As Exception
                    ' If the main log cannot be opened, for example because it is locked, the
                    ' fallback name is QUEUE_TRACE0 followed by the day, month and four-digit year
                    ' run together with no separators.
                    fn = sPath & "QUEUE_TRACE0" & Format(Now, "ddMMyyyy") & ".LOG"
                    oStream = Nothing
                End Try
            Else
                Try
                    oStream = New FileStream(fn, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
                Catch ex As Exception
                    fn = sPath & "QUEUE_TRACE0" & Format(Now, "ddMMyyyy") & ".LOG"
                    oStream = Nothing
                End Try
            End If

            ' For the fallback file, any old copy is deleted first, so a fallback log holds only
            ' the entries written since its most recent recreation.
            If oStream Is Nothing Then
                Try
                    If IO.File.Exists(fn) = True Then
                        IO.File.Delete(fn)
                    End If
                Catch ex As Exception

                End Try

                If IO.File.Exists(fn) = False Then
                    Try
                        oStream = New FileStream(fn, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
                    Catch ex As Exception

                    End Try
                Else
                    Try
                        oStream = New FileStream(fn, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
                    Catch ex As Exception

                    End Try
                End If
            End If

            If oStream Is Nothing = True Then
                Exit Try
            End If
            ' Prefixes each entry with the local short date and short time, so entries within the
            ' same minute carry the same stamp.
            sDate = Now.ToShortDateString & " " & Now.ToShortTimeString & ": "

            str = New StreamWriter(oStream)
            ' WriteLine already ends the line, and the added vbCrLf puts a blank line after every
            ' entry.
            str.WriteLine(sDate & sOutput & NL)
            str.Flush()

            oStream.Flush()

        Catch ex As Exception

        Finally
            If str IsNot Nothing Then
                str.Close()
                str = Nothing
            End If
            If oStream Is Nothing = False Then
                oStream.Close()
                oStream = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs one pass right away instead of waiting for the first 10-second tick, then arms the
    ''' timer.
    ''' </summary>
    Public Sub StartQueueProcess()
        Dim e As System.Timers.ElapsedEventArgs = Nothing
        ' The timer must exist before the direct ProcessTheQueue call, because that pass sets
        ' m_Timer.Enabled.
        m_Timer = New System.Timers.Timer
        m_Timer.Interval = 10000
        AddHandler m_Timer.Elapsed, AddressOf ProcessTheQueue
        TraceLog("Informational: Starting Queue Process...")
        Try
            LoadQueue()
            ' Called directly with a Nothing event argument; ProcessTheQueue never reads its
            ' arguments.
            ProcessTheQueue(Me, e)
        Catch ex As Exception
            TraceLog("ERROR in StartQueueProcess, InitialRunEx: " & ex.Message)
        End Try
        ' Set only after the first pass, so that pass's Finally does not enable the timer; the
        ' lines below do it.
        m_RunFlag = True
        m_Timer.Enabled = True
        m_Timer.Start()
        TraceLog("Informational: Timer Started")
    End Sub

    ''' <summary>
    ''' Called before StartQueueProcess, m_Timer is Nothing: the exception is logged, and no final
    ''' write happens.
    ''' </summary>
    Public Sub StopQueueProcess()
        TraceLog("Informational: Stopping Queue Process...")
        Try
            ' Clearing the flag first means a pass that is already running will not re-enable the
            ' timer in its Finally.
            m_RunFlag = False
            m_Timer.Enabled = False
            m_Timer.Stop()
            ' Saves the in-memory statuses, including those changed by the last pass, before the
            ' process stops.
            WriteQueueData()
        Catch ex As Exception
            TraceLog("ERROR in StopQueueProcess: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A single scheduling pass. The first write saves the status changes found by IsJobFinished.
    ''' The reload then picks up jobs added by other processes. Queued jobs are started in
    ''' collection order until the Running count reaches m_NumConcurrentJobs, and the second write
    ''' records the new states.
    ''' </summary>
    Private Sub ProcessTheQueue(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Dim iRunning As Integer = 0
        Dim bDBLocked As Boolean = False
        Dim oHT As Hashtable = Nothing
        Dim currQD As QueueData

        Try

            'Even though this is on a timer, we are potentially calling DB functions. We should avoid any
            'type of overlapping/resentrance
            m_Timer.Enabled = False
            ' The timer stays off for the whole pass and the Finally below turns it back on
            ' while m_RunFlag is set. The next interval is counted only after the pass ends.
            TraceLog("Informational: Entered ProcessTheQueue, Timer has been disabled")

            'Resync existing Queue data with current status (specifically, for direct execution and PID
            'running checks)
            If m_Queue IsNot Nothing Then
                If m_Queue.Count > 0 Then
                    ' Only Running items are checked, so Queued and finished items keep their
                    ' current status during this step.
                    For Each currQD In m_Queue
                        'We can only check on the "status" of a Running job. This will see if
                        'a native EXE is still running based on the PID
                        If currQD.Status = QueueData.QueueStatus.Running Then
                            currQD.IsJobFinished()
                        End If
                    Next

                    ' A False result or an exception counts as a locked database and blocks the
                    ' reload below, so the status changes just made are not overwritten by older
                    ' rows from the file.
                    Try
                        If WriteQueueData() = False Then
                            bDBLocked = True
                        End If
                    Catch ex As Exception
                        bDBLocked = True
                        TraceLog("ERROR: Resync existing Queue items (will continue on...)" & vbCrLf & ex.Message)
                    End Try
                End If
            End If

            TraceLog("Informational: Reloading the Queue data, DBLocked = " & bDBLocked.ToString)
            ' With bDBLocked set, this pass schedules from the current in-memory list instead of a
            ' fresh read.
            If bDBLocked = False Then
                'IF THE DATABASE CANNOT BE WRITE/LOCKED, THEN JUST SKIP THIS LOADQUEUE
                LoadQueue()
                '=============================================================================================
                TraceLog("Informational: LoadQueue has been called")
            End If

            If m_Queue IsNot Nothing Then
                TraceLog("Informational: " & m_Queue.Count.ToString & " items in the Queue")
            Else
                TraceLog("Informational: Queue is Nothing")
            End If

            If m_Queue IsNot Nothing Then
                If m_Queue.Count > 0 Then
                    'Get all the Running jobs and get it from the top of the queue item
                    For Each currQD In m_Queue
                        If currQD.Status = QueueData.QueueStatus.Running Then
                            iRunning += 1
                        End If
                    Next

                    ' Keys are upper-cased OriginalPath values, so paths that differ only in
                    ' letter case count as the same job. A second Running job with the same path
                    ' adds no key, so it is not an error.
                    oHT = New Hashtable
                    For Each currQD In m_Queue
                        If currQD.Status = QueueData.QueueStatus.Running Then
                            If oHT.Item(currQD.OriginalPath.ToUpper) Is Nothing Then
                                oHT.Add(currQD.OriginalPath.ToUpper, currQD.JobName)
                            End If
                        End If
                    Next

                    TraceLog("Informational: " & iRunning.ToString & " jobs are Running")
                    ' Example: with 3 Running, a limit of 5 and four Queued jobs with distinct
                    ' paths, the first two start, and the other two stay Queued until a later
                    ' pass. Once the limit is reached, the remaining Queued jobs are not checked
                    ' for duplicates.
                    For Each currQD In m_Queue
                        'Pull jobs that were Queued and initiate these
                        If currQD.Status = QueueData.QueueStatus.Queued Then
                            If iRunning < m_NumConcurrentJobs Then
                                ' oHT holds the jobs that were Running before this pass and each
                                ' job started in this loop, so each Queued job is checked against
                                ' all of those paths.
                                If oHT.Item(currQD.OriginalPath.ToUpper) Is Nothing Then
                                    ' Added before ExecuteJob, which may append a backslash to
                                    ' OriginalPath.
                                    oHT.Add(currQD.OriginalPath.ToUpper, currQD.JobName)
                                    TraceLog("Informational: Executing Job - " & currQD.JobName)
                                    currQD.ExecuteJob()
                                    iRunning += 1
                                Else
                                    ' A duplicate is marked Errored instead of waiting, so it
                                    ' leaves the Queued set and the next LoadQueue does not read
                                    ' it back.
                                    currQD.Status = QueueData.QueueStatus.Errored
                                    currQD.LastError = "Job is already running"
                                    TraceLog("WARNING: Found the same job already running; Job - " & currQD.JobName & _
                                             "; Original Path = " & currQD.OriginalPath)
                                End If
                            End If
                        End If
                    Next

                    'Write the updated data back to DB
                    Try
                        ' Persists the new Running and Errored states so that a later reload
                        ' reflects them.
                        If WriteQueueData() = False Then
                            bDBLocked = True
                        End If
                    Catch ex As Exception
                        TraceLog("ERROR: Writing Queue data back to the database (bottom of ProcessTheQueue)" & vbCrLf & ex.Message)
                        bDBLocked = True
                    End Try
                    '=========================================================================================
                End If
            End If
        Catch ex As Exception
            TraceLog("ERROR: Main Error Hander in ProcessTheQueue: " & vbCrLf & ex.Message)
        Finally
            ' This Finally starts the timer again after a pass only while m_RunFlag is set. On
            ' the first direct call from StartQueueProcess, StartQueueProcess enables it
            ' afterwards.
            If m_RunFlag Then
                m_Timer.Enabled = True
                TraceLog("Informational: Timer has been Enabled back to True")
            End If
            oHT = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Gives the job a fresh Id, adds it to m_Queue and inserts it using the SQL the job builds for
    ''' itself. A Nothing job is ignored, and every failure is swallowed here;
    ''' RunNonQueryInTransaction logs its own errors.
    ''' </summary>
    Public Sub AddQueueJob(ByVal qd As QueueData)
        Dim cn As SQLite.SQLiteConnection = Nothing
        Dim cmd As SQLite.SQLiteCommand = Nothing
        Dim ErrorsRet As String = ""
        Dim sSQL As String = ""
        Dim NL As String = vbCrLf
        Dim sError As String = ""
        Dim qID As QueueUniqueId = Nothing

        Try

            If qd Is Nothing = False Then
                If m_Queue Is Nothing Then
                    m_Queue = New QueueDataCollection()
                End If

                ' The Id comes from QueueUniqueId and is assigned before the SQL is built, because
                ' BuildSQL is called on the job afterwards.
                qID = New QueueUniqueId()
                qd.Id = qID.GetNextId
                qID.Cleanup()
                qID = Nothing

                If m_Queue Is Nothing = False Then
                    ' The job goes into memory before the database write, so if the insert fails
                    ' it is still in m_Queue, and the next WriteQueueData builds its SQL again.
                    m_Queue.Add(qd)

                    '================================================================================
                    'Update or Insert the data into the DB
                    VerifyDBFileName()

                    ' This same connection string appears in every database method, so a change to
                    ' the settings has to be made in each of them.
                    cn = New SQLiteConnection("Data Source=" & m_FileName & ";Cache Size=256000;Page Size=2048;Synchronous=Off")
                    cn.Open()

                    'Get the SQL to Update the Queue Job data
                    sError = qd.BuildSQL()

                    If sError Is Nothing = True Then
                        sError = ""
                    End If

                    ' When BuildSQL returns Nothing or blank text, nothing is sent, and the job
                    ' exists only in memory until a later write.
                    If sError.Trim <> "" Then
                        Try
                            RunNonQueryInTransaction(cn, sError, 30, ErrorsRet)

                        Catch ex As Exception

                        End Try
                    End If

                End If

            End If
        Catch ex As Exception

        Finally
            If cn Is Nothing = False Then
                cn.Close()
                Try
                    cn.Dispose()
                Catch ex2 As Exception
                Finally
                    cn = Nothing
                End Try
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds LastError from the message, the inner message in brackets, the caller's context text
    ''' and, after a blank line, the stack trace. A Nothing exception sets LastError to an empty
    ''' string.
    ''' </summary>
    Private Sub ProcessException(ByVal Ex As Exception, ByVal udf As String)
        Dim str As String = ""
        Dim NL As String = vbCrLf

        If Ex Is Nothing = False Then
            str = Ex.Message

            If Ex.InnerException Is Nothing = False Then
                str = str & NL & " [" & Ex.InnerException.Message & "]"
            End If

            If udf Is Nothing = False Then
                str = str & NL & udf
            End If

            If Ex.StackTrace Is Nothing = False Then
                str = str & NL & NL & Ex.StackTrace
            End If
        End If
        Me.m_LastError = str
    End Sub

    ''' <summary>
    ''' Replaces m_Queue with the Queued and Running rows from the database. It returns True
    ''' whenever m_Queue ends up non-Nothing.
    ''' </summary>
    Public Function LoadQueue() As Boolean
        Dim dt As DataTable = Nothing
        Dim ds As DataSet = Nothing
        Dim bAvailable As Boolean = True
        Dim cn As SQLiteConnection = Nothing
        Dim cmd As SQLiteCommand = Nothing
        Dim bOpen As Boolean = False
        Dim dataR As SQLiteDataReader = Nothing
        Dim bTryIt As Boolean = True
        Dim iRetry As Integer = 0

        Try
            VerifyDBFileName()
            TraceLog("Informational: In LoadQueue")

            cn = New SQLiteConnection("Data Source=" & m_FileName & ";Cache Size=256000;Page Size=2048;Synchronous=Off")
            ' Makes up to 10 open attempts with 500 ms sleeps between them, so it waits about 4.5
            ' seconds at most before giving up.
            While bTryIt = True
                Try
                    cn.Open()
                    bOpen = True
                    bTryIt = False
                Catch ex As Exception
                    bOpen = False
                    iRetry = iRetry + 1
                    If iRetry >= 10 Then
                        bTryIt = False
                    Else
                        Threading.Thread.Sleep(500)
                    End If
                End Try
            End While

            If cn Is Nothing = False Then
                TraceLog("Informational: Db State: " & cn.State.ToString)
            End If

            ' After 10 failed attempts the state is not Open, nothing is read, and m_Queue keeps
            ' its old contents. That is why the result can still be True, based on the previous
            ' list.
            If cn.State = ConnectionState.Open Then
                cmd = cn.CreateCommand
                ' Finished, errored and other rows stay in the table for history but never enter
                ' memory, so the scheduler only ever sees active jobs.
                cmd.CommandText = "SELECT * FROM JobQueue WHERE Status IN ('Queued', 'Running')"
                dataR = cmd.ExecuteReader
                If dataR Is Nothing = False Then
                    dt = New DataTable
                    dt.Load(dataR)
                    If dt Is Nothing = False Then
                        TraceLog("Informational: Rows returned - " & dt.Rows.Count.ToString)

                        ' A fresh collection is built, so items that are no longer Queued or
                        ' Running in the database drop out of memory.
                        m_Queue = Nothing
                        m_Queue = New QueueDataCollection
                        m_Queue.Load(dt)
                    Else
                        TraceLog("Informational: Rows returned - 0, DataTable is Nothing")
                    End If

                End If

            End If

        Catch ex As Exception
            ' Any read or load exception clears m_Queue, which makes the return value False and
            ' lets ProcessTheQueue log that the queue is Nothing.
            TraceLog("ERROR in LoadQueue Main Ex: " & ex.Message)
            ProcessException(ex, "In QueueDataFunctions.LoadQueue")
            bAvailable = False
            m_Queue = Nothing
        Finally
            dt = Nothing
            If m_Queue Is Nothing Then
                bAvailable = False
            Else
                bAvailable = True
            End If

            If dataR Is Nothing = False Then
                dataR.Close()
                dataR = Nothing
            End If

            If cmd Is Nothing = False Then
                cmd.Dispose()
                cmd = Nothing
            End If

            If cn Is Nothing = False Then
                cn.Close()
                Try
                    cn.Dispose()
                Catch ex As Exception
                Finally
                    cn = Nothing
                End Try
            End If
        End Try
        Return bAvailable
    End Function

    ''' <summary>
    ''' Returns the job history straight from the database, newest Id first, in a table named QUEUE.
    ''' A filter that is Nothing, blank or "*" means no filter. The result is Nothing on an
    ''' exception or when the connection never opens.
    ''' </summary>
    Public Function GetQueueDataTable(ByVal TypeFilter As String, ByVal UserFilter As String) As DataTable
        Dim dt2 As DataTable = Nothing
        Dim cn As SQLiteConnection = Nothing
        Dim cmd As SQLiteCommand = Nothing
        Dim dataR As SQLiteDataReader = Nothing
        Dim bTryIt As Boolean = True
        Dim bOpen As Boolean = False
        Dim iRetry As Integer = 0
        Dim sSelect As String = ""

        Try
            VerifyDBFileName()
            If TypeFilter Is Nothing = True Then TypeFilter = "*"
            If TypeFilter.Trim = "" Then TypeFilter = "*"
            If UserFilter Is Nothing = True Then UserFilter = "*"
            If UserFilter.Trim = "" Then UserFilter = "*"

            cn = New SQLiteConnection("Data Source=" & m_FileName & ";Cache Size=256000;Page Size=2048;Synchronous=Off")
            While bTryIt = True
                Try
                    cn.Open()
                    bOpen = True
                    bTryIt = False
                Catch ex As Exception
                    bOpen = False
                    iRetry = iRetry + 1
                    If iRetry >= 10 Then
                        bTryIt = False
                    Else
                        Threading.Thread.Sleep(500)
                    End If
                End Try
            End While

            If cn.State = ConnectionState.Open Then
                cmd = cn.CreateCommand

                sSelect = "SELECT "
                sSelect = sSelect & " ID, JobName, Status, PID, LastError, JobType, UserName, EXEName, CommandLineParams, OriginalPath, ExecutionPathName, ExecutionPath, EnteredQueueOn, ExecutedOn, FinishedOn, TimeOnQueueTicks, ExecutionTimeTicks"
                sSelect = sSelect & " FROM JobQueue"

                ' WHERE is added when either filter is present. The two conditions below are
                ' joined with AND only when both are present.
                If TypeFilter <> "*" Or UserFilter <> "*" Then
                    sSelect = sSelect & " WHERE "
                End If

                If TypeFilter.Trim <> "*" Then
                    'Add access type to SELECT
                    Dim sStatusList As String = ""
                    ' TypeFilter is a comma-separated list of statuses, and quotes around each
                    ' item are stripped before it is quoted again. For example, "Queued,
                    ' 'Running'" becomes Status IN ('Queued', 'Running').
                    For Each sItem As String In TypeFilter.Split(","c)
                        Dim sStatus As String = sItem.Trim.Trim("'"c)
                        If sStatusList <> "" Then
                            sStatusList = sStatusList & ", "
                        End If
                        sStatusList = sStatusList & StringPrep(sStatus, 50)
                    Next
                    sSelect = sSelect & " Status IN (" & sStatusList & ")"
                    'Add username
                    If UserFilter.Trim <> "*" Then
                        sSelect = sSelect & " AND "
                    End If
                End If

                ' The user name must match exactly, after being cut to 50 characters and quoted.
                If UserFilter.Trim <> "*" Then
                    sSelect = sSelect & " UserName = " & StringPrep(UserFilter, 50)
                End If

                sSelect = sSelect & " ORDER BY ID DESC"
                cmd.CommandText = sSelect
                dataR = cmd.ExecuteReader
                If dataR Is Nothing = False Then
                    dt2 = New DataTable
                    dt2.Load(dataR)
                    dt2.TableName = "QUEUE"
                End If
            End If

        Catch ex As Exception
            dt2 = Nothing
        Finally
            If dataR Is Nothing = False Then
                dataR.Close()
                dataR = Nothing
            End If

            If cmd Is Nothing = False Then
                cmd.Dispose()
                cmd = Nothing
            End If

            If cn Is Nothing = False Then
                cn.Close()
                Try
                    cn.Dispose()
                Catch ex As Exception
                Finally
                    cn = Nothing
                End Try
            End If
        End Try

        Return dt2
    End Function

    ''' <summary>
    ''' Turns a value into a quoted SQL literal. Nothing becomes an unquoted NULL. Otherwise the
    ''' value is cut to MaxLength and each single quote is doubled, so O'Neil becomes 'O''Neil'.
    ''' </summary>
    Private Function StringPrep(ByVal SqlValue As String, ByVal MaxLength As Integer) As String
        If SqlValue Is Nothing = True Then
            Return "NULL"
        End If
        ' The cut happens before quotes are doubled, so the returned literal can be longer than
        ' MaxLength.
        If SqlValue.Length > MaxLength Then
            SqlValue = SqlValue.Substring(0, MaxLength)
        End If
        Return "'" & SqlValue.Replace("'", "''") & "'"
    End Function

    ''' <summary>
    ''' Sends the SQL of every item in m_Queue as a single batch inside one transaction. It returns
    ''' True when there was nothing to write or the batch ran with no error. It returns False when
    ''' m_Queue is Nothing, the connection never opens or the batch fails; ProcessTheQueue treats
    ''' False as a locked database.
    ''' </summary>
    Private Function WriteQueueData() As Boolean
        Dim sError As String = ""
        Dim cn As SQLiteConnection = Nothing
        Dim cmd As SQLiteCommand = Nothing
        Dim NL As String = vbCrLf
        Dim strResult As String = ""
        Dim qd As QueueData = Nothing
        Dim sb As StringBuilder = New StringBuilder
        Dim aError As String = ""
        Dim rowsaff As Integer = -1
        Dim bWritten As Boolean = False
        Dim bTryIt As Boolean = True
        Dim bOpen As Boolean = False
        Dim iRetry As Integer = 0

        Try

            VerifyDBFileName()
            TraceLog("Informational: In WriteQueueData")

            If m_Queue Is Nothing = False Then
                cn = New SQLiteConnection("Data Source=" & m_FileName & ";Cache Size=256000;Page Size=2048;Synchronous=Off")
                ' Uses the same retry loop as LoadQueue: 10 attempts with 500 ms between them.
                While bTryIt = True
                    Try
                        cn.Open()
                        bOpen = True
                        bTryIt = False
                    Catch ex As Exception
                        bOpen = False
                        iRetry = iRetry + 1
                        If iRetry >= 10 Then
                            bTryIt = False
                        Else
                            Threading.Thread.Sleep(500)
                        End If
                    End Try
                End While

                If cn Is Nothing = False Then
                    TraceLog("Informational: Db State: " & cn.State.ToString)
                End If

                If cn.State = ConnectionState.Open Then

                    'Get the SQL to Update the Queue Job data
                    For Each qd In m_Queue
                        strResult = ""
                        strResult = qd.BuildSQL()
                        If strResult Is Nothing = True Then strResult = ""
                        If strResult.Trim <> "" Then
                            ' Each item's statement ends with a semicolon so that all of them run
                            ' as one multi-statement command. Items whose SQL is blank are left
                            ' out.
                            sb.Append(strResult & ";")
                        End If
                    Next

                    strResult = ""
                    strResult = sb.ToString
                    If strResult Is Nothing = True Then strResult = ""
                    ' An empty batch counts as written, so a queue whose items build no SQL still
                    ' returns True.
                    bWritten = (strResult.Trim = "")
                    If strResult.Trim <> "" Then
                        Try
                            rowsaff = RunNonQueryInTransaction(cn, strResult, 30, aError)
                            TraceLog("Informational - Rows Affected: " & rowsaff.ToString)
                            ' RunNonQueryInTransaction sets aError to Nothing on success and to
                            ' the exception message on failure.
                            bWritten = (aError Is Nothing)
                        Catch ex As Exception
                            TraceLog("ERROR: WriteQueueData RunNonQueryInTransaction Ex: " & ex.Message)
                        End Try
                    End If

                End If

            End If

        Catch ex As Exception
            TraceLog("ERROR in WriteQueueData Main Ex: " & ex.Message)
        Finally

            If cn Is Nothing = False Then
                cn.Close()
                Try
                    cn.Dispose()
                Catch ex As Exception
                Finally
                    cn = Nothing
                End Try
            End If
        End Try
        Return bWritten
    End Function

    ''' <summary>
    ''' Deletes finished history rows. A row is removed when its FinishedOn is earlier than now
    ''' minus KeepNumDays and its status is neither Running nor Queued. Nothing runs while m_Queue
    ''' is Nothing, and errors are only logged.
    ''' </summary>
    Public Function CleanQueueData(ByVal KeepNumDays As Integer) As Boolean
        Dim cn As SQLiteConnection = Nothing
        Dim cmd As SQLiteCommand = Nothing
        Dim sError As String = ""
        Dim dtKeepDateTime As DateTime

        Try
            VerifyDBFileName()
            If m_Queue Is Nothing = False Then
                cn = New SQLiteConnection("Data Source=" & m_FileName & ";Cache Size=256000;Page Size=2048;Synchronous=Off")
                cn.Open()

                Try
                    'First, smash the data in the DB
                    KeepNumDays = (KeepNumDays * -1)
                    ' The day count is negated so that DateAdd goes back in time. For example, 30
                    ' gives a cutoff 30 days ago, and 0 removes every finished row older than now.
                    dtKeepDateTime = DateAdd(DateInterval.Day, KeepNumDays, Now)
                    cmd = cn.CreateCommand
                    sError = ""
                    ' The cutoff is written as "yyyy-MM-dd HH:mm:ss" text, so the comparison is
                    ' made against FinishedOn in that form.
                    sError = sError & "DELETE FROM JobQueue WHERE (FinishedOn < '" & Format(dtKeepDateTime, "yyyy-MM-dd HH:mm:ss") & "') "
                    sError = sError & "AND Status NOT IN ('Running', 'Queued')"
                    cmd.CommandText = sError
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    TraceLog("ERROR in CleanQueueData Ex: " & ex.Message)
                Finally
                    If cmd Is Nothing = False Then
                        cmd.Dispose()
                        cmd = Nothing
                    End If
                End Try
            End If

        Catch ex As Exception
            TraceLog("ERROR in CleanQueueData Main Ex: " & ex.Message)
        Finally
            If cn Is Nothing = False Then
                cn.Close()
                Try
                    cn.Dispose()
                Catch ex As Exception
                Finally
                    cn = Nothing
                End Try
            End If
        End Try

    End Function

    ''' <summary>
    ''' Runs one command text on an open connection the caller owns, and does not close it. It
    ''' returns the ExecuteNonQuery row count, or -1 when there is no connection or the command
    ''' failed before producing a count. Errors is Nothing on success and holds the exception
    ''' message on failure.
    ''' </summary>
    Public Function RunNonQueryInTransaction(ByVal SQLConn As SQLiteConnection, ByVal SqlQuery As String, ByVal iTimeout As Integer, ByRef Errors As String) As Integer
        Dim warnings As String = ""
        Dim vd As String = ""
        Dim iret As Integer = -1
        Dim cmd As SQLiteCommand = Nothing
        Dim tr As SQLiteTransaction = Nothing

        ' Errors is cleared first, so a Nothing value afterwards reliably means that no exception
        ' occurred.
        Errors = Nothing
        Try

            If SQLConn Is Nothing = False Then

                cmd = SQLConn.CreateCommand
                If cmd Is Nothing = False Then
                    'Add Transaction Start
                    tr = SQLConn.BeginTransaction()
                    cmd.Transaction = tr
                    cmd.CommandText = SqlQuery
                    cmd.CommandTimeout = iTimeout
                    ' With several statements separated by semicolons, all of them run under the
                    ' one transaction, and the commit below makes them permanent together.
                    iret = cmd.ExecuteNonQuery
                    'Add Transaction Commit to end above Command Text
                    tr.Commit()
                End If

            End If
        Catch ex As Exception
            If cmd Is Nothing = False Then
                cmd.Dispose()
            End If
            cmd = Nothing
            Errors = ex.Message
            TraceLog("ERROR in RunNonQueryInTransaction Ex: " & Errors)
        Finally
            If cmd Is Nothing = False Then
                cmd.Dispose()
            End If
            cmd = Nothing
        End Try
        Return iret
    End Function

    ''' <summary>
    ''' Reads from memory rather than the database, so it shows the state as of the last load or
    ''' pass, and it returns Nothing when no queue is loaded.
    ''' </summary>
    Public Function GetLiveDataTable(ByVal RunningOnly As Boolean) As DataTable
        Dim dt As DataTable = Nothing

        If m_Queue Is Nothing = False Then
            dt = m_Queue.GetDataTable(RunningOnly)
        End If

        Return dt
    End Function

    ''' <summary>
    ''' Creates the JobQueue table and its indexes, but only when the database file is missing; an
    ''' existing file is never checked or changed.
    ''' </summary>
    Private Sub CreateQueueDatabaseIfNotExists()
        Dim sError As String = ""
        Dim cn As SQLiteConnection = Nothing
        Dim cmd As SQLiteCommand = Nothing
        Dim aError As String = ""
        Dim NL As String = vbCrLf

        VerifyDBFileName()

        If IO.File.Exists(m_FileName) = False Then
            TraceLog("DSQUEUE file is being created")
            'DB doesn't exist, so create it
            Try
                cn = New SQLiteConnection("Data Source=" & m_FileName & ";Cache Size=256000;Page Size=2048;Synchronous=Off")
                ' Opening a SQLite connection to a missing file creates an empty database file, so
                ' the file exists from here on.
                cn.Open()

                ' Each statement has its own Try, so a failure in one is logged and the later
                ' statements still run. The columns here are the ones GetQueueDataTable selects by
                ' name.
                Try
                    sError = ""
                    sError = sError & "CREATE TABLE JobQueue (" & NL
                    sError = sError & "ID                  integer  PRIMARY KEY NOT NULL UNIQUE," & NL
                    sError = sError & "JobName             varchar(256)," & NL
                    sError = sError & "JobType             varchar(50)," & NL
                    sError = sError & "UserName            varchar(50)," & NL
                    sError = sError & "EXEName             varchar(256)," & NL
                    sError = sError & "CommandLineParams   varchar(256)," & NL
                    sError = sError & "OriginalPath        varchar(1024)," & NL
                    sError = sError & "ExecutionPath       varchar(1024)," & NL
                    sError = sError & "ExecutionPathName   varchar(256)," & NL
                    sError = sError & "PID                 integer," & NL
                    sError = sError & "Status              varchar(50)," & NL
                    sError = sError & "EnteredQueueOn      date," & NL
                    sError = sError & "ExecutedOn          date," & NL
                    sError = sError & "FinishedOn          date," & NL
                    sError = sError & "TimeOnQueueTicks    integer," & NL
                    sError = sError & "ExecutionTimeTicks  integer," & NL
                    sError = sError & "LastError           varchar(1024)" & NL
                    sError = sError & ")"
                    cmd = cn.CreateCommand
                    cmd.CommandText = sError
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    TraceLog("ERROR: " & ex.Message)
                Finally
                    If cmd Is Nothing = False Then
                        cmd.Dispose()
                        cmd = Nothing
                    End If
                End Try

                Try
                    sError = ""
                    ' FinishedOn, Status and UserName are the columns that CleanQueueData,
                    ' LoadQueue and the GetQueueDataTable filters search on.
                    sError = sError & "CREATE INDEX JobQueue_FinishedOn_idx" & NL
                    sError = sError & "  ON JobQueue" & NL
                    sError = sError & "  (FinishedOn)"
                    cmd = cn.CreateCommand
                    cmd.CommandText = sError
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    TraceLog("ERROR: " & ex.Message)
                Finally
                    If cmd Is Nothing = False Then
                        cmd.Dispose()
                        cmd = Nothing
                    End If
                End Try

                Try
                    sError = ""
                    sError = sError & "CREATE UNIQUE INDEX JobQueue_ID_idx" & NL
                    sError = sError & "  ON JobQueue" & NL
                    sError = sError & "  (ID)"
                    cmd = cn.CreateCommand
                    cmd.CommandText = sError
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    TraceLog("ERROR: " & ex.Message)
                Finally
                    If cmd Is Nothing = False Then
                        cmd.Dispose()
                        cmd = Nothing
                    End If
                End Try

                Try
                    sError = ""
                    sError = sError & "CREATE INDEX JobQueue_Status_idx" & NL
                    sError = sError & "  ON JobQueue" & NL
                    sError = sError & "  (Status)"
                    cmd = cn.CreateCommand
                    cmd.CommandText = sError
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    TraceLog("ERROR: " & ex.Message)
                Finally
                    If cmd Is Nothing = False Then
                        cmd.Dispose()
                        cmd = Nothing
                    End If
                End Try

                Try
                    sError = ""
                    sError = sError & "CREATE INDEX JobQueue_UserName_idx" & NL
                    sError = sError & "  ON JobQueue" & NL
                    sError = sError & "  (UserName)"
                    cmd = cn.CreateCommand
                    cmd.CommandText = sError
                    cmd.ExecuteNonQuery()

                Catch ex As Exception
                    TraceLog("ERROR: " & ex.Message)
                Finally
                    If cmd Is Nothing = False Then
                        cmd.Dispose()
                        cmd = Nothing
                    End If
                End Try


            Catch ex As Exception
                TraceLog("MainEx ERROR: " & ex.Message)
            Finally
                If cn Is Nothing = False Then
                    cn.Close()
                    Try
                        cn.Dispose()
                    Catch ex As Exception
                    Finally
                        cn = Nothing
                    End Try
                End If
            End Try

        Else
            TraceLog("DSQUEUE file exists")
        End If


    End Sub

    ''' <summary>
    ''' Sets the default path, DSQUEUE.DB in the application base directory with a trailing
    ''' backslash ensured, only while m_FileName is Nothing or blank; a path that is already set is
    ''' kept.
    ''' </summary>
    Public Sub VerifyDBFileName()
        Dim strPath As String = ""

        If m_FileName Is Nothing Then m_FileName = ""
        If m_FileName.Trim = "" Then
            strPath = AppDomain.CurrentDomain.BaseDirectory
            If strPath.Chars(strPath.Length - 1) <> "\" Then
                strPath = strPath & "\"
            End If

            m_FileName = strPath & "DSQUEUE.DB"
        End If

    End Sub

End Class
End Namespace
