' Holds one queued job's settings, paths, process id, status and timings, and runs that job.
' ExecuteJob picks an execution folder from the configured job locations. When that folder differs
' from the original one, it copies the job's files into a timestamped cache folder there. It then
' starts the executable hidden and records its PID. IsJobFinished is polled until the process is
' gone, at which point result files are copied back, the cache is removed and the job is marked
' Finished. CalculateTicks turns the timestamps into queue and run durations, BuildSQL renders the
' state as one REPLACE row, and TraceLog writes diagnostics only when a marker file is present.
Imports System.IO
Imports System.Runtime.Serialization

Namespace QueueManagement
  ''' <summary>
  ''' Marked Serializable and implementing ISerializable, so the formatter calls GetObjectData and
  ''' the (info, context) constructor instead of copying fields itself; both must be kept in step
  ''' whenever a field is added.
  ''' </summary>
  <Serializable()> _
  Public Class QueueData
    Implements ISerializable

    ''' <summary>
    ''' Constructors start a job at Queued, ExecuteJob moves it to Running or Errored, and
    ''' IsJobFinished moves it to Finished, or to Errored on an unexpected failure. Serialization
    ''' stores the integer value, so member order must stay fixed; BuildSQL stores the name, so
    ''' renaming a member changes the stored text.
    ''' </summary>
    Public Enum QueueStatus
      Queued
      Running
      Finished
      Errored
    End Enum

    ''' <summary>
    ''' Row key written first by BuildSQL; it stays 0 unless set through Id, since the job-creating
    ''' constructor does not assign it.
    ''' </summary>
    Private m_Id As Integer = 0
    Private m_JobName As String = ""
    Private m_JobType As String = ""
    Private m_Username As String = ""
    Private m_ExeName As String = ""
    Private m_CommandLineParameters As String = ""
    ''' <summary>
    ''' Folder the job's files live in. ExecuteJob gives it a trailing backslash and copies from it,
    ''' and CopyJobBackToOriginalLocation copies results back into it.
    ''' </summary>
    Private m_OriginalPath As String
    ''' <summary>
    ''' Folder the process is actually started from: either the original folder or a Cache subfolder
    ''' under the least busy location. Comparing it with m_OriginalPath is how the copy-back step
    ''' decides whether there is a cache to empty.
    ''' </summary>
    Private m_ExecutionPath As String
    ''' <summary>
    ''' Label of the chosen location, or "Default" when the original folder is used.
    ''' </summary>
    Private m_ExecutionPathName As String
    ''' <summary>
    ''' Id of the started process; IsJobFinished finds the process again only through this number.
    ''' </summary>
    Private m_PID As Integer = 0
    Private m_Status As QueueStatus = QueueStatus.Queued
    ''' <summary>
    ''' DateTime cannot be null, so Nothing here is DateTime.MinValue; CalculateTicks treats that
    ''' value as "not yet happened".
    ''' </summary>
    Private m_EnteredQueueOn As DateTime = Nothing
    Private m_ExecutedOn As DateTime = Nothing
    Private m_FinishedOn As DateTime = Nothing
    ''' <summary>
    ''' Durations in TimeSpan ticks of 100 ns each, recomputed by CalculateTicks from the
    ''' timestamps.
    ''' </summary>
    Private m_TimeOnQueueTicks As Long = 0
    Private m_ExecutionTimeTicks As Long = 0
    ''' <summary>
    ''' Last failure text; set by ExecuteJob, IsJobFinished and CalculateTicks, and written into the
    ''' row by BuildSQL capped at 1024 characters.
    ''' </summary>
    Private m_LastError As String

    ''' <summary>
    ''' Gives the four path and error strings empty values so later string handling starts from "";
    ''' the other fields keep their initializers, including MinValue timestamps and Queued status.
    ''' </summary>
    Public Sub New()

      m_OriginalPath = ""
      m_ExecutionPath = ""
      m_ExecutionPathName = ""
      m_LastError = ""

    End Sub

    ''' <summary>
    ''' Creates a fresh queue entry: the job is Queued and EnteredQueueOn is stamped with the
    ''' current local time. The execution path, PID, run timestamps and durations are reset so
    ''' ExecuteJob can fill them later.
    ''' </summary>
    Public Sub New(ByVal sJobName As String, ByVal sJobType As String, ByVal sUserName As String, ByVal sExeName As String, ByVal sCommandLineParams As String, ByVal sOriginalPath As String)

      m_JobName = sJobName
      m_JobType = sJobType
      m_Username = sUserName
      m_ExeName = sExeName
      m_CommandLineParameters = sCommandLineParams
      m_OriginalPath = sOriginalPath
      m_ExecutionPath = ""
      m_ExecutionPathName = ""
      m_PID = 0
      m_Status = QueueStatus.Queued
      m_EnteredQueueOn = Now()
      m_ExecutedOn = Nothing
      m_FinishedOn = Nothing
      m_TimeOnQueueTicks = 0
      m_ExecutionTimeTicks = 0
      m_LastError = ""

    End Sub

    ''' <summary>
    ''' Each field is read in its own Try, so a missing or wrongly typed entry falls back to the
    ''' same default the constructors use instead of failing the whole object. This lets streams
    ''' written without some of these names still load.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)

      Try
        m_Id = CType(info.GetValue("m_Id", GetType(Int32)), Int32)
      Catch ex As Exception
        m_Id = 0
      End Try

      Try
        m_JobName = CType(info.GetValue("m_JobName", GetType(String)), String)
      Catch ex As Exception
        m_JobName = ""
      End Try

      Try
        m_JobType = CType(info.GetValue("m_JobType", GetType(String)), String)
      Catch ex As Exception
        m_JobType = ""
      End Try

      Try
        m_Username = CType(info.GetValue("m_Username", GetType(String)), String)
      Catch ex As Exception
        m_Username = ""
      End Try

      Try
        m_ExeName = CType(info.GetValue("m_ExeName", GetType(String)), String)
      Catch ex As Exception
        m_ExeName = ""
      End Try

      Try
        m_CommandLineParameters = CType(info.GetValue("m_CommandLineParameters", GetType(String)), String)
      Catch ex As Exception
        m_CommandLineParameters = ""
      End Try

      Try
        m_OriginalPath = CType(info.GetValue("m_OriginalPath", GetType(String)), String)
      Catch ex As Exception
        m_OriginalPath = ""
      End Try

      Try
        m_ExecutionPath = CType(info.GetValue("m_ExecutionPath", GetType(String)), String)
      Catch ex As Exception
        m_ExecutionPath = ""
      End Try

      Try
        m_ExecutionPathName = CType(info.GetValue("m_ExecutionPathName", GetType(String)), String)
      Catch ex As Exception
        m_ExecutionPathName = ""
      End Try

      Try
        m_PID = CType(info.GetValue("m_PID", GetType(Int32)), Int32)
      Catch ex As Exception
        m_PID = 0
      End Try

      Try
        m_Status = New QueueStatus
        ' Status is stored as Int32 and cast back; the cast does not check the range, so an
        ' integer with no matching member yields an unnamed enum value.
        m_Status = CType(info.GetValue("m_Status", GetType(Int32)), QueueStatus)
      Catch ex As Exception
        m_Status = QueueStatus.Queued
      End Try

      Try
        m_EnteredQueueOn = CType(info.GetValue("m_EnteredQueueOn", GetType(DateTime)), DateTime)
      Catch ex As Exception
        m_EnteredQueueOn = Nothing
      End Try

      Try
        m_ExecutedOn = CType(info.GetValue("m_ExecutedOn", GetType(DateTime)), DateTime)
      Catch ex As Exception
        m_ExecutedOn = Nothing
      End Try

      Try
        m_FinishedOn = CType(info.GetValue("m_FinishedOn", GetType(DateTime)), DateTime)
      Catch ex As Exception
        m_FinishedOn = Nothing
      End Try

      Try
        m_TimeOnQueueTicks = CType(info.GetValue("m_TimeOnQueueTicks", GetType(Int64)), Int64)
      Catch ex As Exception
        m_TimeOnQueueTicks = 0
      End Try

      Try
        m_ExecutionTimeTicks = CType(info.GetValue("m_ExecutionTimeTicks", GetType(Int64)), Int64)
      Catch ex As Exception
        m_ExecutionTimeTicks = 0
      End Try

      Try
        m_LastError = CType(info.GetValue("m_LastError", GetType(String)), String)
      Catch ex As Exception
        m_LastError = ""
      End Try

    End Sub

    ''' <summary>
    ''' Writes every field under its own field name; these names must match the strings read in the
    ''' deserialization constructor, or that field silently reverts to its default on load.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData

      info.AddValue("m_Id", m_Id)
      info.AddValue("m_JobName", m_JobName)
      info.AddValue("m_JobType", m_JobType)
      info.AddValue("m_Username", m_Username)
      info.AddValue("m_ExeName", m_ExeName)
      info.AddValue("m_CommandLineParameters", m_CommandLineParameters)
      info.AddValue("m_OriginalPath", m_OriginalPath)
      info.AddValue("m_ExecutionPath", m_ExecutionPath)
      info.AddValue("m_ExecutionPathName", m_ExecutionPathName)
      info.AddValue("m_PID", m_PID)
      ' Stored as its integer value rather than as the enum type, matching the Int32 read on load.
      info.AddValue("m_Status", CInt(m_Status))
      info.AddValue("m_EnteredQueueOn", m_EnteredQueueOn)
      info.AddValue("m_ExecutedOn", m_ExecutedOn)
      info.AddValue("m_FinishedOn", m_FinishedOn)
      info.AddValue("m_TimeOnQueueTicks", m_TimeOnQueueTicks)
      info.AddValue("m_ExecutionTimeTicks", m_ExecutionTimeTicks)
      info.AddValue("m_LastError", m_LastError)

    End Sub

    Public Property Id() As Integer
      Get
        Return m_Id
      End Get
      Set(ByVal Value As Integer)
        m_Id = Value
      End Set
    End Property

    Public Property JobName() As String
      Get
        Return m_JobName
      End Get
      Set(ByVal Value As String)
        m_JobName = Value
      End Set
    End Property

    Public Property JobType() As String
      Get
        Return m_JobType
      End Get
      Set(ByVal Value As String)
        m_JobType = Value
      End Set
    End Property

    Public Property Username() As String
      Get
        Return m_Username
      End Get
      Set(ByVal Value As String)
        m_Username = Value
      End Set
    End Property

    Public Property ExeName() As String
      Get
        Return m_ExeName
      End Get
      Set(ByVal Value As String)
        m_ExeName = Value
      End Set
    End Property

    Public Property CommandLineParameters() As String
      Get
        Return m_CommandLineParameters
      End Get
      Set(ByVal Value As String)
        m_CommandLineParameters = Value
      End Set
    End Property

    Public Property OriginalPath() As String
      Get
        Return m_OriginalPath
      End Get
      Set(ByVal Value As String)
        m_OriginalPath = Value
      End Set
    End Property

    Public Property ExecutionPath() As String
      Get
        Return m_ExecutionPath
      End Get
      Set(ByVal Value As String)
        m_ExecutionPath = Value
      End Set
    End Property

    Public Property ExecutionPathName() As String
      Get
        Return m_ExecutionPathName
      End Get
      Set(ByVal Value As String)
        m_ExecutionPathName = Value
      End Set
    End Property

    Public Property PID() As Integer
      Get
        Return m_PID
      End Get
      Set(ByVal Value As Integer)
        m_PID = Value
      End Set
    End Property

    Public Property Status() As QueueStatus
      Get
        Return m_Status
      End Get
      Set(ByVal Value As QueueStatus)
        m_Status = Value
      End Set
    End Property

    Public Property EnteredQueueOn() As DateTime
      Get
        Return m_EnteredQueueOn
      End Get
      Set(ByVal Value As DateTime)
        m_EnteredQueueOn = Value
      End Set
    End Property

    Public Property ExecutedOn() As DateTime
      Get
        Return m_ExecutedOn
      End Get
      Set(ByVal Value As DateTime)
        m_ExecutedOn = Value
      End Set
    End Property

    Public Property FinishedOn() As DateTime
      Get
        Return m_FinishedOn
      End Get
      Set(ByVal Value As DateTime)
        m_FinishedOn = Value
      End Set
    End Property

    ''' <summary>
    ''' Settable directly, but the next CalculateTicks call overwrites it from the timestamps; the
    ''' same holds for ExecutionTimeTicks.
    ''' </summary>
    Public Property TimeOnQueueTicks() As Long
      Get
        Return m_TimeOnQueueTicks
      End Get
      Set(ByVal Value As Long)
        m_TimeOnQueueTicks = Value
      End Set
    End Property

    Public Property ExecutionTimeTicks() As Long
      Get
        Return m_ExecutionTimeTicks
      End Get
      Set(ByVal Value As Long)
        m_ExecutionTimeTicks = Value
      End Set
    End Property

    Public Property LastError() As String
      Get
        Return m_LastError
      End Get
      Set(ByVal Value As String)
        m_LastError = Value
      End Set
    End Property

    ''' <summary>
    ''' Derives each duration only when both of its endpoints are set (not MinValue), otherwise it
    ''' is 0. Example: entered 10:00:00, executed 10:00:05 and finished 10:01:05 give
    ''' TimeOnQueueTicks 50,000,000 and ExecutionTimeTicks 600,000,000. Called after each status
    ''' change in ExecuteJob and IsJobFinished; an exception only records a message in m_LastError.
    ''' </summary>
    Public Sub CalculateTicks()

      Try

        Dim oTimeSpan As TimeSpan
        If m_EnteredQueueOn <> Nothing And m_ExecutedOn <> Nothing Then
          oTimeSpan = m_ExecutedOn.Subtract(m_EnteredQueueOn)
          If Not IsNothing(oTimeSpan) Then
            m_TimeOnQueueTicks = oTimeSpan.Ticks
          End If
        Else
          ' A job that has not started reports 0 queue time, not the time elapsed so far.
          m_TimeOnQueueTicks = 0
        End If

        If m_ExecutedOn <> Nothing And m_FinishedOn <> Nothing Then
          oTimeSpan = m_FinishedOn.Subtract(m_ExecutedOn)
          If Not IsNothing(oTimeSpan) Then
            m_ExecutionTimeTicks = oTimeSpan.Ticks
          End If
        Else
          ' While the job runs, FinishedOn is MinValue, so execution time stays 0 until
          ' IsJobFinished stamps FinishedOn.
          m_ExecutionTimeTicks = 0
        End If

      Catch ex As Exception

        m_LastError = "CalculateTicks: " & ex.Message

      End Try

    End Sub

    ''' <summary>
    ''' Returns True once the process has started, or False with Status Errored and the message in
    ''' LastError. The order of steps matters: choose the folder, add trailing backslashes to both
    ''' paths, prepare the cache copy, then start. The launch path is built by plain concatenation
    ''' of m_ExecutionPath and m_ExeName.
    ''' </summary>
    Public Function ExecuteJob() As Boolean

      Dim sCopyFile As String = ""
      Dim oLocations As Global.CRAdmin.CRAdmin.JobExecutionLocationFunctions = Nothing
      Dim sLastError As String
      Dim oProcess As Process
      Dim sFullPath As String
      Dim sFullExeName As String
      Dim sLine As String
      Dim bCopiedFromExecDir As Boolean
      Dim sSearchLocation As String
      Dim saCopyFiles() As String
      Dim bReturnStatus As Boolean
      Dim sProgram As String

      bCopiedFromExecDir = False

      'Initialize strings
      sSearchLocation = ""
      sFullPath = ""
      sFullExeName = ""
      sLine = vbNewLine
      sLastError = ""
      sProgram = ""

      'Expect success to the end
      ' If not, we'll flag this with a false
      bReturnStatus = True

      Try

        Try

          TraceLog("Informational: In QueueData.ExecuteJob")
          '
          ' NOTE: Since BuildSSOLapDatasets is a very long process,
          '       it is done directly from the BuildSSOLapDatasets folder
          '       and if that Server is busy, too bad!
          '       Performance was the most important design direction
          '       for JobManager.
          '
          Try
            TraceLog("     Getting Exec Locations")
            'Load the job execution locations
            oLocations = New Global.CRAdmin.CRAdmin.JobExecutionLocationFunctions
            ' A False from LoadLocations, an empty list and an exception all leave an empty
            ' execution path, which the check further down turns into the original folder.
            If oLocations.LoadLocations Then
              If oLocations.Locations.Count > 0 Then
                'Find out which path has the fewest jobs in it (if any)
                'This tells us where to execute the job from
                m_ExecutionPath = oLocations.GetLeastBusyLocation(sSearchLocation)
                ' m_ExecutionPathName takes whatever sSearchLocation holds after
                ' GetLeastBusyLocation returns.
                m_ExecutionPathName = sSearchLocation
                If m_ExecutionPath Is Nothing Then
                  TraceLog("     Least busy path: Nothing")
                Else
                  TraceLog("     Least busy path: [" & m_ExecutionPath & "]")
                End If
              Else
                m_ExecutionPath = ""
                m_ExecutionPathName = ""
                TraceLog("     Load Locations Count is 0, Execution Path is empty")
              End If
            Else
              m_ExecutionPath = ""
              m_ExecutionPathName = ""
              TraceLog("     Load Locations returned False, Execution Path is empty")
            End If

          Catch ex As Exception
            m_ExecutionPath = ""
            m_ExecutionPathName = ""
            TraceLog("     Load Locations EXCEPTION, Execution Path is empty" & vbNewLine & "     " & ex.Message)
          Finally
            If Not oLocations Is Nothing Then
              ' Runs in Finally so the locations object is cleaned up whether loading succeeded,
              ' found nothing, or threw.
              oLocations.Cleanup()
            End If
            oLocations = Nothing
          End Try

          ' GetLeastBusyLocation may have returned Nothing, as logged above; this normalisation
          ' must come before Trim is called.
          If m_ExecutionPath Is Nothing Then m_ExecutionPath = ""
          'Revert to Original Path if none found earlier
          If m_ExecutionPath.Trim = "" Then
            ' Falls back to the job's own folder; the name "Default" marks that no configured
            ' location was used.
            m_ExecutionPath = m_OriginalPath
            m_ExecutionPathName = "Default"
            sSearchLocation = "Default"
            If m_OriginalPath Is Nothing Then
              TraceLog("     Defaulting to original path: NOTHING")
            Else
              TraceLog("     Defaulting to original path: [" & m_OriginalPath & "]")
            End If
          End If

          'Make sure the default execute path ends in \
          If m_ExecutionPath Is Nothing Then m_ExecutionPath = ""
          If m_OriginalPath Is Nothing Then m_OriginalPath = ""
          ' The trailing backslash is required because file names are appended directly: C:\Jobs
          ' plus Run.exe would otherwise give C:\JobsRun.exe. An empty path stays empty, so the
          ' exe is then started by bare name.
          If m_ExecutionPath.Length > 0 Then
            If m_ExecutionPath.Chars(m_ExecutionPath.Length - 1) <> "\" Then
              m_ExecutionPath = m_ExecutionPath & "\"
            End If
          End If

          If m_OriginalPath.Length > 0 Then
            If m_OriginalPath.Chars(m_OriginalPath.Length - 1) <> "\" Then
              m_OriginalPath = m_OriginalPath & "\"
            End If
          End If

          TraceLog("          ExecutionPath = [" & m_ExecutionPath & "]" & vbNewLine & _
                   "          Orig Path = [" & m_OriginalPath & "]")

          'Get the executable name
          sProgram = m_ExeName.ToUpper

          'Determine if we have a BuildSSOlapDatasets job
          If sProgram = "BUILDSSOLAPDATASETS.EXE" Then
            'Do not copy the EXE. Just update the execution path and pass 
            'control to the launch code
            m_ExecutionPath = m_OriginalPath
            ' The test is on the upper-cased exe name, so any casing of that file name matches.
            ' The job then runs in place with no cache folder, and the later copy-back does
            ' nothing because the two paths are equal.
            TraceLog("          NOTE: Running from the Original location (BuildSSOlapDatasets detected)" & m_OriginalPath)
          ElseIf m_ExecutionPath.Trim.ToUpper <> m_OriginalPath.Trim.ToUpper Then
            'We are executing at a seperate path on the drive
            'Create our temp execution directory
            Try
              ' The folder name is the job name followed by the 14 digits of the format string,
              ' down to the second. Location D:\Exec\ and job Nightly give D:\Exec\Cache\Nightly,
              ' then those digits, then a backslash; two runs of one job within the same second
              ' share a folder.
              m_ExecutionPath = m_ExecutionPath & "Cache\" & m_JobName & Format(Now, "yyyyMMddHHmmss") & "\"
              TraceLog("     Creating directory: [" & m_ExecutionPath & "]")
              IO.Directory.CreateDirectory(m_ExecutionPath)
              TraceLog("     Directory created: [" & m_ExecutionPath & "]")
              'Copy the files from the Orignal path to the execution path
              TraceLog("     Getting list of files in Original Path: [" & m_OriginalPath & "]")
              ' Only files directly in the original folder are copied; GetFiles without a search
              ' option does not descend into subfolders.
              saCopyFiles = Directory.GetFiles(m_OriginalPath)
              'Now copy those files to the temp folder
              For Each sCopyFile In saCopyFiles
                ' A failure on one file is logged and the loop moves on, so the job can start with
                ' an incomplete copy.
                Try
                  IO.File.Copy(sCopyFile, m_ExecutionPath & Path.GetFileName(sCopyFile), True)
                  TraceLog("          Copying File: [" & sCopyFile & "] to [" & m_ExecutionPath & Path.GetFileName(sCopyFile) & "]")
                Catch ex As Exception
                  TraceLog("          EXCEPTION: Copying Files: " & ex.Message)
                End Try
              Next
              bCopiedFromExecDir = True
            Catch ex As Exception
              TraceLog("     File Copy EXCEPTION: " & ex.Message)
              'Clean up if we experienced an error during file copy
              TraceLog("     Cleaning up and self-correcting...")
              ' Reached when creating the folder or listing the source fails. The partial cache is
              ' removed and the job runs from the original folder instead, so the launch still
              ' goes ahead.
              bCopiedFromExecDir = False
              Try
                ReDim saCopyFiles(0)
                saCopyFiles = Nothing
                saCopyFiles = Directory.GetFiles(m_ExecutionPath)
                For Each sCopyFile In saCopyFiles
                  File.Delete(sCopyFile)
                Next
                ' Directory.Delete without recursion throws if anything is left; the empty Catch
                ' keeps that from stopping the fallback in Finally.
                Directory.Delete(m_ExecutionPath)
              Catch
              Finally
                'Run from the original path so that no copy is done at the run time
                m_ExecutionPath = m_OriginalPath
                If m_ExecutionPath Is Nothing Then m_ExecutionPath = ""
                If m_ExecutionPath.Length > 0 Then
                  If m_ExecutionPath.Chars(m_ExecutionPath.Length - 1) <> "\" Then
                    m_ExecutionPath = m_ExecutionPath & "\"
                  End If
                End If
              End Try
              TraceLog("          Execution Path = [" & m_ExecutionPath & "]")
            End Try
          End If

          TraceLog("     Creating Process: [" & m_ExecutionPath & m_ExeName & "]")
          oProcess = New Process
          oProcess.StartInfo.FileName = m_ExecutionPath & m_ExeName
          oProcess.StartInfo.Arguments = m_CommandLineParameters
          ' With UseShellExecute True the file is launched through the shell. CreateNoWindow has
          ' no effect in that mode; WindowStyle Hidden is what requests a hidden window.
          oProcess.StartInfo.UseShellExecute = True
          oProcess.StartInfo.CreateNoWindow = True
          oProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
          oProcess.Start()


          ' PID, Running status and ExecutedOn are set only after Start succeeds; CalculateTicks
          ' then fixes the queue time while execution time stays 0.
          m_PID = oProcess.Id
          m_Status = QueueStatus.Running
          m_ExecutedOn = Now()
          CalculateTicks()

          TraceLog("Started Process: " & m_ExecutionPath & m_ExeName & " [PID = " & m_PID.ToString & "]")

        Catch ex As Exception

          ' Any failure in the steps above ends here, including a null m_ExeName reaching ToUpper.
          bReturnStatus = False

          If m_ExecutionPath Is Nothing Then
            sFullPath = ""
          Else
            sFullPath = m_ExecutionPath
          End If

          If m_ExeName Is Nothing Then
            sFullExeName = ""
          Else
            sFullExeName = m_ExeName
          End If

          If m_CommandLineParameters Is Nothing Then
            sLine = ""
          Else
            sLine = m_CommandLineParameters
          End If

          ' The Nothing checks above keep the message build from throwing inside the handler; the
          ' message shows the full launch path and the parameters.
          sLastError = "*** ERROR - ExecuteJob Exception: " & ex.Message & vbNewLine & _
                       "File: " & sFullPath & sFullExeName & vbNewLine & _
                       "Params: " & sLine

          m_LastError = sLastError

          TraceLog(m_LastError)

          ' ExecutedOn goes back to MinValue so CalculateTicks reports 0 for both durations of a
          ' job that never ran.
          m_ExecutedOn = Nothing
          m_Status = QueueStatus.Errored
          CalculateTicks()

        End Try

      Finally

        ' Only the Process object is dropped; from here on, the running job is tracked solely by
        ' m_PID.
        oProcess = Nothing

      End Try

      Return bReturnStatus

    End Function

    ''' <summary>
    ''' Returns True while the process with m_PID is still running and False once it has exited or
    ''' is gone. On the first False it copies results back and marks the job Finished.
    ''' </summary>
    Public Function IsJobFinished() As Boolean

      Dim bReturnStatus As Boolean
      Dim oProcess As Process

      bReturnStatus = False

      Try

        Try
          'Get our process
          oProcess = Process.GetProcessById(m_PID)
        Catch ex As Exception
          ' GetProcessById throws when no process has that id, and that case is treated like an
          ' exited process.
          oProcess = Nothing
        End Try

        'Is our process runing? (an exited child can still be found by its id until its exit is seen)
        If Not oProcess Is Nothing AndAlso Not oProcess.HasExited Then
          'Yes. Return true
          bReturnStatus = True
          ' Running is reasserted and FinishedOn cleared on every poll while the process lives.
          m_Status = QueueStatus.Running
          m_FinishedOn = Nothing
          CalculateTicks()
        Else
          'No. Return false
          bReturnStatus = False
          Try
            ' Copy-back acts only while Status is still Running, so only the first poll that sees
            ' the process gone copies and cleans up. Its exceptions are swallowed and the job is
            ' still marked Finished; later polls skip the copy but restamp FinishedOn with the
            ' current time.
            CopyJobBackToOriginalLocation()
          Catch ex As Exception
          Finally
            m_Status = QueueStatus.Finished
            m_FinishedOn = Now
            CalculateTicks()
          End Try
        End If

      Catch ex As Exception

        ' Reached when something outside the inner Try blocks throws, for example HasExited on a
        ' process that cannot be queried.
        bReturnStatus = False
        m_Status = QueueStatus.Errored
        m_LastError = ex.Message
        m_FinishedOn = Now()
        CalculateTicks()

      End Try

      Return bReturnStatus

    End Function

    ''' <summary>
    ''' Moves a finished job's output back and removes its cache folder. It acts only while Status
    ''' is Running and the execution folder differs from the original, compared case-insensitively
    ''' and untrimmed. Jobs run in place or already Finished are left alone.
    ''' </summary>
    Private Sub CopyJobBackToOriginalLocation()

      Dim saCopyFiles() As String
      Dim sCopyFile As String = ""
      Dim sError As String = ""
      Dim sExtension As String = ""

      'Is the job still running?  If so, then just status it.. If not, copy the files back to the original spot
      If m_Status = QueueStatus.Running Then

        If m_ExecutionPath.ToUpper <> m_OriginalPath.ToUpper Then

          'We're done running the job.. Let's get the file names into an array
          saCopyFiles = Directory.GetFiles(m_ExecutionPath)

          'Ok, now we have a list of files.. copy each over to the original location
          For Each sCopyFile In saCopyFiles
            Try
              ' Files with an .EXE extension in any casing are skipped, so executables copied in
              ' by ExecuteJob are not written back; all other files, including unchanged inputs,
              ' overwrite their originals.
              sExtension = Path.GetExtension(sCopyFile).ToUpper
              If sExtension Is Nothing Then sExtension = ""
              'Make sure we exclude EXE files so that they are not copied back
              If sExtension.ToUpper <> ".EXE" Then
                'Do not copy a file to itself
                If sCopyFile.ToUpper <> m_OriginalPath.ToUpper & Path.GetFileName(sCopyFile).ToUpper Then
                  File.Copy(sCopyFile, m_OriginalPath & Path.GetFileName(sCopyFile), True)
                End If
              End If
            Catch ex As Exception
              ' Errors are caught per file so one failing file does not stop the others.
              sError = ex.Message
            End Try
          Next

          '---------
          'Delete the files in the execution path
          'Redimension the Copy File array
          ReDim saCopyFiles(0)
          saCopyFiles = Nothing
          ' The folder is listed again so the delete pass covers every file present now,
          ' executables included, not just those copied back.
          saCopyFiles = Directory.GetFiles(m_ExecutionPath)
          'Ok, we have the list of files.. now delete each one.
          For Each sCopyFile In saCopyFiles
            Try
              'Make certain we're not deleting a file in the root directory.. this
              'is a picky. We should not have this problem any more, but...
              If sCopyFile.ToUpper <> m_OriginalPath.ToUpper & Path.GetFileName(sCopyFile).ToUpper Then
                File.Delete(sCopyFile)
              End If
            Catch ex As Exception
              sError = ex.Message
            End Try
          Next

          '----------
          'Delete the ExecutionPath directory
          Try
            ' The delete is non-recursive, so it throws and the cache folder remains if the job
            ' left subfolders or a file could not be deleted.
            Directory.Delete(m_ExecutionPath)
          Catch ex As Exception
            sError = ex.Message
          End Try

        End If
      End If
    End Sub

    ''' <summary>
    ''' Appends one timestamped entry to QUEUE_TRACE.LOG in the application's base folder, but only
    ''' when a file named TraceQueue.txt exists there, so tracing is switched on by creating that
    ''' file. It never throws: every failure ends silently, and the writer and stream are closed in
    ''' Finally.
    ''' </summary>
    Public Shared Sub TraceLog(ByVal sOutput As String)

      Dim lSizeLimit As Integer = 1000
      Dim sAppPath As String
      Dim fsLogFile As FileStream = Nothing
      Dim sw As StreamWriter = Nothing
      Dim sLogText As String
      Dim iFileSize As Integer
      Dim sLogFileName As String
      Dim sNewLine As String = vbNewLine

      Try

        'Setup the log file location
        sAppPath = AppDomain.CurrentDomain.BaseDirectory
        ' Ensures a trailing backslash before file names are appended to the base folder.
        If sAppPath.Chars(sAppPath.Length - 1) <> "\" Then
          sAppPath = sAppPath & "\"
        End If
        If Not File.Exists(sAppPath & "TraceQueue.txt") Then
          Return
        End If

        'Show nothing for now for the file size
        iFileSize = 0

        'Set a default log file name
        sLogFileName = sAppPath & "QUEUE_TRACE.LOG"

        If Not File.Exists(sLogFileName) Then
          'Create a file
          Try
            ' FileShare.ReadWrite lets other writers keep the same log open at the same time.
            fsLogFile = New FileStream(sLogFileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
          Catch ex As Exception
            ' If the main log cannot be opened, logging switches to a per-day file whose name
            ' carries the day in ddMMyyyy order.
            sLogFileName = sAppPath & "QUEUE_TRACE0" & Format(Now(), "ddMMyyyy") & ".LOG"
            fsLogFile = Nothing
          End Try
        Else
          'Open file
          Try
            fsLogFile = New FileStream(sLogFileName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
          Catch ex As Exception
            sLogFileName = sAppPath & "QUEUE_TRACE0" & Format(Now(), "ddMMyyyy") & ".LOG"
            fsLogFile = Nothing

          End Try
        End If

        If fsLogFile Is Nothing Then
          Try
            ' The fallback file is deleted first when possible, so it is recreated rather than
            ' appended to; if the delete fails, it is opened for append instead.
            If File.Exists(sLogFileName) Then
              File.Delete(sLogFileName)
            End If
          Catch ex As Exception
          End Try

          If Not File.Exists(sLogFileName) Then
            'Create a file
            Try
              fsLogFile = New FileStream(sLogFileName, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            Catch ex As Exception
              'Discard it completely
            End Try
          Else
            'Open file
            Try
              fsLogFile = New FileStream(sLogFileName, FileMode.Append, FileAccess.Write, FileShare.ReadWrite)
            Catch ex As Exception
              'Discard it completely

            End Try
          End If
        End If

        ' Both attempts failed, so the message is dropped.
        If fsLogFile Is Nothing Then
          Exit Sub
        End If

        'Setup the date/time
        sLogText = Now.ToShortDateString() & " " & Now.ToShortTimeString() & ": "

        'Write the text contents to the file
        sw = New StreamWriter(fsLogFile)
        ' Appending sNewLine before WriteLine leaves a blank line after each entry; the stamp uses
        ' the current culture's short date and time formats.
        sw.WriteLine(sLogText & sOutput & sNewLine)
        sw.Flush()
        fsLogFile.Flush()

      Catch ex As Exception

      Finally
        'Close the file
        If Not sw Is Nothing Then
          sw.Close()
          sw = Nothing
        End If
        If Not fsLogFile Is Nothing Then
          fsLogFile.Close()
          fsLogFile = Nothing
        End If
      End Try

    End Sub

    ''' <summary>
    ''' Values are positional, so their order here must match the JobQueue column order; REPLACE
    ''' overwrites a row that conflicts on a unique key. Numbers are written raw, strings go through
    ''' StringPrep with per-column limits, and Status is written as its name text, such as
    ''' 'Running'.
    ''' </summary>
    Public Function BuildSQL() As String

      Dim sSQL As String = ""

      sSQL = sSQL & "REPLACE INTO JobQueue VALUES ("
      sSQL = sSQL & m_Id.ToString & ", "
      sSQL = sSQL & StringPrep(m_JobName, 256) & ", "
      sSQL = sSQL & StringPrep(m_JobType, 50) & ", "
      sSQL = sSQL & StringPrep(m_Username, 50) & ", "
      sSQL = sSQL & StringPrep(m_ExeName, 256) & ", "
      sSQL = sSQL & StringPrep(m_CommandLineParameters, 256) & ", "
      'Store OriginalPath and ExecutionPath separately, each up to 1024 characters
      sSQL = sSQL & StringPrep(m_OriginalPath, 1024) & ", "
      sSQL = sSQL & StringPrep(m_ExecutionPath, 1024) & ", "
      sSQL = sSQL & StringPrep(m_ExecutionPathName, 256) & ", "
      sSQL = sSQL & m_PID.ToString & ", "
      sSQL = sSQL & StringPrep(m_Status.ToString, 50) & ", "
      sSQL = sSQL & DatePrep(m_EnteredQueueOn) & ", "
      sSQL = sSQL & DatePrep(m_ExecutedOn) & ", "
      sSQL = sSQL & DatePrep(m_FinishedOn) & ", "
      sSQL = sSQL & m_TimeOnQueueTicks.ToString & ", "
      sSQL = sSQL & m_ExecutionTimeTicks.ToString & ", "
      sSQL = sSQL & StringPrep(m_LastError, 1024)
      sSQL = sSQL & ")"

      Return sSQL

    End Function

    ''' <summary>
    ''' Returns NULL for Nothing; otherwise it returns the value cut to MaxLength characters,
    ''' wrapped in single quotes.
    ''' </summary>
    Private Function StringPrep(ByVal SqlValue As String, _
                                ByVal MaxLength As Integer) As String

      If SqlValue Is Nothing Then
        Return "NULL"
      Else
        If SqlValue.Length > MaxLength Then
          SqlValue = SqlValue.Substring(0, MaxLength)
        End If
        ' Only quotes are doubled: the queue is an SQLite file, which keeps backslashes as written.
        ' Example: C:\Jobs\O'Neil becomes 'C:\Jobs\O''Neil'. Truncation happens first, so the
        ' stored text is at most MaxLength characters, but the literal can be longer.
        Return "'" & SqlValue.Replace("'", "''") & "'"
      End If

    End Function

    ''' <summary>
    ''' Renders the value as quoted 24-hour text with whole seconds, a form SQLite date functions
    ''' accept; fractions of a second are dropped.
    ''' </summary>
    Private Function DatePrep(ByVal SqlValue As DateTime) As String

      Dim sReturn As String = ""

      If IsNothing(SqlValue) Then
        sReturn = "NULL"
      Else
        sReturn = "'" & Format(SqlValue, "yyyy-MM-dd HH:mm:ss") & "'"
      End If
      Return sReturn

    End Function

  End Class
End Namespace
