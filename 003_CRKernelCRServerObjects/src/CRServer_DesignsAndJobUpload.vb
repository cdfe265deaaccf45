Option Strict Off
Option Explicit On 
Imports CRAdmin.CRAdmin
Imports CRAdmin.CRAdmin.CRAddressBookFunctions
Imports CRAdmin.CRAdmin.CRAlertFunctions
Imports CRAdmin.CRAdmin.CRParser
Imports CRAdmin.CRAdmin.CRSchedulerFunctions
Imports System.ComponentModel.Design
Imports System.IO
Imports System.Web.Mail
Imports System.Web.Mail.SmtpMail
Imports System.Threading
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Text
Imports CRAdmin.CRAdmin.CRServerEvents
Imports CRAdmin.CRAdmin.CRServerEvent
Imports CRAdmin.CRAdmin.Server_LogEventFunctions
Imports CRAdmin.CRAdmin.CRServerLogSummary
Imports CRAdmin.CRAdmin.CRLogEventFunctions
Imports CRAppConfig.AppConfig
Imports CRServerInit.CR
Imports PelreTo.PririRia
Imports PelreTo.PririRia.CRProcessCommand
Imports PelreTo.PririRia.MessageEndPointType
Imports PelreTo.PririRia.CRSchedulerArgs
Imports DrataRa.DrataRa
Imports CRODBC.ODBC
Imports CRFusion.CRFusion.CRFusion
Imports CROLEDB.OLEDB
Imports CRManagement.CRManagement.CRManagement
Imports CRUsersRoles.CRUsersRoles.CRUsersRoles
Imports CRUsersRoles.CRUsersRoles.CRUser
Imports CRUsersRoles.CRUsersRoles.CRUsers
Imports CRUsersRoles.CRUsersRoles.CRAccessControl
Imports EvmeLio.Edi
Imports EvmeLio.Edi.EdiCodes
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.Checksums
Imports ICSharpCode.SharpZipLib.Core
Imports CRScheduler.CRSchedule
Imports XDoc.CRDocument
Imports CREvaluator
Imports CRFileDistributor.CRFilePackager.DocumentCreation
Imports CRFiles.CRFileFunctions
Imports XDoc
Imports VersionManager.Versioning
Imports DBInstance.Database
Imports System.Data.OleDb
Imports System.Math
Imports System.DirectoryServices
Imports System.Web.UI.HtmlControls
Imports System.Data.Odbc

Partial Public Class CRServer
    Inherits PelreTo.PririRia.SmartConnection

    'OK 3.2.0 Processing
    Private Sub ProcessDeleteCacheDirectory(ByVal obj As Object)
        Dim rpc As PelreTo.PririRia.CRProcessCommand
        Dim message As PelreTo.PririRia.CRSimpleMessage = New CRSimpleMessage("None")
        Dim ControlFile As String
        Dim rtnMessage As PelreTo.PririRia.CRSimpleMessage
        Dim Status As Boolean = False
        Dim count As Integer
        Dim folderName As String
        Dim StatusFile As String

        If TypeOf (obj) Is PelreTo.PririRia.CRSimpleMessage = False Then
            CRServer_SendError("Expecting CRSimpleMessage Structure with cache directory command", 0, "ProcessDeleteCacheDirectory", "a. Checking for valid structure in ProcessDeleteCacheDirectory", "")
            Return
        End If

        Try
            message = CType(obj, PelreTo.PririRia.CRSimpleMessage)
            folderName = message.Message

            ControlFile = message.UDF1
            StatusFile = message.UDF2

            If Directory.Exists(folderName) = False Then
                rtnMessage = New CRSimpleMessage("Folder does not exist")
                rpc = New PelreTo.PririRia.CRProcessCommand("PROCESSDELETECACHEDIRECTORY", PelreTo.PririRia.CRProcessCommand.CRCommandState.REQUEST_VALID)
                rpc.ObjectToProcess = rtnMessage
                Send(rpc)
                Return
            End If

            If Path.GetFullPath(folderName).ToUpper().StartsWith(Path.GetFullPath(CacheFilesPath).ToUpper()) Then
                If StopJobAndVerify(ControlFile, StatusFile) = True Then
                    For count = 1 To 10
                        Try
                            Directory.Delete(folderName, True)
                            Exit For
                        Catch ex As Exception
                            Thread.Sleep(1000)
                        End Try

                        If count > 10 Then Exit For
                    Next
                End If

                If Directory.Exists(folderName) = False Then
                    rtnMessage = New CRSimpleMessage("OK")
                    rpc = New PelreTo.PririRia.CRProcessCommand("PROCESSDELETECACHEDIRECTORY", PelreTo.PririRia.CRProcessCommand.CRCommandState.REQUEST_VALID)
                    rpc.ObjectToProcess = rtnMessage
                    Send(rpc)
                Else
                    rtnMessage = New CRSimpleMessage("Unable to delete cache directory")
                    rpc = New PelreTo.PririRia.CRProcessCommand("PROCESSDELETECACHEDIRECTORY", PelreTo.PririRia.CRProcessCommand.CRCommandState.REQUEST_VALID)
                    rpc.ObjectToProcess = rtnMessage
                    Send(rpc)
                End If
            Else
                rtnMessage = New CRSimpleMessage("Illegal operation: Attempting to delete a directory other than cache directory (" & folderName & ")")
                rpc = New PelreTo.PririRia.CRProcessCommand("PROCESSDELETECACHEDIRECTORY", PelreTo.PririRia.CRProcessCommand.CRCommandState.REQUEST_VALID)
                rpc.ObjectToProcess = rtnMessage
                Send(rpc)
            End If
        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessDeleteCacheDirecotory", "c. Attempting to remove cache directory", message.Message)
        End Try
    End Sub

    Private Function StopJobAndVerify(ByVal ControlFile As String, ByVal StatusFile As String) As Boolean
        Dim cw As CRCacheWorker
        Dim status As Boolean = False
        Try
            cw = New CRCacheWorker
            cw.JobControlFile = ControlFile
            cw.JobStatusFile = StatusFile
            status = cw.StopCacheJob(60)
        Catch
            status = False
        End Try
        Return status
    End Function

    Private Sub ProcessRemoveFile(ByVal obj As Object)
        Dim rpc As PelreTo.PririRia.CRProcessCommand
        Dim Command As String
        Dim FilePath As String
        Dim message As PelreTo.PririRia.CRSimpleMessage = New CRSimpleMessage("None")
        Dim rtnMessage As PelreTo.PririRia.CRSimpleMessage
        Dim Status As Boolean = False
        If TypeOf (obj) Is PelreTo.PririRia.CRSimpleMessage = False Then
            CRServer_SendError("Expecting CRSimpleMessage Structure with filepath", 0, "ProcessRemoveFile", "a. Checking for valid structure in ProcessRemoveFile", "")
            Return
        End If
        Try
            message = CType(obj, PelreTo.PririRia.CRSimpleMessage)
            Command = message.Message
            FilePath = message.UDF1
            If Command = "REMOVEFILE" Then
                If File.Exists(FilePath) = False Then
                    rtnMessage = New CRSimpleMessage("File does not exist")
                    rpc = New PelreTo.PririRia.CRProcessCommand("FILEIO_FILEREMOVED", PelreTo.PririRia.CRProcessCommand.CRCommandState.REQUEST_VALID)
                    rpc.ObjectToProcess = rtnMessage
                    Send(rpc)
                    Return
                End If

                File.Delete(FilePath)

                If File.Exists(FilePath) = False Then
                    rtnMessage = New CRSimpleMessage("OK")
                    rpc = New PelreTo.PririRia.CRProcessCommand("FILEIO_FILEREMOVED", PelreTo.PririRia.CRProcessCommand.CRCommandState.REQUEST_VALID)
                    rpc.ObjectToProcess = rtnMessage
                    Send(rpc)
                Else
                    CRServer_SendError("Error removing file, may be in use.", 0, "ProcessRemoveFile", "b. Attempting to remove file", message.Message & " - " & message.UDF1)
                End If
            End If
        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessRemoveFile", "c. Attempting to remove file", message.Message & " - " & message.UDF1)
        End Try
    End Sub

    Private Sub ProcessSaveDesign(ByVal obj As Object)
        Dim rpc As PelreTo.PririRia.CRProcessCommand
        Dim fileText As String = ""
        Dim objJob As RemoteDesignObject
        Dim fs As FileStream
        Dim text As String
        Dim status As String
        Dim asw As CRApplicationDomain = Nothing
        Dim AssignedAppDomain As CRApplicationDomain
        Dim awd As CRAdmin.CRAdmin.Server_ApplicationDomainFunctions
        Dim mess As PelreTo.PririRia.CRSimpleMessage
        Dim bwJob As CRJobWorld
        Dim SourceJobPath As String
        Dim OldJob As CRJobWorld
        Dim SourceFilePath As String
        Dim DirEntries() As String
        Dim DestinationFilePath As String
        Dim Count As Integer
        Dim SaveAsError As String = ""

        If TypeOf (obj) Is PelreTo.PririRia.RemoteDesignObject = False Then
            CRServer_SendError("Expecting RemoteDesignObject", 0, "ProcessSaveDesign", "a. Checking for valid RemoteDesignObject in ProcessSaveDesign", "")
            Return
        End If

        Try
            objJob = CType(obj, PelreTo.PririRia.RemoteDesignObject)

            fs = New FileStream(objJob.FilePath, FileMode.Create)

            objJob.MemStream.WriteTo(fs)
            fs.Close()
            '''OK 3.2.0 - Make a parent call to save the JOBSTATUS file

            status = ResetJobFiles(objJob.FilePath, objJob.JobName, objJob.JobType, objJob.AppDomainName, False, True)

            '7.5.1
            Try
                If (objJob.SaveAsFlag = True) Then
                    If (objJob.SaveAsFromJobPath Is Nothing = False) Then
                        If (objJob.SaveAsFromJobPath = "") Then
                            Exit Try
                        End If

                        SourceJobPath = objJob.SaveAsFromJobPath

                        awd = New CRAdmin.CRAdmin.Server_ApplicationDomainFunctions
                        awd.ReadAppDomainFile()

                        For Each AssignedAppDomain In awd.AppDomains
                            If AssignedAppDomain.m_ApplicationDomainName = objJob.SaveAsFromAppDomain Then
                                asw = AssignedAppDomain
                                Exit For
                            End If
                        Next
                        OldJob = New CRJobWorld
                        text = OldJob.BuildRelativePathFromJobPath(SourceJobPath)
                        OldJob.JobName = objJob.SaveAsFromDesignName
                        OldJob.RelativePath = text
                        OldJob.AppDomainName = objJob.SaveAsFromAppDomain
                        OldJob.AppDomainPath = asw.m_FilePath
                        OldJob.SetupPaths()

                        For Each AssignedAppDomain In awd.AppDomains
                            If AssignedAppDomain.m_ApplicationDomainName = objJob.AppDomainName Then
                                asw = AssignedAppDomain
                                Exit For
                            End If
                        Next
                        bwJob = New CRJobWorld
                        text = bwJob.BuildRelativePathFromJobPath(objJob.FilePath)
                        bwJob.JobName = objJob.JobName
                        bwJob.RelativePath = text
                        bwJob.AppDomainName = objJob.AppDomainName
                        bwJob.AppDomainPath = asw.m_FilePath
                        bwJob.SetupPaths()

                        Try
                            If (File.Exists(OldJob.ParameterFileName) = True) Then
                                File.Copy(OldJob.ParameterFileName, bwJob.ParameterFileName, True)
                            End If
                        Catch exop8 As System.Exception
                            SaveAsError = FormatEx(exop8)
                        End Try

                        Try
                            DirEntries = System.IO.Directory.GetFiles(OldJob.ExePathOnly)
                            If Not DirEntries Is Nothing Then
                                For Count = 0 To DirEntries.GetUpperBound(0)
                                    If Not DirEntries(Count) Is Nothing Then
                                        fileText = Path.GetExtension(DirEntries(Count))
                                        fileText = fileText.Replace(".", "")

                                        If fileText.ToUpper = "XML" Then
                                            If File.Exists(DirEntries(Count)) = True Then
                                                SourceFilePath = OldJob.ExePathOnly
                                                If Not SourceFilePath(SourceFilePath.Length - 1) = "\" Then
                                                    SourceFilePath = SourceFilePath & "\"
                                                End If
                                                SourceFilePath = SourceFilePath & Path.GetFileName(DirEntries(Count))

                                                DestinationFilePath = bwJob.ExePathOnly
                                                If Not DestinationFilePath(DestinationFilePath.Length - 1) = "\" Then
                                                    DestinationFilePath = DestinationFilePath & "\"
                                                End If
                                                DestinationFilePath = DestinationFilePath & Path.GetFileName(DirEntries(Count))

                                                System.IO.File.Copy(SourceFilePath, DestinationFilePath, True)
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                        Catch ex1 As System.Exception
                            SaveAsError = FormatEx(ex1)
                        End Try

                    End If
                End If
            Catch ex2 As System.Exception
                SaveAsError = FormatEx(ex2)
            Finally
                objJob.SaveAsFlag = False
            End Try

            If status <> "OK" Then
                CRServer_SendError("Job saved, however there was an error updating the Job status files", 0, "ProcessSaveDesign", "b. Attempting to update status files on a saved design", status)
            ElseIf SaveAsError <> "" Then
                CRServer_SendError("Job saved, however the parameter and settings files of the job it was saved from could not be copied", 0, "ProcessSaveDesign", "d. Attempting to copy job files for saved design", SaveAsError)
            Else
                mess = New CRSimpleMessage("OK")
                rpc = New PelreTo.PririRia.CRProcessCommand("PROCESSSAVEDESIGN", PelreTo.PririRia.CRProcessCommand.CRCommandState.REQUEST_VALID)
                rpc.ObjectToProcess = mess
                Send(rpc)
            End If
        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessSaveDesign", "c. Attempting to save design document", "")
        Finally
            objJob = Nothing
            If fs Is Nothing = False Then
                fs.Close()
            End If
            fs = Nothing
            bwJob = Nothing
            OldJob = Nothing
            AssignedAppDomain = Nothing
            awd = Nothing
        End Try
    End Sub

    Private Sub ProcessOpenDesign(ByVal obj As Object)
        Dim rpc As PelreTo.PririRia.CRProcessCommand
        Dim objJob As RemoteDesignObject
        Dim fs As FileStream
        Dim sr As StreamReader
        Dim enc As System.Text.Encoding
        Dim jobName As String = ""
        Dim exePath As String = ""
        Dim EXEDate As Date = Nothing
        Dim EXEDateString As String = ""

        If TypeOf (obj) Is PelreTo.PririRia.RemoteDesignObject = False Then
            CRServer_SendError("Expecting RemoteDesignObject", 0, "ProcessSaveDesign", "a. Checking for valid RemoteDesignObject in ProcessOpenDesign", "")
            Return
        End If

        Try
            objJob = CType(obj, PelreTo.PririRia.RemoteDesignObject)
            enc = System.Text.Encoding.GetEncoding("ISO-8859-1")
            fs = New FileStream(objJob.FilePath, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(fs, enc)
            Dim line As String = ""

            line = sr.ReadToEnd()
            fs.Close()
            sr.Close()
            objJob.MemStream = New MemoryStream(enc.GetBytes(line))


            Try
                exePath = Path.GetDirectoryName(objJob.FilePath)
                If Not exePath(exePath.Length - 1) = "\" Then
                    exePath = exePath & "\"
                End If

                jobName = Path.GetFileNameWithoutExtension(objJob.FilePath)

                exePath = exePath & "crj_" & jobName & "\" & jobName & ".exe"

                If File.Exists(exePath) = True Then
                    EXEDate = File.GetLastWriteTime(exePath)
                    If EXEDate <> Nothing Then
                        If EXEDate.Year > 2000 Then
                            EXEDateString = Format(EXEDate, "MMM dd, yyyy - hh:mm:ss tt")
                        End If
                    End If
                End If

            Catch exFileCheck As System.Exception

            Finally
                objJob.EXEFileDate = EXEDateString
            End Try

            rpc = New PelreTo.PririRia.CRProcessCommand("PROCESSOPENDESIGN", PelreTo.PririRia.CRProcessCommand.CRCommandState.REQUEST_VALID)
            rpc.ObjectToProcess = objJob

            Send(rpc)
            fs = Nothing

        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessOpenDesign", "c. Attempting to open design document", "")
        End Try
    End Sub

    '--------------------------------------------------------------------------------------------------------------------------------------
    Private Function ProcessUploadCompiledJob(ByVal obj As Object, ByVal Local As Boolean) As CompilationReturnObject
        Dim uploadJob As UploadCompiledJob = Nothing
        Dim fs As FileStream = Nothing
        Dim crAssembly As CRAssembly = Nothing
        Dim asFns As CRAssemblyFunctions
        Dim jobWorld As CRJobWorld
        Dim crDom As CRCodeDom
        Dim errorCol As PelreTo.PririRia.CRCompilerErrorCollection
        Dim compError As PelreTo.PririRia.CRCompilerError
        Dim rspo As PelreTo.PririRia.CompilationReturnObject = Nothing
        Dim sourceAssemblyPath As String
        Dim destAssemblyPath As String
        Dim ServerTimeout As Integer = 600
        Dim rpc As PelreTo.PririRia.CRProcessCommand
        Dim UpdateStatus As String
        Dim ce As CRServerInit.CR.CRServerInitFile = Nothing
        Dim VersioningFlag As Boolean
        Dim keepLastXVersions As Integer = 0
        Dim VerGrp As VersionManager.Versioning.VersioningGroup = Nothing
        Dim VersioningPath As String = ""
        Dim Letter As String
        Dim logFns As CRLogEventFunctions = Nothing
        Dim JobPath As String = ""
        Dim ServerPath As String
        Dim SQLitePath As String = ""
        Dim tmpAssembly As CRAssembly
        Dim sqliteCache As CRAssembly
        Dim htmlAssembly As CRAssembly
        Dim Message2 As String
        Dim sb As Text.StringBuilder

        'New function coded to add support for Runtime copying Job specific references
        Try
            ce = New CRServerInit.CR.CRServerInitFile
            ServerTimeout = ce.ConfigSettings.ServerTimeout
            VersioningFlag = ce.ConfigSettings.UseVersioning
            keepLastXVersions = ce.ConfigSettings.KeepXNumberOfVersions
            If (keepLastXVersions = 0) Then keepLastXVersions = 10
            ce.Cleanup()
            ce = Nothing

            If (ServerTimeout < 30) Then ServerTimeout = 30
        Catch
            ServerTimeout = 600
        Finally
            If ce Is Nothing = False Then
                ce.Cleanup()
                ce = Nothing
            End If
        End Try

        If TypeOf (obj) Is PelreTo.PririRia.UploadCompiledJob = False Then
            If Local = False Then
                CRServer_SendError("Expecting UploadCompiledJob Object", 0, "ProcessUploadCompiledJob", "a. Checking for valid UploadCompiledJob Object in ProcessUploadCompiledJob", "")
                Return Nothing
            Else
                Return Nothing
            End If
        End If

        Try
            uploadJob = CType(obj, PelreTo.PririRia.UploadCompiledJob)


            If File.Exists(uploadJob.FilePath) = True Then
                File.Delete(uploadJob.FilePath)
            End If

            fs = New FileStream(uploadJob.FilePath, FileMode.Create)
            uploadJob.MemStream.WriteTo(fs)
            fs.Flush()

            fs.Close()
            fs = Nothing

            jobWorld = New CRJobWorld(uploadJob.FilePath, uploadJob.AppDomain, uploadJob.AppDomainPath)

            rspo = New PelreTo.PririRia.CompilationReturnObject
            rspo.JobName = jobWorld.JobName

            errorCol = New PelreTo.PririRia.CRCompilerErrorCollection()
            rspo.Status = "OK"

            ServerPath = System.AppDomain.CurrentDomain.BaseDirectory
            If Not ServerPath(ServerPath.Length - 1) = "\" Then ServerPath = ServerPath & "\"

            Try
                JobPath = jobWorld.ExePathOnly
                If Not JobPath(JobPath.Length - 1) = "\" Then JobPath = JobPath & "\"

                ' The SQLite provider and the map to the system's native SQLite library (one build for every platform).
                SQLitePath = ServerPath & "System.Data.SQLite.dll"
                File.Copy(SQLitePath, JobPath & "System.Data.SQLite.dll", True)
                File.Copy(SQLitePath & ".config", JobPath & "System.Data.SQLite.dll.config", True)

                File.Copy(ServerPath & "ICSharpCode.SharpZipLib.dll", JobPath & "ICSharpCode.SharpZipLib.dll", True)
                File.Copy(ServerPath & "HtmlAgilityPack.dll", JobPath & "HtmlAgilityPack.dll", True)
                File.Copy(ServerPath & "ValroDex.exe", JobPath & "ValroDex.exe", True)
                CopyReferencedAssemblies(ServerPath, JobPath, "ValroDex.exe")


            Catch ex As System.Exception

            End Try


            asFns = New CRAssemblyFunctions(ServerPath & "CRAssemblies.xml", ServerTimeout)

            Dim status As Boolean = asFns.LoadAssemblies()
            asFns.Cleanup()

            If asFns.AssemblyCollection Is Nothing = False Then
                For Each crAssembly In asFns.AssemblyCollection
                    If crAssembly.FromGAC = False Then
                        If File.Exists(crAssembly.AssemblyFullName) = False Then
                            Continue For
                        End If

                        sourceAssemblyPath = crAssembly.AssemblyFullName
                        destAssemblyPath = jobWorld.ExePathOnly & crAssembly.AssemblyName & ".dll"

                        Try
                            If sourceAssemblyPath.ToUpper <> destAssemblyPath.ToUpper Then
                                File.Copy(sourceAssemblyPath, destAssemblyPath, True)
                            End If
                        Catch ex As System.Exception
                            compError = New PelreTo.PririRia.CRCompilerError()
                            errorCol.HasWarnings = True
                            compError.IsOtherError = True
                            compError.ErrorText = "Unable to shadow copy referenced assembly: " & destAssemblyPath & vbNewLine & "[" & StreamHelper.ParseException(ex) & "]"
                            errorCol.Add(compError)
                        End Try

                    End If
                Next
            End If

            'Hard coded assemblies which must be present at runtime.
            If asFns.AssemblyCollection Is Nothing = False Then
                sqliteCache = New CRAssembly("System.Data.SQLite", "", SQLitePath, False)
                tmpAssembly = asFns.AssemblyCollection.ItemData("System.Data.SQLite")
                If tmpAssembly Is Nothing Then
                    asFns.AssemblyCollection.Add(sqliteCache)
                End If

                htmlAssembly = New CRAssembly("HTMLAgilityPack", "", ServerPath & "HTMLAgilityPack.dll", False)
                tmpAssembly = asFns.AssemblyCollection.ItemData("HTMLAgilityPack")
                If tmpAssembly Is Nothing Then
                    asFns.AssemblyCollection.Add(htmlAssembly)
                End If
            End If
            'End hard coded Assembly handling--------------------------------------------------------------------------------------


            'Getting/Putting JobImage into Job's EXE Folder; Added on 3/20/2014, 7.6.0
            Try
                If (uploadJob.JobImage Is Nothing = False AndAlso jobWorld Is Nothing = False) Then
                    Dim docBuilder As DocumentationBuilder = New DocumentationBuilder
                    If (File.Exists(jobWorld.ExePathOnly & "JobImage.jpg") = True) Then
                        Try
                            File.Delete(jobWorld.ExePathOnly & "JobImage.jpg")
                        Catch fileExc As System.Exception
                        End Try
                    End If

                    docBuilder.DumpMemoryStreamToFile(jobWorld.ExePathOnly & "JobImage.jpg", uploadJob.JobImage, False)
                    docBuilder = Nothing
                End If
            Catch exA As System.Exception

            End Try
            'Done putting JobImage.jpg into EXE Folder----------------------------------------------------------------------------------

            crDom = New CRCodeDom(uploadJob.FilePath, uploadJob.CompiledFilePath, uploadJob.CompileAsEXE)
            If asFns.AssemblyCollection Is Nothing = False Then
                crDom.AdditionalAssemblies = asFns.AssemblyCollection
            End If


            Dim bCompiled As Boolean = crDom.CompileVB()
            ''Initializing 2nd text (message2) for summary tab of designer; 1/17/2018
            sb = New StringBuilder
            For Each Message2 In crDom.Output
                sb.Append(Message2 & vbCrLf)
            Next
            rspo.Output = sb.ToString
            errorCol.BuildCollection(crDom.Errors)
            rspo.CompileErrors = errorCol

            If bCompiled = False Then
                rspo.CompileErrors.HasErrors = True
                rspo.Status = "ERROR"
            End If

            If InStr(rspo.Output, "Error") Then
                rspo.CompileErrors.HasErrors = True
            End If

            If InStr(rspo.Output, "Fatal") Then
                rspo.CompileErrors.HasErrors = True
            End If

            'OK 3.2.0 - Making a parent call to update the job status files.
            UpdateStatus = ResetJobFiles(uploadJob.FilePath, uploadJob.JobName, uploadJob.JobType, uploadJob.AppDomain, False, False)

            If UpdateStatus = "OK" Then
                If rspo.Status <> "ERROR" Then rspo.Status = "OK"
            Else
                compError = New PelreTo.PririRia.CRCompilerError()
                errorCol.HasWarnings = True
                compError.IsOtherError = True
                compError.ErrorText = "Compilation Complete, however there was an error updating the Job status files: " & UpdateStatus
                errorCol.Add(compError)

                rspo.Status = "ERROR"
                rspo.AdditionalMessages = "Job compiled, however there was an error updating the Job status files: " & UpdateStatus
            End If

            If VersioningFlag = True Then
                Try
                    VersioningPath = jobWorld.AppDomainPath

                    If Not VersioningPath(VersioningPath.Length - 1) = "\" Then
                        VersioningPath = VersioningPath & "\"
                    End If
                    VersioningPath = VersioningPath & jobWorld.AppDomainName & "\Versioning\"
                    VerGrp = New VersionManager.Versioning.VersioningGroup(jobWorld.JobName, VersioningPath, ServerTimeout)
                    VerGrp.AddFile(jobWorld.JobDesignFile)
                    VerGrp.AddFile(jobWorld.JobPath)
                    VerGrp.AddFile(jobWorld.ParameterFileName)
                    VerGrp.CopyVersionFiles()
                    VerGrp.CleanupVersions(jobWorld.JobName, keepLastXVersions)

                    Try

                        If File.Exists(jobWorld.LogFileName) = True Then
                            logFns = New CRLogEventFunctions(jobWorld.LogFileName, ServerTimeout)
                            logFns.AddLogEvent(jobWorld.JobName, CRLogEvent.LogEventTypes.Informational, "Versioning Message: " & vbNewLine & jobWorld.JobName & " has been compiled and a new version has been created")
                            logFns.ManualFlush()
                        Else
                            logFns = New CRLogEventFunctions(jobWorld.LogFileName, ServerTimeout)
                            logFns.CreateNew()
                            logFns.AddLogEvent(jobWorld.JobName, CRLogEvent.LogEventTypes.Informational, "Versioning Message: " & vbNewLine & jobWorld.JobName & " has been compiled and a new version has been created")
                            logFns.ManualFlush()
                        End If

                    Catch ex2 As System.Exception

                    Finally
                        If logFns Is Nothing = False Then
                            logFns.Cleanup()
                        End If
                        logFns = Nothing
                    End Try

                Catch ex As System.Exception
                    Try
                        If File.Exists(jobWorld.LogFileName) = True Then
                            logFns = New CRLogEventFunctions(jobWorld.LogFileName, ServerTimeout)
                            logFns.AddLogEvent(jobWorld.JobName, CRLogEvent.LogEventTypes.Informational, "Versioning: " & vbNewLine & ex.Message)
                            logFns.ManualFlush()
                        Else
                            logFns = New CRLogEventFunctions(jobWorld.LogFileName, ServerTimeout)
                            logFns.CreateNew()
                            logFns.AddLogEvent(jobWorld.JobName, CRLogEvent.LogEventTypes.Informational, "Versioning: " & vbNewLine & ex.Message)
                            logFns.ManualFlush()
                        End If

                    Catch ex2 As System.Exception

                    Finally
                        If logFns Is Nothing = False Then
                            logFns.Cleanup()
                        End If
                        logFns = Nothing
                    End Try
                Finally
                    If VerGrp Is Nothing = False Then
                        VerGrp.Cleanup()
                    End If

                    VerGrp = Nothing
                End Try
            End If

            If Local = False Then
                rpc = New PelreTo.PririRia.CRProcessCommand("PROCESSUPLOADCOMPILEDJOB", PelreTo.PririRia.CRProcessCommand.CRCommandState.REQUEST_VALID)
                rpc.ObjectToProcess = rspo

                Send(rpc)
            End If

        Catch ex As Exception
            If Local = False Then
                CRServer_SendError(FormatEx(ex), 0, "ProcessUploadCompiledJob", "c. Attempting to compile and save job", "")
            Else
                Throw ex
            End If
        Finally
            If fs Is Nothing = False Then
                fs.Close()
                fs = Nothing

            End If
        End Try

        Try
            Letter = uploadJob.FilePath
            If File.Exists(Letter) = True Then
                File.Delete(Letter)
            End If
        Catch ex As System.Exception

        Finally
            uploadJob = Nothing
        End Try

        If Local = False Then
            rspo = Nothing
        End If

        Return rspo
    End Function

End Class
