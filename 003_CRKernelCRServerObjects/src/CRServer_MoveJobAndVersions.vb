Imports System
Imports System.IO
Imports System.Xml
Imports System.Collections
Imports System.Security.Cryptography

Imports PelreTo
Imports PelreTo.PririRia

Imports CRText

Imports CRAdmin
Imports CRAdmin.CRAdmin

Imports CRODBC
Imports CRODBC.CRODBCFunctions

Imports CREvaluator.CREvaluator

Imports CRScheduler.CRServerObjects

Imports CRServerInit.CR

Imports CRUsersRoles.CRUsersRoles
Imports CRManagement.CRManagement

Imports CR33

Imports VersionManager.Versioning

Imports QueryDesignObjects.IQDQuery


Imports ICSharpCode.SharpZipLib.Checksums
Imports ICSharpCode.SharpZipLib.Zip
Imports ICSharpCode.SharpZipLib.GZip

Imports CRFilePackager
Imports CRFilePackager.CRPackager
Imports XDoc.PXmlParser
Imports XDoc.PXmlItems
Imports XDoc.PXmlShared

Partial Public Class CRServer
    Inherits PelreTo.PririRia.SmartConnection

#Region " ProcessMoveJob "

    Private Sub ProcessMoveJob(ByVal obj As Object)
        Dim objApp As CRApplicationDomain
        Dim objApplicationDomains As Server_ApplicationDomainFunctions
        Dim objCurrentApp As CRApplicationDomain
        Dim objJobStatusFunctions As CRJobStatusFunctions
        Dim objCurrentJob As CRJobWorld
        Dim objNewJob As CRJobWorld
        Dim objLogStream As MemoryStream

        Dim objSched As CRSchedulerFunctions

        Dim objFiles As ArrayList
        Dim strEventDetail As String
        Dim strDetail As String
        Dim objMove As FileMoveObject
        Dim strError As String = "OK"
        Dim objStatus As CRJobStatus
        Dim strAppDomainFilePath As String
        Dim strMessage As String
        Dim strNoUpdateList As String
        Dim opResults As Boolean
        Dim blnRunning As Boolean
        Dim tmp As String
        Dim info As CRServerDirectoryInfo
        Dim oFile As System.IO.FileInfo

        Dim nTimeout As Integer
        Dim objServerInitTmp As CRServerInitFile

        nTimeout = 600
        Try
            objServerInitTmp = New CRServerInitFile()
            nTimeout = objServerInitTmp.ConfigSettings.ServerTimeout
            objServerInitTmp.Cleanup()
            objServerInitTmp = Nothing
            If nTimeout < 30 Then
                nTimeout = 30
            End If
        Catch ex As Exception
            nTimeout = 600
        Finally
            If objServerInitTmp Is Nothing = False Then
                objServerInitTmp.Cleanup()
                objServerInitTmp = Nothing
            End If
        End Try

        Try
            objFiles = New ArrayList

            If TypeOf obj Is CRSimpleMessage = False Then
                CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessPackageJob", "a. Checking for valid CRSimpleMessage in ProcessMoveJob")
                Exit Sub
            End If

            Dim objSM As CRSimpleMessage = CType(obj, CRSimpleMessage)
            strMessage = objSM.Message
            strAppDomainFilePath = objSM.UDF1
            strDetail = objSM.UDF2
            strNoUpdateList = objSM.UDF3

            objApplicationDomains = New Server_ApplicationDomainFunctions()
            objApplicationDomains.ReadAppDomainFile()

            For Each objApp In objApplicationDomains.AppDomains()
                If objApp.m_ApplicationDomainName = strAppDomainFilePath Then
                    objCurrentApp = objApp
                    Exit For
                End If
            Next

            objCurrentJob = New CRJobWorld()
            tmp = objCurrentJob.BuildRelativePathFromJobPath(strMessage)
            objCurrentJob.JobName = strDetail
            objCurrentJob.RelativePath = tmp
            objCurrentJob.AppDomainName = strAppDomainFilePath
            objCurrentJob.AppDomainPath = objCurrentApp.m_FilePath
            objCurrentJob.SetupPaths()

            objNewJob = New CRJobWorld()
            tmp = objNewJob.BuildRelativePathFromJobPath(strNoUpdateList & objCurrentJob.JobName & ".xml")
            objNewJob.JobName = strDetail
            objNewJob.RelativePath = tmp
            objNewJob.AppDomainName = strAppDomainFilePath
            objNewJob.AppDomainPath = objCurrentApp.m_FilePath
            objNewJob.SetupPaths()

            If IsPathUnderFolder(objCurrentJob.ExePathOnly, objCurrentApp.m_FilePath) = False _
                OrElse IsPathUnderFolder(objCurrentJob.JobDesignFile, objCurrentApp.m_FilePath) = False _
                OrElse IsPathUnderFolder(objCurrentJob.JobPath, objCurrentApp.m_FilePath) = False _
                OrElse IsPathUnderFolder(objNewJob.ExePathOnly, objCurrentApp.m_FilePath) = False _
                OrElse IsPathUnderFolder(objNewJob.JobDesignFile, objCurrentApp.m_FilePath) = False Then
                CRServer_SendError("Job path is outside of the application domain folder", 0, "ProcessMoveJob", "b. Checking job paths in ProcessMoveJob")
                Exit Sub
            End If

            objJobStatusFunctions = New CRJobStatusFunctions(objCurrentJob.JobStatusFileName, nTimeout)

            blnRunning = False
            opResults = objJobStatusFunctions.LoadJobStatusList()
            If opResults = True Then
                For Each objStatus In objJobStatusFunctions.JobStatusCollection
                    If objStatus.JobName = strDetail Then
                        If objStatus.JobStatus = CRJobStatus.StatusTypes.Running Then
                            blnRunning = True
                            Exit For
                        Else
                            blnRunning = False
                            Exit For
                        End If
                    End If
                Next
            End If

            If blnRunning = True Then
                CRServer_SendError("Unable to move a job that is in the Running state", 0, "ProcessMoveJob", "c. Attempting to Move a Job in ProcessMoveJob")
                Exit Sub
            Else
                If blnRunning = False Then
                    If objFiles Is Nothing = True Then
                        objFiles = New ArrayList
                    End If

                    info = New CRServerDirectoryInfo(objCurrentJob.ExePathOnly)
                    If info Is Nothing = False AndAlso info.ServerFiles Is Nothing = False Then
                        For Each oFile In info.ServerFiles
                            Try
                                If oFile Is Nothing = False Then
                                    objMove = New FileMoveObject(oFile.FullName, objNewJob.ExePathOnly & oFile.Name)
                                    objFiles.Add(objMove)
                                End If
                            Catch
                            End Try
                        Next
                    End If

                    'add job.xml
                    objMove = New FileMoveObject(objCurrentJob.JobDesignFile, objNewJob.JobDesignFile)
                    objFiles.Add(objMove)

                    If Directory.Exists(objNewJob.ExePathOnly) = False Then
                        Try
                            Directory.CreateDirectory(objNewJob.ExePathOnly)
                        Catch ex As Exception
                            CRServer_SendError("Unable to create destination directory for job", 0, "ProcessMoveJob", "d. Attempting to Move a Job in ProcessMoveJob", StreamHelper.ParseException(ex))
                            Exit Sub
                        End Try
                    End If

                    strEventDetail = ""
                    For Each objMove In objFiles
                        Try
                            File.Copy(objMove.FromFile, objMove.ToFile, True)
                            strEventDetail = strEventDetail & ExtractFileName(objMove.FromFile).PadRight(50) & vbTab & "Success" & vbCrLf
                        Catch ex As Exception
                            strEventDetail = strEventDetail & ExtractFileName(objMove.FromFile).PadRight(50) & vbTab & "Failed" & vbCrLf & ex.Message & vbCrLf
                        End Try
                    Next

                    Dim intInStrResults As Integer
                    intInStrResults = InStr(strEventDetail, "Failed")
                    If intInStrResults > 0 Then
                        CRServer_SendError("Job move attempt failed, please see log.  The job move has been aborted and the original job still exists.", 0, "ProcessMoveJob", "e. Attempting to Move a Job in ProcessMoveJob", strEventDetail)
                        'roll back the file moves
                        For Each objMove In objFiles
                            Try
                                If File.Exists(objMove.ToFile) = True Then
                                    Try
                                        File.Delete(objMove.ToFile)
                                    Catch exIn As Exception
                                        strEventDetail = exIn.Message
                                    End Try
                                End If
                            Catch ex As Exception
                                strEventDetail = ex.Message
                            End Try
                        Next

                        'remove the folder and any files
                        Try
                            If Directory.Exists(objNewJob.ExePathOnly) = True Then
                                Directory.Delete(objNewJob.ExePathOnly, True)
                            End If
                        Catch exOut As Exception
                            strEventDetail = exOut.Message
                        End Try

                        Exit Sub
                    End If

                    If File.Exists(objNewJob.JobStatusFileName) = False Then
                        Try
                            If objJobStatusFunctions Is Nothing = False Then
                                objJobStatusFunctions.Cleanup()
                                objJobStatusFunctions = Nothing
                            End If
                            objJobStatusFunctions = New CRJobStatusFunctions(objNewJob.JobStatusFileName, nTimeout)
                            objJobStatusFunctions.AddOrUpdateStatus(objNewJob.JobName, CRJobStatus.StatusTypes.Finished, CRJobStatus.JobTypes.Job, CRJobStatusFunctions.UpdateFromToFlag.UpdateBoth, "", "", "0", objNewJob.RelativePath)
                        Catch
                        Finally
                            If objJobStatusFunctions Is Nothing = False Then
                                objJobStatusFunctions.Cleanup()
                                objJobStatusFunctions = Nothing
                            End If
                        End Try
                    End If

                    strError = _ResetJobFiles(objNewJob.JobName, "Job", objNewJob.JobStatusFileName, objNewJob.ControlFileName, objNewJob.LogFileName, objNewJob.StatsFileName, objNewJob.RelativePath, True, False)
                    If strError <> "OK" Then
                        CRServer_SendError("Unable to set up the moved job's files.  The original job still exists.", 0, "ProcessMoveJob", "e2. Attempting to Move a Job in ProcessMoveJob", strError)
                        Exit Sub
                    End If

                    Try
                        objSched = New CRSchedulerFunctions(objNewJob.SchedulerPath, nTimeout)
                        objSched.LoadSchedule()
                        Dim objSchedJob As CRScheduler.CRServerObjects.CRScheduler
                        Dim objNewSchedJob As CRScheduler.CRServerObjects.CRScheduler
                        objNewSchedJob = Nothing
                        For Each objSchedJob In objSched.Schedule
                            If objSchedJob.JobName = objNewJob.JobName Then
                                objNewSchedJob = New CRScheduler.CRServerObjects.CRScheduler

                                objNewSchedJob.cboOnDate = objSchedJob.cboOnDate
                                objNewSchedJob.JobName = objSchedJob.JobName
                                objNewSchedJob.JobPath = objNewJob.JobPath
                                objNewSchedJob.LastRan = objSchedJob.LastRan
                                objNewSchedJob.lstDays = objSchedJob.lstDays
                                objNewSchedJob.NextRun = objSchedJob.NextRun
                                objNewSchedJob.rdoBetween = objSchedJob.rdoBetween
                                objNewSchedJob.rdoEvery = objSchedJob.rdoEvery
                                objNewSchedJob.rdoExpireOn = objSchedJob.rdoExpireOn
                                objNewSchedJob.rdoExpireOnDate = objSchedJob.rdoExpireOnDate
                                objNewSchedJob.rdoExpireOnTime = objSchedJob.rdoExpireOnTime
                                objNewSchedJob.rdoFrequency = objSchedJob.rdoFrequency
                                objNewSchedJob.rdoHoldFlag = objSchedJob.rdoHoldFlag
                                objNewSchedJob.rdoLastDayOfEachMonth = objSchedJob.rdoLastDayOfEachMonth
                                objNewSchedJob.rdoOn = objSchedJob.rdoOn
                                objNewSchedJob.txtBetweenFrom = objSchedJob.txtBetweenFrom
                                objNewSchedJob.txtBetweenTo = objSchedJob.txtBetweenTo
                                objNewSchedJob.txtMinutes = objSchedJob.txtMinutes
                                objNewSchedJob.txtRunAt = objSchedJob.txtRunAt


                            End If
                        Next
                        If objNewSchedJob Is Nothing = False Then
                            objSched.RemoveScheduleRecord(objNewJob.JobName)
                            objSched.AddScheduleRecord(objNewSchedJob)
                        End If
                    Catch ex As Exception
                        CRServer_SendError("Unable to update the schedule for the moved job.  The original job still exists.", 0, "ProcessMoveJob", "e3. Attempting to Move a Job in ProcessMoveJob", FormatEx(ex))
                        Exit Sub
                    Finally
                        objSched.Cleanup()
                    End Try

                    Try
                        If File.Exists(objCurrentJob.ControlFileName) = True Then
                            File.Delete(objCurrentJob.ControlFileName)
                        End If
                    Catch ex As Exception
                        'do nothing
                    End Try
                    Try
                        If File.Exists(objCurrentJob.LogFileName) = True Then
                            File.Delete(objCurrentJob.LogFileName)
                        End If
                    Catch ex As Exception
                        'do nothing
                    End Try
                    Try
                        If File.Exists(objCurrentJob.StatsFileName) = True Then
                            File.Delete(objCurrentJob.StatsFileName)
                        End If
                    Catch ex As Exception
                        'do nothing
                    End Try
                    Try
                        If File.Exists(objCurrentJob.ParameterFileName) = True Then
                            File.Delete(objCurrentJob.ParameterFileName)
                        End If
                    Catch ex As Exception
                        'do nothing
                    End Try
                    Try
                        If File.Exists(objCurrentJob.JobPath) = True Then
                            File.Delete(objCurrentJob.JobPath)
                        End If
                    Catch ex As Exception
                        'do nothing
                    End Try
                    Try
                        If File.Exists(objCurrentJob.JobDesignFile) = True Then
                            File.Delete(objCurrentJob.JobDesignFile)
                        End If
                    Catch ex As Exception
                        'do nothing
                    End Try
                    Try
                        If Directory.Exists(objCurrentJob.ExePathOnly) Then
                            Directory.Delete(objCurrentJob.ExePathOnly, True)
                        End If
                    Catch ex As Exception
                        'do nothing
                    End Try

                    Dim objProcessCommand As CRProcessCommand
                    objProcessCommand = New CRProcessCommand("PROCESSMOVEJOB", CRProcessCommand.CRCommandState.Running)

                    Dim objSMOut As CRSimpleMessage
                    objSMOut = New CRSimpleMessage("OK")

                    objSMOut.UDF1 = strEventDetail

                    objProcessCommand.ObjectToProcess = objSMOut
                    Me.Send(objProcessCommand)
                    Exit Sub
                Else
                    CRServer_SendError("Unable to move job while it is running", 0, "ProcessMoveJob", "f. Attempting to move a job in ProcessMoveJob")
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessMoveJob", "g. Attempting to move a job in ProcessMoveJob")
            Exit Sub
        Finally
            If objLogStream Is Nothing = False Then
                objLogStream = Nothing
            End If

            If objCurrentJob Is Nothing = False Then
                objCurrentJob = Nothing
            End If

            If objApplicationDomains Is Nothing = False Then
                objApplicationDomains = Nothing
            End If

            If objApp Is Nothing = False Then
                objApp = Nothing
            End If

            If objCurrentApp Is Nothing = False Then
                objCurrentApp = Nothing
            End If

            If objJobStatusFunctions Is Nothing = False Then
                objJobStatusFunctions.Cleanup()
                objJobStatusFunctions = Nothing
            End If

            If objSched Is Nothing = False Then
                objSched = Nothing
            End If
        End Try

    End Sub

    Private Function IsPathUnderFolder(ByVal strPath As String, ByVal strBase As String) As Boolean
        If String.IsNullOrEmpty(strPath) Then Return False
        Dim strFullBase As String
        If String.IsNullOrEmpty(strBase) Then
            strFullBase = Path.GetFullPath(".")
        Else
            strFullBase = Path.GetFullPath(strBase)
        End If
        strFullBase = strFullBase.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim strFull As String = Path.GetFullPath(strPath).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar)
        Return strFull.StartsWith(strFullBase, StringComparison.OrdinalIgnoreCase)
    End Function

#End Region

#Region " ProcessGetJobsTreeNodes "

    Private Sub ProcessGetJobsTreeNodes(ByVal obj As Object)
        Dim strMessage As String
        Dim objSM As PelreTo.PririRia.CRSimpleMessage
        Dim strFilePath As String = ""
        Dim strEventDetail As String

        Dim objApp As CRApplicationDomain
        Dim objApplicationDomains As Server_ApplicationDomainFunctions
        Dim objCurrentApp As CRApplicationDomain

        Dim treeHelper As TreeHelpers

        Dim blnCheckFileTypesAfterLastUpdate As Boolean
        Dim strAppCurrent As String
        Try
            blnCheckFileTypesAfterLastUpdate = False
            objSM = Nothing
            If TypeOf obj Is PelreTo.PririRia.CRSimpleMessage Then
                objSM = CType(obj, PelreTo.PririRia.CRSimpleMessage)
            End If

            If Not objSM Is Nothing Then
                strMessage = objSM.Message
                If Not objSM.UDF1 Is Nothing Then
                    If objSM.UDF1 = "True" Then
                        blnCheckFileTypesAfterLastUpdate = True
                    End If
                End If

                If Not objSM.UDF2 Is Nothing Then
                    strAppCurrent = objSM.UDF2
                End If
            End If

            objApplicationDomains = New Server_ApplicationDomainFunctions()
            objApplicationDomains.ReadAppDomainFile()

            For Each objApp In objApplicationDomains.AppDomains()
                If objApp.m_ApplicationDomainName.ToUpper = strAppCurrent.ToUpper Then
                    objCurrentApp = objApp
                    Exit For
                End If
            Next

            If Not objCurrentApp Is Nothing Then
                strFilePath = objCurrentApp.m_FilePath
                If strFilePath.Chars(strFilePath.Length - 1) <> "\" Then
                    strFilePath = strFilePath & "\"
                End If

                strFilePath = strFilePath & objCurrentApp.m_ApplicationDomainName & "\" & "CRJobStatus.xml"
                treeHelper = New TreeHelpers(strFilePath, 10)
            Else
                treeHelper = New TreeHelpers()
            End If

            Dim objProcessCommand As CRProcessCommand = New CRProcessCommand("PROCESSTREENODES", CRProcessCommand.CRCommandState.Running)
            Dim objNodes As Object

            If blnCheckFileTypesAfterLastUpdate = True Then
                objNodes = treeHelper.GetDirectoryTreeNodesAndFiles(strMessage)
            Else
                objNodes = treeHelper.GetDirectoryTreeNodes(strMessage)
            End If

            objProcessCommand.ObjectToProcess = objNodes
            Me.Send(objProcessCommand)
        Catch ex As Exception
            strEventDetail = FormatEx(ex)
            CRServer_SendError(strEventDetail, 0, "ProcessGetJobsTreeNodes", "Creation and return of Directory Info TreeNode structure", "Path sent: " & strMessage)
        Finally

            treeHelper = Nothing
        End Try
    End Sub

#End Region

#Region " ProcessRequestVersionList "

    Private Sub ProcessRequestVersionList(ByVal obj As Object)
        Dim objApp As CRApplicationDomain
        Dim objApplicationDomains As Server_ApplicationDomainFunctions
        Dim objCurrentApp As CRApplicationDomain
        Dim objServerInit As CRServerInitFile
        Dim objCurrentJob As CRJobWorld
        Dim objVersioningGroup As VersioningGroup
        Dim objVersioningFiles As VersionFiles

        Dim nVersionsToKeep As Integer
        Dim bUseVersioning As Boolean
        Dim strAppDomainFilePath As String
        Dim strMessage As String

        Dim nTimeout As Integer

        nTimeout = 600
        strMessage = ""
        Try
            objServerInit = New CRServerInitFile()
            nTimeout = objServerInit.ConfigSettings.ServerTimeout
            bUseVersioning = objServerInit.ConfigSettings.UseVersioning
            nVersionsToKeep = objServerInit.ConfigSettings.KeepXNumberOfVersions
            If nVersionsToKeep = 0 Then nVersionsToKeep = 10
            objServerInit.Cleanup()
            objServerInit = Nothing
            If nTimeout < 30 Then nTimeout = 30
        Catch ex As Exception
            nTimeout = 600
        Finally
            If objServerInit Is Nothing = False Then
                objServerInit.Cleanup()
                objServerInit = Nothing
            End If
        End Try

        If TypeOf obj Is PelreTo.PririRia.CRSimpleMessage = False Then
            CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessRequestVersionList", "a. Checking for valid CRSimpleMessage in ProcessRequestVersionList")
            Exit Sub
        End If

        Try
            Dim objSM As CRSimpleMessage = CType(obj, CRSimpleMessage)
            strMessage = objSM.Message
            strAppDomainFilePath = objSM.UDF1

            objApplicationDomains = New Server_ApplicationDomainFunctions()
            objApplicationDomains.ReadAppDomainFile()

            For Each objApp In objApplicationDomains.AppDomains()
                If objApp.m_ApplicationDomainName.ToUpper = strAppDomainFilePath.ToUpper Then
                    objCurrentApp = objApp
                    Exit For
                End If
            Next

            objCurrentJob = New CRJobWorld(strMessage, objCurrentApp.m_ApplicationDomainName, objCurrentApp.m_FilePath)


            Dim strVerionDir As String
            strVerionDir = objCurrentJob.AppDomainPath

            If Not strVerionDir.Chars(strVerionDir.Length - 1) = "\" Then
                strVerionDir = strVerionDir & "\"
            End If
            strVerionDir = strVerionDir & objCurrentJob.AppDomainName & "\Versioning\"

            objVersioningGroup = New VersioningGroup(objCurrentJob.JobName, strVerionDir, nTimeout)
            objVersioningFiles = objVersioningGroup.GetVersions(objCurrentJob.JobName)

            Dim objProcessTo As CRProcessCommand
            objProcessTo = New CRProcessCommand("PROCESSREQUESTVERSIONLIST", CRProcessCommand.CRCommandState.Running)
            objProcessTo.ObjectToProcess = objVersioningFiles
            Me.Send(objProcessTo)
        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessRequestVersionList", "c. Attempting to compile list of job versions")
            Exit Sub

        Finally
            If objVersioningGroup Is Nothing = False Then
                objVersioningGroup.Cleanup()
            End If
            objVersioningGroup = Nothing
            objCurrentJob = Nothing
            objCurrentApp = Nothing
            objApplicationDomains = Nothing
        End Try
    End Sub

#End Region

#Region " ProcessRollbackVersion "

    Private Sub ProcessRollbackVersion(ByVal obj As Object)
        Dim objApp As CRApplicationDomain
        Dim objApplicationDomains As Server_ApplicationDomainFunctions
        Dim objCurrentApp As CRApplicationDomain
        Dim objServerInit As CRServerInitFile
        Dim objLogEvents As CRLogEventFunctions
        Dim objCurrentJob As CRJobWorld
        Dim objVersioningGroup As VersioningGroup
        Dim objVersioningFiles As VersionFiles
        Dim objVersionsProcessed As ArrayList
        Dim nVersionsToKeep As Integer
        Dim bUseVersioning As Boolean
        Dim strAppDomainFilePath As String
        Dim strMessage As String
        Dim nTimeout As Integer
        Dim strVersion As String

        nTimeout = 600
        strMessage = ""

        objVersionsProcessed = New ArrayList

        Try
            objServerInit = New CRServerInitFile()
            nTimeout = objServerInit.ConfigSettings.ServerTimeout
            bUseVersioning = objServerInit.ConfigSettings.UseVersioning
            nVersionsToKeep = objServerInit.ConfigSettings.KeepXNumberOfVersions

            If nVersionsToKeep = 0 Then nVersionsToKeep = 10

            objServerInit.Cleanup()
            objServerInit = Nothing

            If nTimeout < 30 Then nTimeout = 30
        Catch ex As Exception
            nTimeout = 600
        Finally
            If objServerInit Is Nothing = False Then
                objServerInit.Cleanup()
                objServerInit = Nothing
            End If
        End Try

        If TypeOf obj Is PelreTo.PririRia.CRSimpleMessage = False Then
            CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessRollbackVersion", "a. Checking for valid CRSimpleMessage in ProcessRollbackVersion")
            Exit Sub
        End If

        Try
            Dim objSM As CRSimpleMessage = CType(obj, CRSimpleMessage)
            strMessage = objSM.Message
            strAppDomainFilePath = objSM.UDF1
            strVersion = objSM.UDF2

            objApplicationDomains = New Server_ApplicationDomainFunctions()
            objApplicationDomains.ReadAppDomainFile()

            For Each objApp In objApplicationDomains.AppDomains()
                If objApp.m_ApplicationDomainName.ToUpper = strAppDomainFilePath.ToUpper Then
                    objCurrentApp = objApp
                    Exit For
                End If
            Next

            objCurrentJob = New CRJobWorld(strMessage, objCurrentApp.m_ApplicationDomainName, objCurrentApp.m_FilePath)

            Dim strVerionDir As String
            strVerionDir = objCurrentJob.AppDomainPath

            If Not strVerionDir.Chars(strVerionDir.Length - 1) = "\" Then
                strVerionDir = strVerionDir & "\"
            End If
            strVerionDir = strVerionDir & objCurrentJob.AppDomainName & "\Versioning\"

            objVersioningGroup = New VersioningGroup(objCurrentJob.JobName, strVerionDir, nTimeout)
            objVersioningGroup.RollbackGroup(strVersion, objVersionsProcessed)

            Dim bReadOK As Boolean = objVersioningGroup.Read()

            If bReadOK = True Then
                objVersioningFiles = Nothing
                objVersioningFiles = objVersioningGroup.Files.GetGroupStamps(strVersion)
            End If


            If objVersionsProcessed Is Nothing = True Then
                objVersionsProcessed = New ArrayList
            End If


            If Not objVersioningFiles Is Nothing AndAlso objVersioningFiles.Count > 0 AndAlso Not objVersioningFiles(0) Is Nothing AndAlso Not objVersioningFiles(0).VersionedStampFormatted Is Nothing Then
                If File.Exists(objCurrentJob.LogFileName) = True Then
                    objLogEvents = New CRLogEventFunctions(objCurrentJob.LogFileName, nTimeout)
                    objLogEvents.AddLogEvent(objCurrentJob.JobName, 0, "Versioning Message: " & vbCrLf & "Job has been rolled back to: " & objVersioningFiles(0).VersionedStampFormatted)
                    objLogEvents.ManualFlush()
                Else
                    objLogEvents = New CRLogEventFunctions(objCurrentJob.LogFileName, nTimeout)
                    objLogEvents.CreateNew()
                    objLogEvents.AddLogEvent(objCurrentJob.JobName, 0, "Versioning Message: " & vbCrLf & "Job has been rolled back to: " & objVersioningFiles(0).VersionedStampFormatted)
                    objLogEvents.ManualFlush()
                End If

            End If

            Dim objProcessTo As CRProcessCommand
            objProcessTo = New CRProcessCommand("PROCESSROLLBACKVERSION", CRProcessCommand.CRCommandState.Running)
            objProcessTo.ObjectToProcess = objVersionsProcessed
            Me.Send(objProcessTo)
        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessRollbackVersion", "c. Attempting to rollback a job version - [" & strVersion & "]")
            Exit Sub
        Finally
            If objVersioningGroup Is Nothing = False Then
                objVersioningGroup.Cleanup()
            End If
            objVersioningGroup = Nothing
            objCurrentJob = Nothing
            objCurrentApp = Nothing
            objApplicationDomains = Nothing
        End Try
    End Sub

#End Region

End Class
