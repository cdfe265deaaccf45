Imports CRServerInit.CR
Imports CRAdmin.CRAdmin

Partial Public Class CRServer
    Inherits PelreTo.PririRia.SmartConnection
    Implements PelreTo.PririRia.IServer
    Implements PelreTo.PririRia.IServerFactory

    Private Sub ProcessCompileJobs(ByVal obj As Object)
        Dim ServerInitFile As CRServerInitFile = Nothing
        Dim MyServer_ApplicationDomainFunctions As Server_ApplicationDomainFunctions
        Dim MyJob As PelreTo.PririRia.UploadCompiledJob
        Dim MyJobs As PelreTo.PririRia.UploadCompiledJobs
        Dim CRProcessCommand As PelreTo.PririRia.CRProcessCommand
        Dim vWorld As CRAdmin.CRAdmin.CRJobWorld
        Dim MyAppDomain As CRApplicationDomain
        Dim mycRApplicationDomain As CRApplicationDomain = Nothing
        Dim THEAPPDOMAIN As String
        Dim CodeGenerated As Boolean
        Dim JobValidationInfo As PelreTo.PririRia.JobValidationInfo
        Dim mycrCompiler As XDoc.CRDocument.CRCompiler
        Dim mycrDocument As XDoc.CRDocument.XDocument
        Dim thejob As PelreTo.PririRia.UploadCompiledJob
        Dim xCode As String = ""
        Dim ThisObject As PelreTo.PririRia.CompilationReturnObject
        Dim CompilationResultObjects As PelreTo.PririRia.CompilationReturnObjects
        Dim thexdoc As XDoc.CRDocument.xDocumentIO
        Dim i As Integer = 0
        Dim timeout As Integer = 10 * 60

        Try
            ServerInitFile = New CRServerInitFile
            timeout = ServerInitFile.ConfigSettings.ServerTimeout
            ServerInitFile.Cleanup()
            ServerInitFile = Nothing
            If timeout < 30 Then
                timeout = 30
            End If
        Catch
            timeout = 10 * 60
        Finally
            If ServerInitFile IsNot Nothing Then
                ServerInitFile.Cleanup()
                ServerInitFile = Nothing
            End If
        End Try

        i = 1
        If TypeOf obj Is PelreTo.PririRia.UploadCompiledJobs Then
        Else
            CRServer_SendError("Expecting UploadCompiledJobs Collection", ErrorSeverity.Normal, "ProcessCompileJobs", "a. Checking for valid UploadCompileJobs Object in ProcessCompileJobs", "")
            Exit Sub
        End If

        Try
            i = 2
            MyJobs = DirectCast(obj, PelreTo.PririRia.UploadCompiledJobs)
            Dim NotInLoop As Boolean

            i = 3
            thexdoc = New XDoc.CRDocument.xDocumentIO
            MyServer_ApplicationDomainFunctions = New Server_ApplicationDomainFunctions
            MyServer_ApplicationDomainFunctions.ReadAppDomainFile()

            i = 4
            CompilationResultObjects = New PelreTo.PririRia.CompilationReturnObjects

            For Each MyJob In MyJobs
                i = 5
                NotInLoop = False
                mycrDocument = thexdoc.DeserializeDocFromFile(MyJob.FilePath)
                If mycrDocument Is Nothing Then
                Else
                    i = 6
                    THEAPPDOMAIN = mycrDocument.AppDomain

                    i = 7

                    'locate the appdomain for the job
                    mycRApplicationDomain = Nothing
                    For Each MyAppDomain In MyServer_ApplicationDomainFunctions.AppDomains
                        If MyAppDomain.m_ApplicationDomainName.ToUpper = THEAPPDOMAIN.ToUpper Then
                            mycRApplicationDomain = MyAppDomain
                            Exit For
                        End If
                    Next

                    i = 8

                    If mycRApplicationDomain Is Nothing Then
                        CompilationResultObjects.Add(CompileErrorObject(mycrDocument.DesignName, "Application domain not found: " & THEAPPDOMAIN))
                        Continue For
                    End If

                    vWorld = New CRAdmin.CRAdmin.CRJobWorld(MyJob.FilePath, mycRApplicationDomain.m_ApplicationDomainName, mycRApplicationDomain.m_FilePath)

                    JobValidationInfo = New PelreTo.PririRia.JobValidationInfo
                    JobValidationInfo.JobFilename = vWorld.JobPath
                    JobValidationInfo.JobName = vWorld.JobName
                    JobValidationInfo.AppDomain = mycRApplicationDomain.m_ApplicationDomainName
                    JobValidationInfo.AppDomainPath = mycRApplicationDomain.m_FilePath

                    JobValidationInfo = ProcessRequestJobValidationInfo(JobValidationInfo, True)
                    If JobValidationInfo IsNot Nothing AndAlso JobValidationInfo.VBImports IsNot Nothing Then
                        mycrDocument.ImportsUsingCode = JobValidationInfo.VBImports
                    End If
                    If JobValidationInfo Is Nothing Then
                        CompilationResultObjects.Add(CompileErrorObject(vWorld.JobName, "Unable to retrieve job validation information for job: " & vWorld.JobName))
                        Continue For
                    End If

                    i = 9

                    mycrCompiler = New XDoc.CRDocument.CRCompiler
                    mycrCompiler.Document = mycrDocument
                    mycrCompiler.AppDomain = mycRApplicationDomain
                    mycrCompiler.CodeStore = JobValidationInfo.CodeStoreItems
                    mycrCompiler.InstanceLocation = XDoc.CRDocument.CRCompiler.InstanceLocations.Server
                    mycrCompiler.SAPLicense = m_SAPLicense
                    xCode = ""

                    CodeGenerated = mycrCompiler.GenerateCode(TempFilesPath & mycrDocument.DesignName & ".vb", StartupPath & "CRCodeStore.xml",
                                            XDoc.CRDocument.CRCompiler.CodeTypes.JobFramework, vWorld.StatusFilePath, StartupPath)

                    i = 10

                    If CodeGenerated = True Then
                    Else
                        CRServer_SendError(mycrCompiler.ErrorString, ErrorSeverity.Normal, "ProcessCompileJobs", "b. Code Generation", "")
                        mycrCompiler = Nothing
                        Exit Sub
                    End If

                    i = 11
                    xCode = mycrCompiler.LastCodeRun
                    thexdoc.DumpTextToFile(vWorld.VBFileName, xCode)
                    mycrCompiler = Nothing

                    i = 12
                    thejob = New PelreTo.PririRia.UploadCompiledJob
                    thejob.FilePath = vWorld.VBFileName
                    thejob.CompileAsEXE = True
                    If mycrDocument.JobType = XDoc.CRDocument.XDocument.JobTypes.Batch Then
                        thejob.JobType = "Batch"
                    Else
                        thejob.JobType = "Job"
                    End If

                    thejob.CompiledFilePath = vWorld.JobPath

                    thejob.AppDomain = mycRApplicationDomain.m_ApplicationDomainName
                    thejob.AppDomainPath = mycRApplicationDomain.m_FilePath
                    thejob.JobName = mycrDocument.DesignName
                    thejob.MemStream = New IO.MemoryStream(System.Text.Encoding.Default.GetBytes(xCode))

                    i = 13
                    ThisObject = Nothing
                    ThisObject = ProcessUploadCompiledJob(thejob, True)
                    ThisObject.TheCode = xCode
                    CompilationResultObjects.Add(ThisObject)

                    i = 14
                    If IO.File.Exists(TempFilesPath & mycrDocument.DesignName & ".vb") Then
                        Try
                            IO.File.Delete(TempFilesPath & mycrDocument.DesignName & ".vb")
                        Catch
                        End Try
                    End If

                End If
            Next

            i = 15
            CRProcessCommand = New PelreTo.PririRia.CRProcessCommand("PROCESSCOMPILEJOBS", PelreTo.PririRia.CRProcessCommand.CRCommandState.Replying)
            CRProcessCommand.ObjectToProcess = CompilationResultObjects
            Me.Send(CRProcessCommand)

        Catch ex As Exception
            CRServer_SendError(FormatEx(ex) & vbCrLf & "Line: [" & i.ToString & "]", ErrorSeverity.Normal, "ProcessCompileJobs", "c. Attempting to compile list of jobs", "")
        Finally
            vWorld = Nothing
            JobValidationInfo = Nothing
            mycRApplicationDomain = Nothing
            mycrCompiler = Nothing
            MyJob = Nothing
            MyJobs = Nothing
            MyServer_ApplicationDomainFunctions = Nothing
            thexdoc = Nothing
        End Try


    End Sub

    'The result for a job that could not be compiled
    Private Function CompileErrorObject(ByVal JobName As String, ByVal Message As String) As PelreTo.PririRia.CompilationReturnObject
        CompileErrorObject = New PelreTo.PririRia.CompilationReturnObject
        CompileErrorObject.JobName = JobName
        CompileErrorObject.Status = "ERROR"
        CompileErrorObject.CompileErrors = New PelreTo.PririRia.CRCompilerErrorCollection
        CompileErrorObject.CompileErrors.HasErrors = True
        CompileErrorObject.AdditionalMessages = Message
    End Function

    Private Sub ProcessUploadCompiledCacheJob(ByVal obj As Object)
        Dim outstr As System.IO.FileStream = Nothing
        Dim strjobdirectory As String
        Dim CRProcessCommand As PelreTo.PririRia.CRProcessCommand
        Dim ThisObject As PelreTo.PririRia.CompilationReturnObject
        Dim thejob As PelreTo.PririRia.UploadCompiledJob
        Dim thejobstatusfilename As String
        Dim theCompile As XDoc.CRDocument.CRCodeDom
        Dim CompileErrors As PelreTo.PririRia.CRCompilerErrorCollection
        Dim CompileError As PelreTo.PririRia.CRCompilerError
        Dim theresult As String
        Dim JobStatusFunctions As CRAdmin.CRAdmin.CRJobStatusFunctions = Nothing
        Dim myCRAssembly As CRAdmin.CRAdmin.CRAssembly = Nothing
        Dim AppDomainFuncs As CRAdmin.CRAdmin.CRAssemblyFunctions
        Dim AdditionalSearchPath As String = ""
        Dim ServerInitFile As CRServerInitFile = Nothing
        Dim timeout As Integer = 10 * 60


        Try
            ServerInitFile = New CRServerInitFile
            timeout = ServerInitFile.ConfigSettings.ServerTimeout
            ServerInitFile.Cleanup()
            ServerInitFile = Nothing
            If timeout < 30 Then
                timeout = 30
            End If
        Catch
            timeout = 10 * 60
        Finally
            If ServerInitFile IsNot Nothing Then
                ServerInitFile.Cleanup()
                ServerInitFile = Nothing
            End If
        End Try

        If TypeOf obj Is PelreTo.PririRia.UploadCompiledJob Then
        Else
            CRServer_SendError("Expecting UploadCompiledJob Object", ErrorSeverity.Normal, "ProcessUploadCompiledCacheJob", "a. Checking for valid UploadCompiledJob Object in ProcessUploadCompiledCacheJob", "")
            Exit Sub
        End If

        Try
            thejob = DirectCast(obj, PelreTo.PririRia.UploadCompiledJob)

            'setup job cache dir
            strjobdirectory = CacheFilesPath & thejob.JobName & "\"
            If IO.Directory.Exists(CacheFilesPath) Then
            Else
                IO.Directory.CreateDirectory(CacheFilesPath)
            End If
            If IO.Directory.Exists(strjobdirectory) Then
            Else
                IO.Directory.CreateDirectory(strjobdirectory)
            End If


            If IO.File.Exists(thejob.FilePath) Then
                IO.File.Delete(thejob.FilePath)
            End If
            outstr = New IO.FileStream(thejob.FilePath, IO.FileMode.Create)
            thejob.MemStream.WriteTo(outstr)
            outstr.Flush()
            outstr.Close()
            outstr = Nothing

            ThisObject = New PelreTo.PririRia.CompilationReturnObject
            CompileErrors = New PelreTo.PririRia.CRCompilerErrorCollection
            ThisObject.Status = "OK"

            Dim CurrentAppPath As String = System.AppDomain.CurrentDomain.BaseDirectory
            If CurrentAppPath(CurrentAppPath.Length - 1) <> "\" Then CurrentAppPath = CurrentAppPath & "\"

            Dim xstr As String = ""
            Try
                AdditionalSearchPath = strjobdirectory
                If AdditionalSearchPath(AdditionalSearchPath.Length - 1) <> "\" Then
                    AdditionalSearchPath = AdditionalSearchPath & "\"
                End If

                If IntPtr.Size = 8 Then
                    xstr = CurrentAppPath & "3rdParty\SQLite\x64\System.Data.SQLite.DLL"
                    IO.File.Copy(xstr, AdditionalSearchPath & "System.Data.SQLite.DLL", True)
                Else
                    xstr = CurrentAppPath & "3rdParty\SQLite\x32\System.Data.SQLite.DLL"
                    IO.File.Copy(xstr, AdditionalSearchPath & "System.Data.SQLite.DLL", True)
                End If

            Catch ex As Exception
                'do nothing
            End Try

            AppDomainFuncs = New CRAdmin.CRAdmin.CRAssemblyFunctions(CurrentAppPath & "CRAssemblies.xml", timeout)
            Dim LoadAssembliesResult As Boolean = AppDomainFuncs.LoadAssemblies()
            AppDomainFuncs.Cleanup()
            If AppDomainFuncs.AssemblyCollection IsNot Nothing Then
                For Each myCRAssembly In AppDomainFuncs.AssemblyCollection
                    If myCRAssembly.FromGAC Then
                    Else
                        If IO.File.Exists(myCRAssembly.AssemblyFullName) = True Then
                            Dim strSourceFile As String = myCRAssembly.AssemblyFullName
                            Dim strDestFile As String = strjobdirectory & myCRAssembly.AssemblyName & ".dll"
                            Try
                                If strSourceFile.ToUpper = strDestFile.ToUpper Then
                                Else
                                    IO.File.Copy(strSourceFile, strDestFile, True)
                                End If

                            Catch ex As Exception
                                CompileError = New PelreTo.PririRia.CRCompilerError
                                CompileErrors.HasWarnings = True
                                CompileError.IsOtherError = True
                                CompileError.ErrorText = "Unable to shadow copy referenced assembly: " & strDestFile & vbCrLf & "[" & PelreTo.PririRia.StreamHelper.ParseException(ex) & "]"
                                CompileErrors.Add(CompileError)
                            End Try

                        End If
                    End If
                Next
            End If
            Dim sqliteAssembly As New CRAdmin.CRAdmin.CRAssembly("System.Data.SQLite", "", xstr, False)
            Dim existingSqliteAssembly As CRAdmin.CRAdmin.CRAssembly = Nothing
            If AppDomainFuncs.AssemblyCollection IsNot Nothing Then
                existingSqliteAssembly = AppDomainFuncs.AssemblyCollection.ItemData("System.Data.SQLite")
                If existingSqliteAssembly Is Nothing Then
                    AppDomainFuncs.AssemblyCollection.Add(sqliteAssembly)
                End If
            End If


            theCompile = New XDoc.CRDocument.CRCodeDom(thejob.FilePath, thejob.CompiledFilePath, thejob.CompileAsEXE)

            If AppDomainFuncs.AssemblyCollection IsNot Nothing Then
                theCompile.AdditionalAssemblies = AppDomainFuncs.AssemblyCollection
            End If

            If theCompile.CompileVB = True Then
                Dim mysb As New System.Text.StringBuilder
                For Each theresult In theCompile.Output
                    mysb.Append(theresult & vbCrLf)
                Next
                ThisObject.Output = mysb.ToString
                CompileErrors.BuildCollection(theCompile.Errors)
                ThisObject.CompileErrors = CompileErrors
                If InStr(ThisObject.Output, "Error", CompareMethod.Binary) Then ThisObject.CompileErrors.HasErrors = True
                If InStr(ThisObject.Output, "Fatal", CompareMethod.Binary) Then ThisObject.CompileErrors.HasErrors = True
            Else
                CompileErrors.HasErrors = True
                ThisObject.CompileErrors = CompileErrors
                ThisObject.Status = "ERROR"
                ThisObject.AdditionalMessages = "Compilation failed for job: " & thejob.JobName
            End If


            thejobstatusfilename = strjobdirectory & thejob.JobName & "JobStatus.xml"
            Dim jobcontrolfilename As String = strjobdirectory & thejob.JobName & "Ctrl.crf"
            Dim joblogfilename As String = strjobdirectory & thejob.JobName & "Log.crf"
            Dim jobstatsfilename As String = strjobdirectory & thejob.JobName & "Stats.crf"



            If IO.File.Exists(thejobstatusfilename) Then
            Else
                Try
                    JobStatusFunctions = New CRAdmin.CRAdmin.CRJobStatusFunctions(thejobstatusfilename, timeout)
                    JobStatusFunctions.AddOrUpdateStatus(thejob.JobName, CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Ready,
                                                    CRAdmin.CRAdmin.CRJobStatus.JobTypes.Job,
                                                     CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateFrom, "", "", "0", "Cache")
                Catch
                Finally
                    If JobStatusFunctions IsNot Nothing Then
                        JobStatusFunctions.Cleanup()
                        JobStatusFunctions = Nothing
                    End If
                End Try

            End If
            theresult = _ResetJobFiles(thejob.JobName, "Job", thejobstatusfilename, jobcontrolfilename, joblogfilename, jobstatsfilename, "Cache", True, False)
            If theresult = "OK" Then
                If ThisObject.Status <> "ERROR" Then ThisObject.Status = "OK"
            Else
                CompileError = New PelreTo.PririRia.CRCompilerError
                CompileErrors.HasWarnings = True
                CompileError.IsOtherError = True
                CompileError.ErrorText = "Compilation Complete, however there was an error updating the Job status files: " & theresult
                CompileErrors.Add(CompileError)
                ThisObject.Status = "ERROR"
                ThisObject.AdditionalMessages = "Job compiled, however there was an error updating the Job status files: " & theresult
            End If

            CRProcessCommand = New PelreTo.PririRia.CRProcessCommand("PROCESSUPLOADCOMPILEDJOB", PelreTo.PririRia.CRProcessCommand.CRCommandState.Replying)
            CRProcessCommand.ObjectToProcess = ThisObject
            Me.Send(CRProcessCommand)

            thejob = Nothing

        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), ErrorSeverity.Normal, "ProcessUploadCompiledCacheJob", "c. Attempting to compile and save job", "")
        Finally
            If outstr IsNot Nothing Then
                outstr.Close()
                outstr = Nothing
            End If
        End Try
    End Sub

    Private Overloads Function ResetJobFiles(ByVal FullJobPathAndName As String,
                                             ByVal JobName As String, ByVal JobType As String,
                                             ByVal AppDomainName As String, ByVal LogIt As Boolean,
                                             ByVal OnSave As Boolean) As String

        Dim vWorld As CRAdmin.CRAdmin.CRJobWorld = Nothing
        Dim RelativePath As String

        Dim FndAppDomain As CRApplicationDomain = Nothing
        Dim thisAppDomain As CRApplicationDomain = Nothing

        Dim theServer_ApplicationDomainFunctions As Server_ApplicationDomainFunctions = Nothing

        Dim theResult As String = "OK"

        Dim ServerInitFile As CRServerInitFile = Nothing
        Dim timeout As Integer = 10 * 60

        Try
            ServerInitFile = New CRServerInitFile
            timeout = ServerInitFile.ConfigSettings.ServerTimeout
            ServerInitFile.Cleanup()
            ServerInitFile = Nothing
            If timeout < 30 Then
                timeout = 30
            End If
        Catch
            timeout = 10 * 60
        Finally
            If ServerInitFile IsNot Nothing Then
                ServerInitFile.Cleanup()
                ServerInitFile = Nothing
            End If
        End Try

        Try
            theServer_ApplicationDomainFunctions = New Server_ApplicationDomainFunctions
            theServer_ApplicationDomainFunctions.ReadAppDomainFile()

            For Each thisAppDomain In theServer_ApplicationDomainFunctions.AppDomains
                If thisAppDomain.m_ApplicationDomainName = AppDomainName Then
                    FndAppDomain = thisAppDomain
                    Exit For
                End If
            Next

            vWorld = New CRAdmin.CRAdmin.CRJobWorld
            RelativePath = vWorld.BuildRelativePathFromJobPath(FullJobPathAndName)
            vWorld.JobName = JobName
            vWorld.RelativePath = RelativePath
            vWorld.AppDomainName = AppDomainName
            vWorld.AppDomainPath = FndAppDomain.m_FilePath
            vWorld.SetupPaths()
            If IO.Directory.Exists(vWorld.ExePathOnly) = True Then
            Else
                IO.Directory.CreateDirectory(vWorld.ExePathOnly)
            End If

            theResult = _ResetJobFiles(JobName, JobType, vWorld.JobStatusFileName, vWorld.ControlFileName, vWorld.LogFileName,
                                   vWorld.StatsFileName, RelativePath, LogIt, OnSave)
        Catch ex As Exception
            theResult = ex.Message
        Finally
            If vWorld IsNot Nothing Then vWorld = Nothing
            If theServer_ApplicationDomainFunctions IsNot Nothing Then theServer_ApplicationDomainFunctions = Nothing
            If thisAppDomain IsNot Nothing Then thisAppDomain = Nothing
            If FndAppDomain IsNot Nothing Then FndAppDomain = Nothing
        End Try
        Return theResult
    End Function


    Private Overloads Function ForceResetJobFiles(ByVal FullJobPathAndName As String,
                                             ByVal JobName As String, ByVal JobType As String,
                                             ByVal AppDomainName As String, ByVal LogIt As Boolean,
                                             ByVal OnSave As Boolean) As String

        Dim vWorld As CRAdmin.CRAdmin.CRJobWorld = Nothing
        Dim RelativePath As String

        Dim FndAppDomain As CRApplicationDomain = Nothing
        Dim thisAppDomain As CRApplicationDomain = Nothing

        Dim theServer_ApplicationDomainFunctions As Server_ApplicationDomainFunctions = Nothing

        Dim theResult As String = "OK"

        Dim ServerInitFile As CRServerInitFile = Nothing
        Dim timeout As Integer = 10 * 60

        Try
            ServerInitFile = New CRServerInitFile
            timeout = ServerInitFile.ConfigSettings.ServerTimeout
            ServerInitFile.Cleanup()
            ServerInitFile = Nothing
            If timeout < 30 Then
                timeout = 30
            End If
        Catch
            timeout = 10 * 60
        Finally
            If ServerInitFile IsNot Nothing Then
                ServerInitFile.Cleanup()
                ServerInitFile = Nothing
            End If
        End Try

        Try
            theServer_ApplicationDomainFunctions = New Server_ApplicationDomainFunctions
            theServer_ApplicationDomainFunctions.ReadAppDomainFile()

            For Each thisAppDomain In theServer_ApplicationDomainFunctions.AppDomains
                If thisAppDomain.m_ApplicationDomainName = AppDomainName Then
                    FndAppDomain = thisAppDomain
                    Exit For
                End If
            Next

            vWorld = New CRAdmin.CRAdmin.CRJobWorld
            RelativePath = vWorld.BuildRelativePathFromJobPath(FullJobPathAndName)
            vWorld.JobName = JobName
            vWorld.RelativePath = RelativePath
            vWorld.AppDomainName = AppDomainName
            vWorld.AppDomainPath = FndAppDomain.m_FilePath
            vWorld.SetupPaths()
            If IO.Directory.Exists(vWorld.ExePathOnly) = True Then
            Else
                IO.Directory.CreateDirectory(vWorld.ExePathOnly)
            End If

            theResult = _ForceResetJobFiles(JobName, JobType, vWorld.JobStatusFileName, vWorld.ControlFileName, vWorld.LogFileName,
                                   vWorld.StatsFileName, RelativePath, LogIt, OnSave)
        Catch ex As Exception
            theResult = ex.Message
        Finally
            If vWorld IsNot Nothing Then vWorld = Nothing
            If theServer_ApplicationDomainFunctions IsNot Nothing Then theServer_ApplicationDomainFunctions = Nothing
            If thisAppDomain IsNot Nothing Then thisAppDomain = Nothing
            If FndAppDomain IsNot Nothing Then FndAppDomain = Nothing
        End Try
        Return theResult
    End Function


    Private Overloads Function _ResetJobFiles(ByVal Jobname As String, ByVal JobType As String, ByVal JobStatusFile As String, ByVal JobControlFile As String, ByVal JobLogFile As String, ByVal JobStatsFile As String, ByVal RelativePath As String, ByVal LogIt As Boolean, ByVal OnSave As Boolean) As String
        Dim JobStatusFunctions As CRAdmin.CRAdmin.CRJobStatusFunctions = Nothing
        Dim tstatus As CRAdmin.CRAdmin.CRJobStatus
        Dim jc As CRAdmin.CRAdmin.CRJobControl = Nothing
        Dim lf As CRAdmin.CRAdmin.CRLogEventFunctions = Nothing
        Dim jstat As CRAdmin.CRAdmin.CRJobStatisticsFunctions = Nothing
        Dim theResult As String = "OK"
        Dim ServerInitFile As CRServerInitFile = Nothing
        Dim timeout As Integer = 10 * 60

        Try
            ServerInitFile = New CRServerInitFile
            timeout = ServerInitFile.ConfigSettings.ServerTimeout
            ServerInitFile.Cleanup()
            ServerInitFile = Nothing
            If timeout < 30 Then
                timeout = 30
            End If
        Catch
            timeout = 10 * 60
        Finally
            If ServerInitFile IsNot Nothing Then
                ServerInitFile.Cleanup()
                ServerInitFile = Nothing
            End If
        End Try

        Try

            JobStatusFunctions = New CRAdmin.CRAdmin.CRJobStatusFunctions(JobStatusFile, timeout)
            JobStatusFunctions.LoadJobStatusList()
            tstatus = JobStatusFunctions.GetJobStatus(Jobname)
            If tstatus.JobStatus = CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Running Then
                'do not change status
            Else
                If OnSave = True Then
                    If tstatus.JobStatus = CRAdmin.CRAdmin.CRJobStatus.StatusTypes.NotCompiled Then
                        'don't save in that case
                    Else
                        If JobType = "Batch" Then
                            JobStatusFunctions.AddOrUpdateStatus(Jobname, CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Ready, CRAdmin.CRAdmin.CRJobStatus.JobTypes.Batch, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateFrom, "", "", "0", RelativePath)
                        Else
                            JobStatusFunctions.AddOrUpdateStatus(Jobname, CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Ready, CRAdmin.CRAdmin.CRJobStatus.JobTypes.Job, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateFrom, "", "", "0", RelativePath)
                        End If
                    End If
                Else
                    If JobType = "Batch" Then
                        JobStatusFunctions.AddOrUpdateStatus(Jobname, CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Ready, CRAdmin.CRAdmin.CRJobStatus.JobTypes.Batch, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateFrom, "", "", "0", RelativePath)
                    Else
                        JobStatusFunctions.AddOrUpdateStatus(Jobname, CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Ready, CRAdmin.CRAdmin.CRJobStatus.JobTypes.Job, CRAdmin.CRAdmin.CRJobStatusFunctions.UpdateFromToFlag.UpdateFrom, "", "", "0", RelativePath)
                    End If
                End If

                jc = New CRAdmin.CRAdmin.CRJobControl(JobControlFile, timeout)
                jc.SetFlag(CRAdmin.CRAdmin.CRJobControl.ControlTypes.Reset_Force)
                'add log event
                If LogIt = True Then
                    If IO.File.Exists(JobLogFile) Then
                        lf = New CRAdmin.CRAdmin.CRLogEventFunctions(JobLogFile, timeout)
                        lf.AddLogEvent(Jobname, CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational, "Reset called: " & Now)
                        lf.ManualFlush()
                    Else
                        lf = New CRAdmin.CRAdmin.CRLogEventFunctions(JobLogFile, timeout)
                        lf.CreateNew()
                        lf.ManualFlush()
                    End If
                End If

                'nuke stats
                If IO.File.Exists(JobStatsFile) Then
                    If OnSave = True Then
                        If tstatus.JobStatus = CRAdmin.CRAdmin.CRJobStatus.StatusTypes.NotCompiled Then
                            'don't reset stats
                        Else
                            jstat = New CRAdmin.CRAdmin.CRJobStatisticsFunctions(JobStatsFile, timeout)
                            jstat.ClearStatistics()
                        End If
                    Else
                        jstat = New CRAdmin.CRAdmin.CRJobStatisticsFunctions(JobStatsFile, timeout)
                        jstat.ClearStatistics()
                    End If
                End If
            End If

        Catch ex As Exception
            theResult = ex.Message
        Finally
            If JobStatusFunctions IsNot Nothing Then
                JobStatusFunctions.Cleanup()
                JobStatusFunctions = Nothing
            End If
            If jc IsNot Nothing Then
                jc.CleanUp()
                jc = Nothing
            End If
            If lf IsNot Nothing Then
                lf.Cleanup()
                lf = Nothing
            End If
            If jstat IsNot Nothing Then
                jstat.Cleanup()
                jstat = Nothing
            End If
        End Try
        Return theResult
    End Function

End Class
