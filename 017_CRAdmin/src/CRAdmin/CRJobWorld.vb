Namespace CRAdmin
''' <summary>
''' Holds every file path for one job. Each constructor fills the paths once, and the setters change
''' single values without recomputing the others.
''' </summary>
<Serializable()> Public Class CRJobWorld

#Region "Private member attributes"
    Private m_JobPath As String                         ' Full path to CRJob EXE file
    Private m_JobPathAsDll As String                    ' Full path to CRJob DLL file
    Private m_PathOnly As String                        ' Path to Main.dll
    Private m_ExePathOnly As String                     ' Path to Main.exe
    Private m_JobDesignFile As String                   ' Path to original job design XML file
    Private m_JobName As String                         ' Name of job w/o the CRJ_ prefix
    Private m_StatusFilePath As String                  ' Path to CRJobStatus file 
    Private m_LogFileName As String                     ' Path to Log.crf  file
    Private m_StatsFileName As String                   ' Path to Stats.crf  file
    Private m_ControlFileName As String                 ' Path to Ctrl.crf  file
    Private m_JobStatusFileName As String               ' Path to Status.crf file
    Private m_ParameterFileName As String               ' Path to Param.crf file
    ''' <summary>
    ''' SetupPaths puts this between "\Jobs" and the crj_ folder name without adding any separator,
    ''' so its own slashes decide the result.
    ''' </summary>
    Private m_RelativePath As String                    ' Relative path off main jobs dir, no slash at end
    Private m_AppDomainName As String                   ' App domain name (same as dir name)
    Private m_AppDomainPath As String                   ' App domain's path, for leaf only
    Private m_SchedulerPath As String                   ' CRScheduler.xml file path, for leaf only
    ''' <summary>
    ''' Only the no-argument constructor sets this, to 30. The other constructors leave it at 0.
    ''' </summary>
    Private m_FileTimeout As Integer                    ' Global setting ( used only by leiaf web control file )
    Private m_VBFileName As String
    Private m_CSFileName As String

#End Region

#Region "Constructors"

    Public Sub New(ByVal JobName As String, ByVal RelativePath As String, ByVal AppDomainName As String, ByVal AppDomainPath As String)

        m_AppDomainName = AppDomainName
        m_AppDomainPath = AppDomainPath
        m_RelativePath = RelativePath
        m_JobName = JobName

        ' Setup all file and directory names based on the above information
        SetupPaths()

    End Sub

    Public Sub New(ByVal JobFilename As String, ByVal AppDomainName As String, ByVal AppDomainPath As String)

        m_AppDomainName = AppDomainName
        m_AppDomainPath = AppDomainPath
        ' BuildRelativePathFromJobPath also writes m_RelativePath itself, and this line then
        ' stores the same returned value again.
        m_RelativePath = BuildRelativePathFromJobPath(JobFilename)
        m_JobName = ExtractJobName(JobFilename)

        ' Setup all file and directory names based on the above information
        SetupPaths()

    End Sub

    Public Sub New()

        ' All paths based on where the executing assembly is executing from
        ' This is used by crgui SetScheduleForm
        m_AppDomainName = ""
        m_AppDomainPath = ""
        m_PathOnly = ""
        m_ExePathOnly = ""
        m_RelativePath = ""
        m_JobName = ""
        m_JobPath = ""
        m_JobPathAsDll = ""
        m_StatusFilePath = ""
        m_LogFileName = ""
        m_StatsFileName = ""
        m_ControlFileName = ""
        m_JobStatusFileName = ""
        m_ParameterFileName = ""
        m_JobDesignFile = ""
        m_VBFileName = ""
        m_CSFileName = ""
        SetupPathsBasedOnCurrentDirectory()

    End Sub

#End Region

#Region "Properties"

    Public Property JobPath() As String
        Get
            JobPath = m_JobPath
        End Get
        Set(ByVal Value As String)
            m_JobPath = Value
        End Set
    End Property
    Public Property JobPathAsDll() As String
        Get
            JobPathAsDll = m_JobPathAsDll
        End Get
        Set(ByVal Value As String)
            m_JobPathAsDll = Value
        End Set
    End Property
    Public Property FileTimeout() As Integer
        Get
            FileTimeout = m_FileTimeout
        End Get
        Set(ByVal Value As Integer)
            m_FileTimeout = Value
        End Set
    End Property
    Public Property VBFileName() As String
        Get
            VBFileName = m_VBFileName
        End Get
        Set(ByVal Value As String)
            m_VBFileName = Value
        End Set
    End Property
    Public Property CSFileName() As String
        Get
            CSFileName = m_CSFileName
        End Get
        Set(ByVal Value As String)
            m_CSFileName = Value
        End Set
    End Property
    Public Property JobDesignFile() As String
        Get
            JobDesignFile = m_JobDesignFile
        End Get
        Set(ByVal Value As String)
            m_JobDesignFile = Value
        End Set
    End Property
    Public Property JobName() As String
        Get
            JobName = m_JobName
        End Get
        Set(ByVal Value As String)
            m_JobName = Value
        End Set
    End Property
    Public Property PathOnly() As String
        Get
            PathOnly = m_PathOnly
        End Get
        Set(ByVal Value As String)
            m_PathOnly = Value
        End Set
    End Property
    Public Property ExePathOnly() As String
        Get
            ExePathOnly = m_ExePathOnly
        End Get
        Set(ByVal Value As String)
            m_ExePathOnly = Value
        End Set
    End Property
    Public Property RelativePath() As String
        Get
            RelativePath = m_RelativePath
        End Get
        Set(ByVal Value As String)
            m_RelativePath = Value
        End Set
    End Property
    Public Property AppDomainName() As String
        Get
            AppDomainName = m_AppDomainName
        End Get
        Set(ByVal Value As String)
            m_AppDomainName = Value
        End Set
    End Property
    Public Property AppDomainPath() As String
        Get
            AppDomainPath = m_AppDomainPath
        End Get
        Set(ByVal Value As String)
            m_AppDomainPath = Value
        End Set
    End Property
    Public Property StatusFilePath() As String
        Get
            StatusFilePath = m_StatusFilePath
        End Get
        Set(ByVal Value As String)
            m_StatusFilePath = Value
        End Set
    End Property
    Public Property SchedulerPath() As String
        Get
            SchedulerPath = m_SchedulerPath
        End Get
        Set(ByVal Value As String)
            m_SchedulerPath = Value
        End Set
    End Property
    Public Property LogFileName() As String
        Get
            LogFileName = m_LogFileName
        End Get
        Set(ByVal Value As String)
            m_LogFileName = Value
        End Set
    End Property
    Public Property StatsFileName() As String
        Get
            StatsFileName = m_StatsFileName
        End Get
        Set(ByVal Value As String)
            m_StatsFileName = Value
        End Set
    End Property
    Public Property ControlFileName() As String
        Get
            ControlFileName = m_ControlFileName
        End Get
        Set(ByVal Value As String)
            m_ControlFileName = Value
        End Set
    End Property
    Public Property JobStatusFileName() As String
        Get
            JobStatusFileName = m_JobStatusFileName
        End Get
        Set(ByVal Value As String)
            m_JobStatusFileName = Value
        End Set
    End Property
    Public Property ParameterFileName() As String
        Get
            ParameterFileName = m_ParameterFileName
        End Get
        Set(ByVal Value As String)
            m_ParameterFileName = Value
        End Set
    End Property
#End Region

#Region "Setup Paths ---------------------------" ' End marker for TOGGLE OUTLINING

    Public Sub SetupPaths()

        Dim JobFolder As String

        ' An empty base is left as is, but a null one throws on Trim. A null m_JobName throws
        ' further on.
        m_StatusFilePath = m_AppDomainPath                      ' Base path = where EXE resides and ends with "\Jobs"
        If (m_StatusFilePath.Trim <> "") Then
            If m_StatusFilePath(m_StatusFilePath.Length - 1) <> "\" Then
                m_StatusFilePath = m_StatusFilePath & "\"
            End If
        End If
        ' The folder name uses the trimmed job name, but the file names below use m_JobName
        ' untrimmed.
        JobFolder = "crj_" & m_JobName.Trim & "\"               ' Add crj_JobName folder name
        ' With base "C:\CR", domain "Dom1", relative "\Sub\" and job "Nightly", this gives
        ' "C:\CR\Dom1\Jobs\Sub\crj_Nightly\NightlyCtrl.crf".
        m_ControlFileName = StatusFilePath & m_AppDomainName & "\Jobs" & m_RelativePath & JobFolder & m_JobName & "Ctrl.crf"
        m_LogFileName = StatusFilePath & m_AppDomainName & "\Jobs" & m_RelativePath & JobFolder & m_JobName & "Log.crf"
        m_StatsFileName = StatusFilePath & m_AppDomainName & "\Jobs" & m_RelativePath & JobFolder & m_JobName & "Stats.crf"
        m_ParameterFileName = StatusFilePath & m_AppDomainName & "\Jobs" & m_RelativePath & JobFolder & m_JobName & "Param.crf"
        m_JobPath = StatusFilePath & m_AppDomainName & "\Jobs" & m_RelativePath & JobFolder & m_JobName & ".exe"
        m_JobPathAsDll = StatusFilePath & m_AppDomainName & "\Jobs" & m_RelativePath & JobFolder & m_JobName & "Job.dll"
        m_VBFileName = StatusFilePath & m_AppDomainName & "\Jobs" & m_RelativePath & JobFolder & m_JobName & ".vb"
        m_CSFileName = StatusFilePath & m_AppDomainName & "\Jobs" & m_RelativePath & JobFolder & m_JobName & ".cs"

        m_PathOnly = m_StatusFilePath & m_AppDomainName & "\Jobs" & m_RelativePath
        m_ExePathOnly = StatusFilePath & m_AppDomainName & "\Jobs" & m_RelativePath & JobFolder

        ' The design XML sits beside the crj_ folder, not inside it.
        m_JobDesignFile = m_StatusFilePath & m_AppDomainName & "\Jobs" & m_RelativePath & m_JobName & ".xml"
        m_SchedulerPath = m_StatusFilePath & m_AppDomainName & "\CRScheduler.xml"
        ' This must stay last, because every line above reads m_StatusFilePath as the bare base
        ' path.
        m_StatusFilePath = m_StatusFilePath & m_AppDomainName & "\CRJobStatus.xml"
        ' Here the job status file is the shared CRJobStatus.xml. In current-directory mode it is
        ' a per-job Status.crf instead.
        m_JobStatusFileName = m_StatusFilePath

    End Sub


    Private Sub SetupPathsBasedOnCurrentDirectory()
        ' Setup all paths based on the current directory where the exe is executing

        Dim JobPortion As String
        Dim RelativePath As String = "", I As Integer, SlashLoc As Integer

        m_FileTimeout = 30

        ' Extract the base path from the current directory (where the executable is running)
        Dim SourcePath As String = System.AppDomain.CurrentDomain.BaseDirectory
        ' The trailing slash is needed because SourcePath is joined directly with folder names
        ' below.
        If SourcePath(SourcePath.Length - 1) <> "\" Then SourcePath = SourcePath & "\"

        ' Determine the executable name
        Dim ExeFriendlyName As String = System.AppDomain.CurrentDomain.FriendlyName
        ' This strips everything from the first dot, so "Nightly.exe" gives "Nightly". A name with
        ' no dot, or one starting with a dot, is kept whole.
        If ExeFriendlyName.IndexOf(".") > 0 Then ExeFriendlyName = ExeFriendlyName.Substring(0, ExeFriendlyName.IndexOf("."))

        ' The match is case-insensitive and hits "JOBS" anywhere in the path, including inside a
        ' longer folder name.
        If InStr(SourcePath.ToUpper, "JOBS") <> 0 Then
            ' Use full path including exe name
            RelativePath = SourcePath & System.AppDomain.CurrentDomain.FriendlyName
            ' Get the relative path off the \Jobs directory (from the exe name rather than the AppDomain)
            JobPortion = SourcePath.Substring(InStr(RelativePath.ToUpper, "JOBS") + 3)
            ' SourcePath ends in "\", so the last slash is always the final character, and the
            ' relative path becomes everything after "JOBS". For example,
            ' "C:\CR\Dom1\Jobs\Sub\crj_Nightly\" gives "\Sub\crj_Nightly\", which still includes
            ' the crj_ folder.
            For I = JobPortion.Length - 1 To 0 Step -1
                If JobPortion(I) = CChar("\") Then
                    SlashLoc = I
                    Exit For
                End If
            Next
            m_RelativePath = JobPortion.Substring(0, SlashLoc + 1)
        Else
            ' Job is located right under working app domain's Jobs dir
            m_RelativePath = RelativePath
        End If

        ' Setup the remaining values
        ' The job path, DLL path, design file, exe folder and status XML stay "". The scheduler
        ' path stays Nothing.
        m_PathOnly = SourcePath
        m_JobName = ExeFriendlyName
        m_VBFileName = SourcePath & ExeFriendlyName.Trim & ".vb"
        m_CSFileName = SourcePath & ExeFriendlyName.Trim & ".cs"
        ' Files go in the running directory, which is the job's crj_ folder. With the example above
        ' and "Nightly.exe", this gives "...\crj_Nightly\NightlyLog.crf".
        m_LogFileName = SourcePath & ExeFriendlyName.Trim & "Log.crf"
        m_StatsFileName = SourcePath & ExeFriendlyName.Trim & "Stats.crf"
        m_ControlFileName = SourcePath & ExeFriendlyName.Trim & "Ctrl.crf"
        m_ParameterFileName = SourcePath & ExeFriendlyName.Trim & "Param.crf"
        m_JobStatusFileName = SourcePath & ExeFriendlyName.Trim & "Status.crf"

    End Sub

    ''' <summary>
    ''' This returns "\" for null or empty input and on any exception. If the input has no "JOBS",
    ''' it returns the current m_RelativePath, or "" if that is unset.
    ''' </summary>
    Public Function BuildRelativePathFromJobPath(ByVal FullJobPathAndName As String) As String

        Dim JobPortion As String
        Dim J As Integer, SlashLoc As Integer
        Dim JobStartLoc As Integer

        Try
            ' Extract the relative path location from the DLL path
            ' App.Path ends in ..Jobs
            ' Get the relative path off the \Jobs directory
            If FullJobPathAndName Is Nothing Then Return "\"
            If FullJobPathAndName Is "" Then Return "\"
            If InStr(FullJobPathAndName.ToUpper, "JOBS") <> 0 Then
                ' InStr is 1-based, so adding 3 lands on the 0-based index just past "JOBS".
                JobPortion = FullJobPathAndName.Substring(InStr(FullJobPathAndName.ToUpper, "JOBS") + 3)
                For J = JobPortion.Length - 1 To 0 Step -1
                    If JobPortion(J) = CChar("\") Then
                        SlashLoc = J
                        Exit For
                    End If
                Next
                ' The result keeps everything up to and including the last slash, which drops the
                ' file name.
                m_RelativePath = JobPortion.Substring(0, SlashLoc + 1)
            End If
            If m_RelativePath Is Nothing Then m_RelativePath = ""
            If m_RelativePath.Trim <> "" Then
                JobStartLoc = -1
                ' The search runs on upper-cased text, so "crj_" in any case is found. Cutting
                ' there removes the job folder: "\Sub\crj_Nightly\Nightly.exe" becomes "\Sub\".
                JobStartLoc = InStr(m_RelativePath.ToUpper, "CRJ_", CompareMethod.Binary)
                If JobStartLoc > 0 Then
                    ' This would be JobName location
                    m_RelativePath = m_RelativePath.Substring(0, JobStartLoc - 1)
                End If
            End If
        Catch ex As Exception
            m_RelativePath = "\"
        End Try

        Return m_RelativePath

    End Function

    ''' <summary>
    ''' This returns the text between the last "\" (or the system's separator) and the first "." of the whole string.
    ''' "C:\CR\Jobs\crj_Nightly\Nightly.exe" gives "Nightly".
    ''' </summary>
    Public Function ExtractJobName(ByVal FullJobPathAndName As String) As String

        Dim JobName As String
        Dim J As Integer, SlashLoc As Integer
        Dim XLoc As String

        If FullJobPathAndName Is Nothing Then Return ""
        If FullJobPathAndName Is "" Then Return ""

        Try
            JobName = FullJobPathAndName
            For J = JobName.Length - 1 To 0 Step -1
                If JobName(J) = CChar("\") OrElse JobName(J) = IO.Path.DirectorySeparatorChar Then
                    SlashLoc = J
                    Exit For
                End If
            Next
            ' InStr gives the 1-based position of the first dot of the file name, or 0 if there is none.
            XLoc = InStr(SlashLoc + 2, FullJobPathAndName, ".")
            ' If there is no dot, the length comes out negative. Substring then throws, and the result is "".
            JobName = FullJobPathAndName.Substring(SlashLoc + 1, XLoc - 1 - (SlashLoc + 1))
        Catch ex As Exception
            JobName = ""
        Finally
        End Try

        Return JobName

    End Function


#End Region


End Class

End Namespace
