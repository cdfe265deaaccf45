#Region "Imports"
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.VisualBasic
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Core
Imports PelreTo
Imports PelreTo.PririRia
Imports CRServerInit.CR
Imports CRAdmin.CRAdmin
Imports XDoc.CRDocument
Imports CRText.CRText
Imports CRManagement.CRManagement
Imports VersionManager.Versioning
Imports CROLEDB.CR_OLEDB
Imports CRODBC.CR_ODBC
Imports DRATARA.CR_FS
Imports CRFusion.CR_Fusion
Imports QueryDesigner.Documents
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
#End Region

Partial Public Class CRServer

    Inherits PelreTo.PririRia.SmartConnection
    Implements PelreTo.PririRia.IServer, PelreTo.PririRia.IServerFactory


#Region "Process Create New Version, ProcessGetJobDateStamps, ProcessSearchJobs, ProcessBuildDataset, CompileDatasetJob"


    Private Sub ProcessCreateNewVersion(ByVal obj As Object)

        Dim ServerInitFile As CRServerInit.CR.CRServerInitFile
        Dim CurrentAppDomain As CRAdmin.CRAdmin.CRApplicationDomain
        Dim NumberOfVersionsToKeep As Integer
        Dim VGreg As VersionManager.Versioning.VersioningGroup
        Dim CurrentVersionFiles As VersionManager.Versioning.VersionFiles

        Dim TheAppDomain As CRAdmin.CRAdmin.CRApplicationDomain
        Dim SF As CRAdmin.CRAdmin.Server_ApplicationDomainFunctions
        Dim Msg As PelreTo.PririRia.CRProcessCommand
        Dim ErrMsg As String
        Dim AppDomainToCopy As String
        Dim World As CRAdmin.CRAdmin.CRJobWorld

        Dim SimpleMsg As PelreTo.PririRia.CRSimpleMessage

        Dim ServerTimeout As Integer = 600

        ErrMsg = "" ' null for now

        Try
            ServerInitFile = New CRServerInit.CR.CRServerInitFile()
            ServerTimeout = ServerInitFile.ConfigSettings.ServerTimeout
            Dim UseVersioning As Boolean = ServerInitFile.ConfigSettings.UseVersioning

            NumberOfVersionsToKeep = ServerInitFile.ConfigSettings.KeepXNumberOfVersions
            If NumberOfVersionsToKeep = 0 Then NumberOfVersionsToKeep = 10

            ServerInitFile.Cleanup()
            ServerInitFile = Nothing

            If ServerTimeout < 30 Then ServerTimeout = 30

        Catch
            ServerTimeout = 600
        Finally
            If Not ServerInitFile Is Nothing Then
                ServerInitFile.Cleanup()
                ServerInitFile = Nothing
            End If
        End Try


        If Not TypeOf (obj) Is PririRia.CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessCreateNewVersion", "a. Checking for valid CRSimpleMessage in ProcessCreateNewVersion", "")
            Exit Sub
        End If

        Dim VerFromPath As String

        Try

            SimpleMsg = CType(obj, PririRia.CRSimpleMessage)
            AppDomainToCopy = SimpleMsg.Message
            VerFromPath = SimpleMsg.UDF1

            SF = New Server_ApplicationDomainFunctions
            SF.ReadAppDomainFile()


            For Each TheAppDomain In SF.AppDomains

                If TheAppDomain.m_ApplicationDomainName.ToUpper = VerFromPath.ToUpper Then
                    CurrentAppDomain = TheAppDomain
                    Exit For
                End If

            Next

            World = New CRAdmin.CRAdmin.CRJobWorld( _
                    AppDomainToCopy, _
                    CurrentAppDomain.m_ApplicationDomainName, _
                    CurrentAppDomain.m_FilePath)

            VerFromPath = World.AppDomainPath

            If VerFromPath.Chars(VerFromPath.Length - 1) <> "\"c Then VerFromPath &= "\"

            VerFromPath &= World.AppDomainName & "\Versioning\"

            VGreg = New VersionManager.Versioning.VersioningGroup(World.JobName, VerFromPath, ServerTimeout)
            VGreg.AddFile(World.JobDesignFile)
            VGreg.AddFile(World.JobPath)
            VGreg.AddFile(World.ParameterFileName)
            VGreg.CopyVersionFiles()

            Try
                VGreg.CleanupVersions(World.JobName, NumberOfVersionsToKeep)
            Catch ex As Exception
            End Try

            CurrentVersionFiles = VGreg.GetVersions(World.JobName)

            Msg = New PririRia.CRProcessCommand("PROCESSCREATENEWVERSION", PririRia.CRProcessCommand.CRCommandState.Timedout)
            Msg.ObjectToProcess = CurrentVersionFiles
            Me.Send(Msg)


        Catch ex As Exception

            CRServer_SendError(FormatEx(ex), 0, "ProcessCreateNewVersion", "c. Attempting to create a new job version snapshot", "")

        Finally

            If Not VGreg Is Nothing Then VGreg.Cleanup()
            VGreg = Nothing

            World = Nothing
            CurrentAppDomain = Nothing
            SF = Nothing
        End Try


    End Sub

    Private Sub ProcessGetJobDateStamps(ByVal obj As Object)

        Dim ServerInitFile As CRServerInit.CR.CRServerInitFile
        Dim CurrentAppDomain As CRAdmin.CRAdmin.CRApplicationDomain

        Dim TheAppDomain As CRAdmin.CRAdmin.CRApplicationDomain
        Dim SF As CRAdmin.CRAdmin.Server_ApplicationDomainFunctions
        Dim Msg As PelreTo.PririRia.CRProcessCommand
        Dim ErrMsg As String
        Dim AppDomainToCopy As String
        Dim World As CRAdmin.CRAdmin.CRJobWorld

        Dim CurrentJobStatus As CRAdmin.CRAdmin.CRJobStatus
        Dim Fil As FileInfo
        Dim CurrentJobDesignFileDateStamp, CurrentJobRunFileDateStamp As String
        Dim CurrentJobStatusStamp As String
        Dim SmpMsg As PelreTo.PririRia.CRSimpleMessage
        Dim SimpleMsg As PelreTo.PririRia.CRSimpleMessage

        Dim ServerTimeout As Integer = 600

        ErrMsg = "" ' null for now
        CurrentJobDesignFileDateStamp = ""
        CurrentJobRunFileDateStamp = ""
        CurrentJobStatusStamp = ""

        Try
            ServerInitFile = New CRServerInit.CR.CRServerInitFile()
            ServerTimeout = ServerInitFile.ConfigSettings.ServerTimeout
            ServerInitFile.Cleanup()
            ServerInitFile = Nothing

            If ServerTimeout < 30 Then ServerTimeout = 30

        Catch
            ServerTimeout = 600
        Finally
            If Not ServerInitFile Is Nothing Then
                ServerInitFile.Cleanup()
                ServerInitFile = Nothing
            End If
        End Try


        If Not TypeOf (obj) Is PririRia.CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessGetJobDateStamps", "a. Checking for valid CRSimpleMessage in ProcessGetJobDateStamps", "")
            Exit Sub
        End If

        Dim JobFromPath As String

        Try

            SmpMsg = CType(obj, PririRia.CRSimpleMessage)
            AppDomainToCopy = SmpMsg.Message
            JobFromPath = SmpMsg.UDF1

            SF = New Server_ApplicationDomainFunctions
            SF.ReadAppDomainFile()


            For Each TheAppDomain In SF.AppDomains

                If TheAppDomain.m_ApplicationDomainName.ToUpper = JobFromPath.ToUpper Then
                    CurrentAppDomain = TheAppDomain
                    Exit For
                End If

            Next

            World = New CRAdmin.CRAdmin.CRJobWorld( _
                    AppDomainToCopy, _
                    CurrentAppDomain.m_ApplicationDomainName, _
                    CurrentAppDomain.m_FilePath)

            ' get the current job's status

            Dim GetStatHelper = New CRAdmin.CRAdmin.CRJobStatusFunctions(World.JobStatusFileName, ServerTimeout)
            GetStatHelper.LoadJobStatusList()

            CurrentJobStatus = GetStatHelper.GetJobStatus(World.JobName)

            If File.Exists(World.JobDesignFile) Then
                Fil = New FileInfo(World.JobDesignFile)
                CurrentJobDesignFileDateStamp = "Last Saved on: " & Format(Fil.LastWriteTime, "dd MMM, yyyy HH:mm:ss")
            Else
                CurrentJobDesignFileDateStamp = "Last Saved on: Unknown"
            End If

            If File.Exists(World.JobPath) Then
                Fil = New FileInfo(World.JobPath)
                CurrentJobRunFileDateStamp = "Last compiled on: " & Format(Fil.LastWriteTime, "dd MMM, yyyy HH:mm:ss")
            Else
                CurrentJobRunFileDateStamp = "Last compiled on: Not Compiled"
            End If

            If Not CurrentJobStatus Is Nothing Then CurrentJobStatusStamp = "Current status: " & CurrentJobStatus.JobStatus.ToString Else CurrentJobStatusStamp = "Current status: Unknown"

            SimpleMsg = New PririRia.CRSimpleMessage(CurrentJobDesignFileDateStamp)
            SimpleMsg.UDF1 = CurrentJobRunFileDateStamp
            SimpleMsg.UDF2 = CurrentJobStatusStamp

            Msg = New PririRia.CRProcessCommand("PROCESSGETJOBDATESTAMPS", PririRia.CRProcessCommand.CRCommandState.Timedout)
            Msg.ObjectToProcess = SimpleMsg
            Me.Send(Msg)


        Catch ex As Exception

            CRServer_SendError(FormatEx(ex), 0, "ProcessGetJobDateStamps", "c. Attempting to obtain job information", "")

        Finally

            World = Nothing
            CurrentAppDomain = Nothing
            SF = Nothing
        End Try


    End Sub

    Private Sub ProcessSearchJobs(ByVal obj As Object)

        Dim ServerInitFile As CRServerInit.CR.CRServerInitFile
        Dim ServerTimeout As Integer = 600
        Dim Msg As PelreTo.PririRia.CRProcessCommand
        Dim SearchTerms, UserDomain As String
        Dim SearchProp As Boolean
        Dim Searcher As XDoc.CRDocument.ZENTAVIOSearch
        Dim ResultTable As DataTable
        Dim SmpMsg As CRSimpleMessage
        Dim ScopeString As String

        Try
            ServerInitFile = New CRServerInit.CR.CRServerInitFile()
            ServerTimeout = ServerInitFile.ConfigSettings.ServerTimeout
            ServerInitFile.Cleanup()
            ServerInitFile = Nothing

            If ServerTimeout < 30 Then ServerTimeout = 30

        Catch
            ServerTimeout = 600
        Finally
            If Not ServerInitFile Is Nothing Then
                ServerInitFile.Cleanup()
                ServerInitFile = Nothing
            End If
        End Try


        If Not TypeOf (obj) Is PririRia.CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessSearchJobs", "a. Checking for valid CRSimpleMessage in ProcessSearchJobs", "")
            Exit Sub
        End If

        Try

            SmpMsg = CType(obj, PririRia.CRSimpleMessage)
            SearchTerms = SmpMsg.Message
            UserDomain = SmpMsg.UDF1
            If SmpMsg.UDF2.ToUpper = "TRUE" Then SearchProp = True Else SearchProp = False

            ScopeString = SmpMsg.UDF3

            If ScopeString Is Nothing Then ScopeString = "FULL"

            If ScopeString <> "FULL" And ScopeString <> "PROP" Then
                ScopeString = "FULL"
            End If

            Try
                Searcher = New XDoc.CRDocument.ZENTAVIOSearch(UserDomain, SearchTerms, SearchProp, ScopeString)
                ResultTable = Searcher.Search()
            Catch ex As Exception
                ResultTable = Nothing
            End Try

            Msg = New PririRia.CRProcessCommand("PROCESSGETSEARCHRESULTS", PririRia.CRProcessCommand.CRCommandState.Timedout)
            Msg.ObjectToProcess = ResultTable
            Me.Send(Msg)


        Catch ex As Exception

            CRServer_SendError(FormatEx(ex), 0, "ProcessSearchJobs", "c. Attempting to obtain job information", "")

        Finally

            ResultTable = Nothing

        End Try

    End Sub

    Private Sub ProcessBuildDataset(ByVal obj As Object)

        Dim SimpleMsg As PelreTo.PririRia.CRSimpleMessage
        Dim AppCmd As PririRia.CRProcessCommand
        Dim SaveDirectory As String = ""
        Dim UniqueID As Long = 0
        Dim Tries As Integer = 0
        Dim DirFound As Boolean = False
        Dim TryMax As Integer = 1000
        Dim ShortDir As String = ""
        Dim JobIsRunning As String = "NO"
        Dim JobCachePath As String = ""
        Dim CompileDocument As CompilationReturnObject
        Dim JobName As String
        Dim DesignDocument As String
        Dim SuppliedJobName As String = "RptCache"
        Dim RunJobString As String = "True"
        Dim RunJob As Boolean = True
        Dim JobToRun As String
        Dim JobCodeType As String
        Dim JobAppliesToUser As String
        Dim JobModifierString As String
        Dim JobSecurityString As String
        Dim RunJobProc As CRProcess

        Dim UploadFileObject As UploadCompiledJob

        Dim AssemblyLocation As String

        Dim JobCodeToRun As String = ""

        Dim DatasetCompiler As DatasetJobCompiler
        Dim DatasetDefinitionDocument As QueryDesigner.Documents.DatasetDocument
        Dim DatasetDefinitionDocumentManager As DatasetDocumentManager

        Try

            If Not TypeOf (obj) Is PririRia.CRSimpleMessage Then
                CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessBuildDataset", "a. Checking for valid CRSimpleMessage in ProcessBuildDataset", "")
                Exit Sub
            End If

            SimpleMsg = CType(obj, PririRia.CRSimpleMessage)

            DesignDocument = SimpleMsg.Message
            SuppliedJobName = SimpleMsg.UDF1
            RunJobString = SimpleMsg.UDF2
            JobCodeType = SimpleMsg.UDF3

            JobModifierString = SimpleMsg.UDF4
            JobSecurityString = SimpleMsg.UDF5
            JobAppliesToUser = SimpleMsg.UDF6
            JobToRun = SimpleMsg.UDF7


            If RunJobString Is Nothing Then RunJobString = "TRUE"
            If RunJobString.Trim() = "" Then RunJobString = "TRUE"
            RunJobString = RunJobString.ToUpper()

            Select Case RunJobString
                Case "TRUE"
                    RunJob = True
                Case "FALSE"
                    RunJob = False
                Case Else
                    RunJob = True
            End Select

            If JobCodeType Is Nothing Then JobCodeType = "CACHE"
            If JobCodeType.Trim() = "" Then JobCodeType = "CACHE"
            JobCodeType = JobCodeType.ToUpper()

            If JobModifierString Is Nothing Then JobModifierString = "administrator"
            If JobModifierString.Trim() = "" Then JobModifierString = "administrator"

            If JobSecurityString Is Nothing Then JobSecurityString = "administrator"
            If JobSecurityString.Trim() = "" Then JobSecurityString = "administrator"

            If SuppliedJobName Is Nothing Then SuppliedJobName = "RptCache"
            If SuppliedJobName.Trim() = "" Then SuppliedJobName = "RptCache"

            If JobCodeType.ToUpper() = "SCHEDULED" Then
                SaveDirectory = ScheduledOlapReportsPath
                JobName = SuppliedJobName

                If SaveDirectory.Chars(SaveDirectory.Length - 1) <> "\"c Then SaveDirectory &= "\"

                SaveDirectory = SaveDirectory & JobModifierString & "\" & SuppliedJobName & "\"

                If Not IsPathUnderFolder(SaveDirectory, ScheduledOlapReportsPath) Then
                    CRServer_SendError("Job path is not inside the scheduled reports folder", 0, "ProcessBuildDataset", "b. Checking for valid job path in ProcessBuildDataset", "")
                    Exit Sub
                End If

                If Not Directory.Exists(SaveDirectory) Then
                    Directory.CreateDirectory(SaveDirectory)

                End If
            ElseIf JobCodeType.ToUpper() = "SHAREDSCHEDULED" Then
                SaveDirectory = SharedScheduledOlapReportsPath
                JobName = SuppliedJobName

                If SaveDirectory.Chars(SaveDirectory.Length - 1) <> "\"c Then SaveDirectory &= "\"

                SaveDirectory = SaveDirectory & JobModifierString & "\" & JobSecurityString & "\" & SuppliedJobName & "\"

                If Not IsPathUnderFolder(SaveDirectory, SharedScheduledOlapReportsPath) Then
                    CRServer_SendError("Job path is not inside the shared scheduled reports folder", 0, "ProcessBuildDataset", "b. Checking for valid job path in ProcessBuildDataset", "")
                    Exit Sub
                End If

                If Not Directory.Exists(SaveDirectory) Then
                    Directory.CreateDirectory(SaveDirectory)

                End If
            Else
                SaveDirectory = StartupPath
                JobName = ""

                While Not DirFound

                    UniqueID = GetUniqueID()

                    SaveDirectory = ReportCacheFilesPath & "RptCache" & UniqueID.ToString.Trim & "\"

                    JobName = SuppliedJobName & UniqueID.ToString.Trim

                    If Not Directory.Exists(SaveDirectory) Then
                        DirFound = True
                    End If

                    Tries += 1

                    If Tries >= TryMax Then
                        DirFound = True
                        SaveDirectory = ReportCacheFilesPath & "Overflow\"
                    End If

                End While

                If Not Directory.Exists(SaveDirectory) Then
                    Directory.CreateDirectory(SaveDirectory)
                End If
            End If

            If Not IsPathUnderFolder(SaveDirectory & JobName, SaveDirectory) Then
                CRServer_SendError("Job file is not inside the job folder", 0, "ProcessBuildDataset", "b. Checking for valid job path in ProcessBuildDataset", "")
                Exit Sub
            End If

            AssemblyLocation = AppDomain.CurrentDomain.BaseDirectory

            If AssemblyLocation.Chars(AssemblyLocation.Length - 1) <> "\"c Then AssemblyLocation &= "\"

            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'move SQLite provider assemblies into destination                   '
            'these need move because they are native methods that must be     '
            'deployed to the same directory as the running executable.         '
            '                                                                  '
            'one build for every platform, beside the server, with its map to '
            'the system's native SQLite library (its .dll.config)              '
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            Dim provider As String = AssemblyLocation & "System.Data.SQLite.dll"
            File.Copy(provider, SaveDirectory & "System.Data.SQLite.dll", True)
            File.Copy(provider & ".config", SaveDirectory & "System.Data.SQLite.dll.config", True)

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Now write out the dataset document's xml file                    '
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            Try
                WriteTextFile(SaveDirectory & "Workbook.xml", DesignDocument)
            Catch ex As Exception

            End Try


            DatasetDefinitionDocumentManager = New DatasetDocumentManager()

            DatasetDefinitionDocumentManager.DeserializeFromText(DesignDocument)

            DatasetDefinitionDocument = DatasetDefinitionDocumentManager.Document

            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'Now generate the code and send back the result to the client 
            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            DatasetCompiler = New DatasetJobCompiler()

            DatasetCompiler.Document = DatasetDefinitionDocument
            DatasetCompiler.InstanceLocation = DatasetJobCompiler.InstanceLocations.Cache
            If DatasetCompiler.GenerateCode(JobName & ".vb", SaveDirectory, DatasetJobCompiler.CodeTypes.Cache, StartupPath & "CRCodeStore.xml", JobAppliesToUser, JobToRun, AssemblyLocation) Then
                JobCodeToRun = DatasetCompiler.LastCodeRun


                UploadFileObject = New UploadCompiledJob()
                UploadFileObject.FilePath = SaveDirectory & JobName & ".vb"
                UploadFileObject.CompileAsEXE = True
                UploadFileObject.JobType = "Job"
                UploadFileObject.CompiledFilePath = SaveDirectory & JobName & ".exe"
                UploadFileObject.AppDomain = "BlueSkyDatasets"
                UploadFileObject.AppDomainPath = SaveDirectory
                UploadFileObject.JobName = DatasetDefinitionDocument.DesignName
                UploadFileObject.MemStream = New MemoryStream(System.Text.Encoding.Default.GetBytes(JobCodeToRun))

                CompileDocument = Nothing
                'Now compile the job
                CompileDocument = CompileDatasetJob(UploadFileObject, True)

                CompileDocument.TheCode = JobCodeToRun

                JobIsRunning = "NO"

                If Not CompileDocument.CompileErrors.HasErrors Then

                    If RunJob Then
                        If File.Exists(SaveDirectory & JobName & ".exe") Then

                            RunJobProc = New CRProcess(SaveDirectory & JobName & ".exe", "")
                            RunJobProc.RunNoWait()
                            JobIsRunning = "YES:" & RunJobProc.ProcessId.ToString
                        End If
                    End If
                End If

                SimpleMsg = New CRSimpleMessage("OK")
                CompileDocument.IsJobRunning = JobIsRunning


                CompileDocument.JobEXEFile = SaveDirectory & JobName & ".exe"
                CompileDocument.JobVBFile = SaveDirectory & JobName & ".vb"

                CompileDocument.JobStatusFile = SaveDirectory & "ZENTAVIODatasetJobStatus.crf"
                CompileDocument.JobStatisticsFile = SaveDirectory & "ZENTAVIODatasetJobStats.crf"
                CompileDocument.JobParamFile = SaveDirectory & "ZENTAVIODatasetJobParam.crf"
                CompileDocument.JobControlFile = SaveDirectory & "ZENTAVIODatasetJobCtrl.crf"
                CompileDocument.JobLogFile = SaveDirectory & "ZENTAVIODatasetJobLog.crf"
                CompileDocument.JobLastLogFile = SaveDirectory & "LastLog.crf"
                CompileDocument.JobCacheDbFile = SaveDirectory & "CACHE.DB"
                CompileDocument.JobBaseDirectory = SaveDirectory

                SimpleMsg.Obj = CompileDocument

                AppCmd = New PririRia.CRProcessCommand("PROCESSBUILDDATASET", PririRia.CRProcessCommand.CRCommandState.Timedout)
                AppCmd.ObjectToProcess = SimpleMsg
                Me.Send(AppCmd)

            Else

                SimpleMsg = New CRSimpleMessage("COMPILE ERROR")
                SimpleMsg.UDF1 = DatasetCompiler.ErrorString

                AppCmd = New PririRia.CRProcessCommand("PROCESSBUILDDATASET", PririRia.CRProcessCommand.CRCommandState.Timedout)
                AppCmd.ObjectToProcess = SimpleMsg
                Me.Send(AppCmd)


            End If

        Catch ex As Exception

            CRServer_SendError(FormatEx(ex), 0, "ProcessBuildDataset", "c. Attempting to compile dataset job", "")

        End Try

    End Sub

    Private Function CompileDatasetJob(ByVal obj As Object, ByVal Local As Boolean) As CompilationReturnObject

        Dim CRJob As UploadCompiledJob = Nothing

        Dim JobText As FileStream = Nothing

        Dim CompileDoc As CompilationReturnObject = Nothing

        Dim FileCopied As Boolean

        Dim CurrentAssembly As CRAssembly = Nothing
        Dim VersionsToKeep As Integer
        Dim CatFile As String
        Dim CurrentAssemblies As CRAssemblyFunctions
        Dim AssembliesToDelete As Hashtable

        Dim CurrentWorld As CRJobWorld
        Dim VerReg As VersioningGroup = Nothing


        Dim TestLib As String = ""

        Dim VerError As Boolean
        Dim VerErrorMessage As String
        Dim CompError As Boolean
        Dim CompInfoMessage As String
        Dim CurrentVersionFiles As VersionFiles

        Dim taskResult As Boolean
        Dim TaskMessage As String
        Dim CopyFrom As String
        Dim twin As String


        Dim CompilerResult As CRCodeDom

        Dim SpecificError As CRCompilerError
        Dim CpErr As CRCompilerErrorCollection
        Dim ServerInitFile As CRServerInit.CR.CRServerInitFile = Nothing

        Dim Msg As PririRia.CRProcessCommand

        Dim CatString As String
        Dim MessageLine As String
        Dim TimeoutOrig As Integer
        Dim ServerTimeout As Integer = 600

        Dim Manager As CRAdmin.CRAdmin.CRLogEventFunctions = Nothing

        Dim CopyAssemblyTo As String = ""
        Dim CurDir As String
        Dim ComputedDir As String

        Dim ap As System.Text.RegularExpressions.Match
        Dim Subject As String

        Dim AssemblyLocation As String
        Dim provider As String = ""

        Dim DatasetAssembly As CRAdmin.CRAdmin.CRAssembly
        Dim AssemblyObj As CRAdmin.CRAdmin.CRAssembly

        If Not TypeOf (obj) Is PririRia.UploadCompiledJob Then
            If Not Local Then
                CRServer_SendError("Expecting UploadCompiledJob Object", 0, "CompileDatasetJob", "a. Checking for valid UploadCompiledJob Object in CompileDatasetJob", "")
                CompileDatasetJob = Nothing
                Exit Function
            Else
                CompileDatasetJob = Nothing
                Exit Function
            End If
        End If

        Try
            CRJob = CType(obj, PririRia.UploadCompiledJob)


            CurrentWorld = New CRAdmin.CRAdmin.CRJobWorld(CRJob.FilePath, CRJob.AppDomain, CRJob.AppDomainPath)

            CompileDoc = New CompilationReturnObject()

            CompileDoc.JobName = CurrentWorld.JobName

            CpErr = New CRCompilerErrorCollection()

            CompileDoc.Status = "OK"

            AssemblyLocation = AppDomain.CurrentDomain.BaseDirectory

            If AssemblyLocation.Chars(AssemblyLocation.Length - 1) <> "\"c Then AssemblyLocation &= "\"

            CopyAssemblyTo = AssemblyLocation

            If File.Exists(AssemblyLocation & "UseAssembliesDS.txt") Then
                CurrentAssemblies = New CRAssemblyFunctions(AssemblyLocation & "CRAssembliesDS.xml", ServerTimeout)
            Else
                CurrentAssemblies = New CRAssemblyFunctions(AssemblyLocation & "CRAssemblies.xml", ServerTimeout)
            End If

            FileCopied = CurrentAssemblies.LoadAssemblies()
            CurrentAssemblies.Cleanup()

            If Not CurrentAssemblies.AssemblyCollection Is Nothing Then

                For Each CurrentAssembly In CurrentAssemblies.AssemblyCollection

                    If Not CurrentAssembly.FromGAC Then

                        If File.Exists(CurrentAssembly.AssemblyFullName) Then

                            CopyFrom = CurrentAssembly.AssemblyFullName

                            CatFile = CurrentWorld.AppDomainPath & Path.GetFileName(CurrentAssembly.AssemblyFullName)

                            Try
                                If CopyFrom.ToUpper <> CatFile.ToUpper Then
                                    File.Copy(CopyFrom, CatFile, True)
                                End If
                            Catch ex As Exception

                                SpecificError = New CRCompilerError()

                                CpErr.HasWarnings = True

                                SpecificError.IsOtherError = True
                                SpecificError.ErrorText = "Unable to shadow copy referenced assembly: " & CatFile & vbCrLf & "[" & PririRia.StreamHelper.ParseException(ex) & "]"

                                CpErr.Add(SpecificError)
                            End Try

                        End If

                    End If

                Next
            End If

            'next wire the sqlite provider into the run directory


            CurDir = Path.GetDirectoryName(CRJob.CompiledFilePath)

            If CurDir.Chars(CurDir.Length - 1) <> "\"c Then CurDir &= "\"


            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
            'move SQLite provider assemblies into destination                   '
            'these need move because they are native methods that must be     '
            'deployed to the same directory as the running executable.         '
            '                                                                  '
            'one build for every platform, beside the server, with its map to '
            'the system's native SQLite library (its .dll.config)              '
            '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

            provider = AssemblyLocation & "System.Data.SQLite.dll"
            File.Copy(provider, CurDir & "System.Data.SQLite.dll", True)

            DatasetAssembly = New CRAdmin.CRAdmin.CRAssembly("System.Data.SQLite", "", provider, False)

            ' ''''''''''''''''''''''''''''''
            'Simply add it to the collection
            ' ''''''''''''''''''''''''''''''
            If Not CurrentAssemblies.AssemblyCollection Is Nothing Then
                AssemblyObj = CurrentAssemblies.AssemblyCollection.ItemData("System.Data.SQLite")
                If AssemblyObj Is Nothing Then
                    CurrentAssemblies.AssemblyCollection.Add(DatasetAssembly)
                End If
            End If

            CompilerResult = New CRCodeDom(CRJob.FilePath, CRJob.CompiledFilePath, CRJob.CompileAsEXE)

            If Not CurrentAssemblies.AssemblyCollection Is Nothing Then
                CompilerResult.AdditionalAssemblies = CurrentAssemblies.AssemblyCollection
            End If

            If CompilerResult.CompileVB Then

                Dim cpOut As StringBuilder

                cpOut = New StringBuilder()

                For Each MessageLine In CompilerResult.Output

                    cpOut.Append(MessageLine & vbCrLf)

                Next

                CompileDoc.Output = cpOut.ToString

                CpErr.BuildCollection(CompilerResult.Errors)

                CompileDoc.CompileErrors = CpErr


                If InStr(CompileDoc.Output, "Error") <> 0 Then CompileDoc.CompileErrors.HasErrors = True
                If InStr(CompileDoc.Output, "Fatal") <> 0 Then CompileDoc.CompileErrors.HasErrors = True
            End If
            If Not Local Then
                Msg = New PririRia.CRProcessCommand("PROCESSCOMPILEDATASETJOB", PririRia.CRProcessCommand.CRCommandState.Timedout)
                Msg.ObjectToProcess = CompileDoc
                Me.Send(Msg)
            End If

        Catch ex As Exception
            If Not Local Then
                CRServer_SendError(FormatEx(ex), 0, "ProcessUploadCompiledJob", "c. Attempting to compile and save job", "")
            Else
                Throw ex
            End If
        Finally
            If Not JobText Is Nothing Then
                JobText.Close()
                JobText = Nothing
            End If

            CRJob = Nothing

        End Try

        If Not Local Then
            CompileDoc = Nothing
        End If

        CompileDatasetJob = CompileDoc
    End Function

    Private Sub ProcessDownloadCompressedFile(ByVal obj As Object)

        Dim AppCmd As PririRia.CRProcessCommand
        Dim MemObj As Byte()

        Dim BinaryReader As FileStream = Nothing

        If Not TypeOf (obj) Is PririRia.CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage Object", 0, "ProcessDownloadComponent", "a. Checking for valid CRSimpleMessage Object in ProcessDownloadCompressedFile", "")
            Exit Sub
        End If

        Try

            Dim SimpleMsg As PririRia.CRSimpleMessage = CType(obj, PririRia.CRSimpleMessage)
            Dim AbsoluteDBFile As String = SimpleMsg.Message
            Dim AbsoluteDBFilePath As String = SimpleMsg.UDF1

            If AbsoluteDBFilePath Is Nothing Then AbsoluteDBFilePath = ""

            If AbsoluteDBFilePath.Chars(AbsoluteDBFilePath.Length - 1) <> "\"c Then AbsoluteDBFilePath &= "\"

            If Not IsInsideCacheFolders(AbsoluteDBFilePath) Then
                CRServer_SendError("Path given is not a cache folder", 0, "ProcessDownloadCompressedFile", "b. Checking for valid path in ProcessDownloadCompressedFile", "[" & AbsoluteDBFilePath & "]")
                Exit Sub
            End If

            If Not File.Exists(AbsoluteDBFile) Then
                CRServer_SendError("File name given does not exist", 0, "ProcessDownloadCompressedFile", "b. Checking for valid file in ProcessDownloadCompressedFile", "[" & AbsoluteDBFile & "]")
                Exit Sub
            End If

            'need to zip the file first

            Dim BSZFile As String
            Dim FZip As New FastZip

            FZip.RestoreDateTimeOnExtract = True
            FZip.CreateEmptyDirectories = False
            FZip.Password = "ZIP_PASSWORD_PLACEHOLDER"

            FZip.CreateZip(AbsoluteDBFilePath & "CACHE.BSZ", AbsoluteDBFilePath, False, "CACHE.DB")

            FZip = Nothing

            BSZFile = AbsoluteDBFilePath & "CACHE.BSZ"

            Dim FileObject As PririRia.DownloadFileObject = New PririRia.DownloadFileObject()

            FileObject.FileName = BSZFile

            BinaryReader = New FileStream(BSZFile, FileMode.Open, FileAccess.Read)
            ReDim MemObj(CType(BinaryReader.Length - 1, Integer))
            BinaryReader.Read(MemObj, 0, MemObj.Length)
            FileObject.MemStream = New MemoryStream(MemObj)

            ReDim MemObj(0)

            Dim MessageObject As CRSimpleMessage = New CRSimpleMessage("CACHE.BSZ")

            MessageObject.Obj = FileObject

            AppCmd = New PririRia.CRProcessCommand("PROCESSDOWNLOADCOMPRESSEDFILE", PririRia.CRProcessCommand.CRCommandState.Timedout)
            AppCmd.ObjectToProcess = MessageObject
            Me.Send(AppCmd)

        Catch ex As Exception

            CRServer_SendError(FormatEx(ex), 0, "ProcessDownloadCompressedFile", "c. Attempting to download compressed file", "")

        Finally

            If Not BinaryReader Is Nothing Then
                BinaryReader.Close()
                BinaryReader.Dispose()
                BinaryReader = Nothing
            End If

        End Try

    End Sub

    Private Function IsInsideCacheFolders(ByVal FolderPath As String) As Boolean
        Dim Target As String = Path.GetFullPath(FolderPath)
        For Each Base As String In New String() {ReportCacheFilesPath, ScheduledOlapReportsPath, SharedScheduledOlapReportsPath}
            Dim FullBase As String
            If String.IsNullOrEmpty(Base) Then
                FullBase = Directory.GetCurrentDirectory()
            Else
                FullBase = Path.GetFullPath(Base)
            End If
            If Not (FullBase.EndsWith("\") OrElse FullBase.EndsWith(Path.DirectorySeparatorChar)) Then FullBase &= Path.DirectorySeparatorChar
            If Target.StartsWith(FullBase, StringComparison.OrdinalIgnoreCase) Then Return True
        Next
        Return False
    End Function

#End Region


End Class
