Imports System.IO
Imports System.Collections.ArrayList
Imports System.ServiceProcess.ServiceBase
Imports System.Data.DataTable
Imports System.Data.DataSet

Imports CERTICOM.SSLC
Imports CRAdmin.CRAdmin
Imports CRAdmin.ODBCStables
Imports CRServerInit.CR
Imports CRServerInit.CR.CRServerInitFile
Imports CRAppConfig.CRAppConfig
Imports CRAppConfig.CRAppConfig.CRSection
Imports CRAppConfig.CRAppConfig.CRNode
Imports PelreTo.PririRia
Imports CRDBSessions.CRDBInstance
Imports CREvaluator.CREval
Imports CREvaluator.CREval.CREvaluatorObjects
Imports DrataRa.DrataRa.CRFileIO
Imports CRFusion.CRFusionBuilder
Imports CRODBC.CRODBCControl.CROpendatasource
Imports CRManagement.CrmFilter

Imports CRRtdObjects.CRRtdObjects.CRRTD
Imports CRScheduler.CRServerObjects

Imports CRText.Text
Imports EvmeLio.EvmeLio

Imports XDoc.XDoc.XDocument

Imports VersionManager.VersionManager.OSVersionInfo

Partial Public Class CRServer

    Inherits PelreTo.PririRia.SmartConnection
    Implements PelreTo.PririRia.IServer, _
    PelreTo.PririRia.IServerFactory

#Region "Declarations"

    'EDI

#End Region

    Private Sub ProcessDownloadComponent(ByVal obj As Object)

        Dim fStream As FileStream = Nothing

        If Not (TypeOf (obj) Is PelreTo.PririRia.CRSimpleMessage) Then
            CRServer_SendError("Expecting CRSimpleMessage Object", 0, _
                           "ProcessDownloadComponent", "a. Checking for valid CRSimpleMessage Object in ProcessDownloadComponent", "")
            Exit Sub
        End If

        Try
            Dim bytes() As Byte
            Dim cProcess As PelreTo.PririRia.CRProcessCommand

            Dim aList As ArrayList

            Dim sDirectoryName As String
            Dim oDirectoryInfo As PelreTo.PririRia.CRServerDirectoryInfo

            Dim fi As FileInfo
            Dim oDownLoadFileObject As DownloadFileObject
            Dim zentaVioValidExt As Boolean

            'Please note the msg object should have the same
            'directory name as the object returned
            'expecting a directory returned
            Dim smsg As PelreTo.PririRia.CRSimpleMessage = _
               CType(obj, PelreTo.PririRia.CRSimpleMessage)

            'Now extract the directory name
            sDirectoryName = smsg.Message

            'Check if the same directory name exist on the server, if not then the path has been
            'altered and crkernel on the server will abort the current request
            If Not (IO.Directory.Exists(sDirectoryName)) Then
                CRServer_SendError("Directory given does not exist", 0, _
                                "ProcessDownloadComponent", "b. Checking for valid directory in ProcessDownloadComponent", _
                                "[" & sDirectoryName & "]")
                Exit Sub
            End If

            'directory name is valid, so send the file list back
            aList = New ArrayList
            oDirectoryInfo = New PelreTo.PririRia.CrServerDirectoryInfo(sDirectoryName)
            If Not (oDirectoryInfo Is Nothing) Then
                If Not (oDirectoryInfo.ServerFiles Is Nothing) Then
                    For Each fi In oDirectoryInfo.ServerFiles
                        zentaVioValidExt = False

                        Try
                            If Not (fi Is Nothing) Then

                                'Allow dynamic instatiation of objects, if required as extensions are added
                                If fi.Extension.ToUpper = ".DLL" Then
                                    zentaVioValidExt = True
                                End If
                                If InStr(fi.FullName.ToUpper, "CTRL.CRF") > 0 Then
                                    zentaVioValidExt = True
                                End If
                                If InStr(fi.FullName.ToUpper, "PARAM.CRF") > 0 Then
                                    zentaVioValidExt = True
                                End If

                                If zentaVioValidExt Then
                                    Try
                                        oDownLoadFileObject = New DownloadFileObject
                                        oDownLoadFileObject.FileName = fi.Name

                                        fStream = New FileStream(fi.FullName, FileMode.Open, FileAccess.Read)
                                        ReDim bytes(CInt(fStream.Length - 1))
                                        fStream.Read(bytes, 0, bytes.Length)
                                        oDownLoadFileObject.MemStream = New MemoryStream(bytes)

                                        aList.Add(oDownLoadFileObject)
                                        ReDim bytes(0)
                                    Catch ex As Exception
                                        CRServer_SendError(FormatEx(ex), 0, "ProcessDownloadComponent", "d. Attempting to read component file", "[" & fi.FullName & "]")
                                        Exit Sub
                                    Finally
                                        If Not (fStream Is Nothing) Then
                                            Try
                                                fStream.Close()
                                            Catch

                                            Finally
                                                fStream = Nothing
                                            End Try
                                        End If
                                    End Try
                                End If
                            End If
                        Catch

                        End Try
                    Next
                End If
            End If

            cProcess = New PelreTo.PririRia.CrProcessCommand("PROCESSDOWNLOADCOMPONENT", PelreTo.PririRia.CRProcessCommand.CRCommandState.CRCommand)
            cProcess.ObjectToProcess = aList
            Send(cProcess)

        Catch ex As Exception

            CRServer_SendError(FormatEx(ex), 0, "ProcessDownloadComponent", "c. Attempting to download component", "")

        Finally
            If Not (fStream Is Nothing) Then
                fStream.Close()
                fStream = Nothing
            End If
        End Try
    End Sub
    Private Sub ProcessGetFilesInZipFile(ByVal obj As Object)

        Dim fStream As FileStream = Nothing
        Dim zip As ICSharpCode.SharpZipLib.Zip.ZipOutputStream
        Dim ZipFileName As String

        If Not (TypeOf (obj) Is PelreTo.PririRia.CRSimpleMessage) Then
            CRServer_SendError("Expecting CRSimpleMessage Object", 0, _
                           "ProcessDownloadCompressedFiles", "a. Checking for valid CRSimpleMessage Object in ProcessDownloadCompressedFiles", "")
            Exit Sub
        End If

        Try
            Dim bytes() As Byte
            Dim cProcess As PelreTo.PririRia.CrProcessCommand
            Dim sFilePath As String
            Dim oDownloadFile As PelreTo.PririRia.DownloadFileObject
            Dim al As ArrayList
            Dim smsg As PelreTo.PririRia.CRSimpleMessage = _
                   CType(obj, PelreTo.PririRia.CRSimpleMessage)

            al = CType(smsg.Obj, ArrayList)
            If Not (al Is Nothing) Then
                If al.Count > 0 Then
                    'zip the files within the array list
                    ZipFileName = TempFilesPath & Format(Now, "yyyyMMddHHmmssFFFF").Replace("-", "") & ".zip"

                    Try
                        zip = New ICSharpCode.SharpZipLib.Zip.ZipOutputStream(File.Create(ZipFileName))
                        zip.SetLevel(9)
                        For Each sFilePath In al
                            Dim stream1 As System.IO.FileStream = System.IO.File.OpenRead(sFilePath)
                            Try
                            Dim buffer(stream1.Length - 1) As Byte
                            stream1.Read(buffer, 0, buffer.Length)
                            Dim zipEntry As New ICSharpCode.SharpZipLib.Zip.ZipEntry(sFilePath)
                            zipEntry.DateTime = Date.Now
                            zipEntry.Size = stream1.Length
                            zip.PutNextEntry(zipEntry)
                            zip.Write(buffer, 0, buffer.Length)
                            Finally
                                stream1.Close()
                            End Try
                        Next
                    Finally
                        If Not (zip Is Nothing) Then
                            zip.Finish()
                            zip.Close()
                        End If
                    End Try
                End If
            End If

            'only send back a single file
            oDownloadFile = New PelreTo.PririRia.DownloadFileObject
            oDownloadFile.FileName = ZipFileName
            oDownloadFile.MemStream = Nothing
            If File.Exists(ZipFileName) Then
                fStream = New FileStream(ZipFileName, FileMode.Open, FileAccess.Read)
                ReDim bytes(CInt(fStream.Length - 1))
                fStream.Read(bytes, 0, bytes.Length)
                oDownloadFile.MemStream = New MemoryStream(bytes)
                ReDim bytes(0)
            End If

            Dim smsgUpLoad As New PelreTo.PririRia.CRSimpleMessage("ZIPFILE")
            smsgUpLoad.Obj = oDownloadFile

            cProcess = New PelreTo.PririRia.CrProcessCommand("PROCESSGETFILESINZIPFILE", PelreTo.PririRia.CRProcessCommand.CRCommandState.CRCommand)
            cProcess.ObjectToProcess = smsgUpLoad
            Send(cProcess)

        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessDownloadCompressedFiles", "c. Attempting to download compressed file", "")

        Finally
            If Not (fStream Is Nothing) Then
                fStream.Close()
                fStream.Dispose()
                fStream = Nothing
            End If
            If System.IO.File.Exists(ZipFileName) Then
                Try
                    System.IO.File.Delete(ZipFileName)
                Catch ex As Exception

                End Try
            End If
        End Try
    End Sub

    Private Sub ProcessRequestReflectionXml(ByVal Obj As Object)

    End Sub

    Private Sub ProcessPackageJob(ByVal obj As Object)
        Dim smsg As PelreTo.PririRia.CRSimpleMessage

        Dim sPackagedFilePath As String
        Dim pkg As CRFilePackager.VISPackages.VISFilePackager
        Dim oApplicationDomainFunctions As CRAdmin.CRAdmin.Server_ApplicationDomainFunctions

        Dim oApplicationDomain As CRAdmin.CRAdmin.CRApplicationDomain
        Dim oCurrentAppDomain As CRAdmin.CRAdmin.CRApplicationDomain

        Dim ms As System.IO.MemoryStream
        Dim jw As CRJobWorld

        Dim objJobStatusFunctions As CRAdmin.CRAdmin.CRJobStatusFunctions
        Dim ServerTimeout As Integer = 600
        Dim SchedulerFunctions As CRScheduler.CRServerObjects.CRSchedulerFunctions
        Dim oFileInfo As FileInfo
        Dim oDirList As PelreTo.PririRia.CrServerDirectoryInfo
        Dim oInitFile As CRServerInit.CR.CRServerInitFile

        Try
            oInitFile = New CRServerInit.CR.CRServerInitFile
            ServerTimeout = oInitFile.ConfigSettings.ServerTimeout
            oInitFile.Cleanup()
            oInitFile = Nothing
            If ServerTimeout < 30 Then
                ServerTimeout = 30
            End If
        Catch
            ServerTimeout = 600
        Finally
            If Not (oInitFile Is Nothing) Then
                oInitFile.Cleanup()
                oInitFile = Nothing
            End If
        End Try

        Try
            If Not (TypeOf (obj) Is PelreTo.PririRia.CRSimpleMessage) Then
                CRServer_SendError("Expecting CRSimpleMessage", 0, _
                                "ProcessPackageJob", "a. Checking for valid CRSimpleMessage in ProcessPackageJob", "")
                Exit Sub
            End If

            smsg = CType(obj, PelreTo.PririRia.CRSimpleMessage)

            Dim sJobPath As String = smsg.Message
            Dim strAppDom As String = smsg.UDF1
            Dim sJobName As String = smsg.UDF2

            oApplicationDomainFunctions = New CRAdmin.CRAdmin.Server_ApplicationDomainFunctions
            oApplicationDomainFunctions.ReadAppDomainFile()

            For Each oApplicationDomain In oApplicationDomainFunctions.AppDomains
                If oApplicationDomain.m_ApplicationDomainName = strAppDom Then
                    oCurrentAppDomain = oApplicationDomain
                    Exit For
                End If
            Next

            jw = New CRJobWorld

            Dim sRelativePath As String = jw.BuildRelativePathFromJobPath(sJobPath)

            jw.JobName = sJobName
            jw.RelativePath = sRelativePath
            jw.AppDomainName = strAppDom
            jw.AppDomainPath = oCurrentAppDomain.m_FilePath

            jw.SetupPaths()

            objJobStatusFunctions = New CRJobStatusFunctions(jw.JobStatusFileName, ServerTimeout)

            Dim jstatus As CRJobStatus
            Dim isSelectedJobRunning As Boolean = False

            'Determines the status of the selected job, is the job 'Ready' or 'Running'?
            Dim isJobStatusListLoaded As Boolean = objJobStatusFunctions.LoadJobStatusList
            If isJobStatusListLoaded Then
                For Each jstatus In objJobStatusFunctions.JobStatusCollection
                    If jstatus.JobName = sJobName Then
                        If (jstatus.JobStatus = CRJobStatus.StatusTypes.Finished) Or (jstatus.JobStatus = CRJobStatus.StatusTypes.Ready) Then
                            isSelectedJobRunning = False
                            Exit For
                        End If
                        isSelectedJobRunning = True
                        Exit For
                    End If
                Next
            End If

            If isSelectedJobRunning Then
                CRServer_SendError("Unable to package a job, must be in a Ready or Finished state", 0, "ProcessPackageJob", "c. Attempting to Package Job in ProcessPackageJob", "")
            End If

            If Not (isSelectedJobRunning) Then
                'Now build a package file
                sPackagedFilePath = TempFilesPath & (jw.JobName.Trim) & ".pkg"
                pkg = New CRFilePackager.VISPackages.VISFilePackager(sPackagedFilePath)

                oDirList = New PelreTo.PririRia.CrServerDirectoryInfo(jw.ExePathOnly)

                If Not (oDirList Is Nothing) Then
                    If Not (oDirList.ServerFiles Is Nothing) Then
                        Dim CurrentExtension As String = ""
                        For Each oFileInfo In oDirList.ServerFiles
                            CurrentExtension = ""
                            CurrentExtension = oFileInfo.Extension
                            If (CurrentExtension Is Nothing) Then CurrentExtension = ""

                            If (CurrentExtension.ToUpper = ".DLL") Or (CurrentExtension.ToUpper = ".XML") Then
                                Try


                                    If Not (oFileInfo Is Nothing) Then
                                        If Not (ms Is Nothing) Then
                                            ms = Nothing
                                        End If
                                        ms = pkg.ReadFileIntoMemoryStream(oFileInfo.FullName)
                                        pkg.AddFile(ms, pkg.ExtractFileName(oFileInfo.FullName), jw.AppDomainName, jw.JobName, CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.ReferencedFile)
                                    End If
                                Catch

                                End Try
                            End If
                        Next
                    End If
                End If


                If Not (ms Is Nothing) Then
                    ms = Nothing
                End If
                ms = pkg.ReadFileIntoMemoryStream(jw.ControlFileName)
                pkg.AddFile(ms, pkg.ExtractFileName(jw.ControlFileName), jw.AppDomainName, jw.JobName, CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.ControlFile)
                If Not (ms Is Nothing) Then
                    ms = Nothing
                End If
                ms = pkg.ReadFileIntoMemoryStream(jw.LogFileName)
                pkg.AddFile(ms, pkg.ExtractFileName(jw.LogFileName), jw.AppDomainName, jw.JobName, CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.LogFile)
                If Not (ms Is Nothing) Then
                    ms = Nothing
                End If
                ms = pkg.ReadFileIntoMemoryStream(jw.ParameterFileName)
                pkg.AddFile(ms, pkg.ExtractFileName(jw.ParameterFileName), jw.AppDomainName, jw.JobName, CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.ParameterFile)
                If Not (ms Is Nothing) Then
                    ms = Nothing
                End If
                ms = pkg.ReadFileIntoMemoryStream(jw.JobPath)
                pkg.AddFile(ms, pkg.ExtractFileName(jw.JobPath), jw.AppDomainName, jw.JobName, CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.JobExecutable)
                If Not (ms Is Nothing) Then
                    ms = Nothing
                End If
                ms = pkg.ReadFileIntoMemoryStream(jw.JobDesignFile)
                pkg.AddFile(ms, pkg.ExtractFileName(jw.JobDesignFile), jw.AppDomainName, jw.JobName, CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.JobFile)
                If Not (ms Is Nothing) Then
                    ms = Nothing
                End If

                If System.IO.File.Exists(sPackagedFilePath) Then
                    Try
                        System.IO.File.Delete(sPackagedFilePath)
                    Catch ex As Exception

                    End Try
                End If

                pkg.WriteCollection()

                If System.IO.File.Exists(sPackagedFilePath) Then
                    ms = pkg.ReadFileIntoMemoryStream(sPackagedFilePath)

                    Dim vtp As New CRFilePackager.VISPackages.VISFilePackageTransport
                    vtp.ms = ms
                    Dim cProcess = New PelreTo.PririRia.CrProcessCommand("PROCESSPACKAGEDFILE", PelreTo.PririRia.CRProcessCommand.CRCommandState.CRCommand)
                    cProcess.ObjectToProcess = vtp
                    Send(cProcess)
                Else
                    CRServer_SendError("Package File not created", 0, "ProcessPackageJob", "c. Attempting to Package Job in ProcessPackageJob", "")
                End If
            End If

        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, _
                            "ProcessPackageJob", "d. Attempting to Package Job in ProcessPackageJob", "")

        Finally
            If Not (pkg Is Nothing) Then
                pkg = Nothing
            End If

            If Not (ms Is Nothing) Then
                ms = Nothing
            End If

            If Not (jw Is Nothing) Then
                jw = Nothing
            End If

            If Not (oApplicationDomainFunctions Is Nothing) Then
                oApplicationDomainFunctions = Nothing
            End If
            If Not (oApplicationDomain Is Nothing) Then
                oApplicationDomain = Nothing
            End If
            If Not (oCurrentAppDomain Is Nothing) Then
                oCurrentAppDomain = Nothing
            End If

            If Not (objJobStatusFunctions Is Nothing) Then
                objJobStatusFunctions.Cleanup()
                objJobStatusFunctions = Nothing
            End If

            If Not (SchedulerFunctions Is Nothing) Then
                SchedulerFunctions.Cleanup()
                SchedulerFunctions = Nothing
            End If
        End Try
    End Sub

    Private Sub ProcessUnPackageJob(ByVal obj As Object)
        Dim smsg As PelreTo.PririRia.CRSimpleMessage

        Dim sMsg1 As String = vbCrLf
        Dim sPackagedFilePath As String
        Dim pkg As CRFilePackager.VISPackages.VISFilePackager
        Dim oApplicationDomainFunctions As CRAdmin.CRAdmin.Server_ApplicationDomainFunctions

        Dim oApplicationDomain As CRAdmin.CRAdmin.CRApplicationDomain
        Dim oCurrentAppDomain As CRAdmin.CRAdmin.CRApplicationDomain

        Dim ms As System.IO.MemoryStream
        Dim jw As CRJobWorld

        Dim objJobStatusFunctions As CRAdmin.CRAdmin.CRJobStatusFunctions
        Dim ServerTimeout As Integer = 600
        Dim SchedulerFunctions As CRScheduler.CRServerObjects.CRSchedulerFunctions
        Dim oInitFile As CRServerInit.CR.CRServerInitFile

        Try
            oInitFile = New CRServerInit.CR.CRServerInitFile
            ServerTimeout = oInitFile.ConfigSettings.ServerTimeout
            oInitFile.Cleanup()
            oInitFile = Nothing
            If ServerTimeout < 30 Then
                ServerTimeout = 30
            End If
        Catch
            ServerTimeout = 600
        Finally
            If Not (oInitFile Is Nothing) Then
                oInitFile.Cleanup()
                oInitFile = Nothing
            End If
        End Try

        Try


            If Not (TypeOf (obj) Is CRFilePackager.VISPackages.VISFilePackageTransport) Then
                CRServer_SendError("Expecting VISFilePackageTransport", 0, _
                                "ProcessUnPackageJob", "a. Checking for valid VISFilePackageTransport in ProcessUnPackageJob", "")
                Exit Sub
            End If

            Dim vtp As CRFilePackager.VISPackages.VISFilePackageTransport = CType(obj, CRFilePackager.VISPackages.VISFilePackageTransport)

            Dim jobpath As String = vtp.SelectedJobPath
            Dim app As String = vtp.SelectedAppDomain
            Dim job As String = vtp.SelectedJobName

            oApplicationDomainFunctions = New CRAdmin.CRAdmin.Server_ApplicationDomainFunctions
            oApplicationDomainFunctions.ReadAppDomainFile()

            For Each oApplicationDomain In oApplicationDomainFunctions.AppDomains
                If oApplicationDomain.m_ApplicationDomainName = app Then
                    oCurrentAppDomain = oApplicationDomain
                    Exit For
                End If
            Next

            jw = New CRJobWorld

            Dim sRelativePath As String = jw.BuildRelativePathFromJobPath(jobpath)

            jw.JobName = job
            jw.RelativePath = sRelativePath
            jw.AppDomainName = app
            jw.AppDomainPath = oCurrentAppDomain.m_FilePath

            jw.SetupPaths()


            objJobStatusFunctions = New CRJobStatusFunctions(jw.JobStatusFileName, ServerTimeout)

            Dim jstatus As CRJobStatus
            Dim isSelectedJobRunning As Boolean = False

            'Determines the status of the selected job, is the job 'Ready' or 'Running'?
            Dim isJobStatusListLoaded As Boolean = objJobStatusFunctions.LoadJobStatusList
            If isJobStatusListLoaded Then
                For Each jstatus In objJobStatusFunctions.JobStatusCollection
                    If jstatus.JobName = job Then
                        If (jstatus.JobStatus = CRJobStatus.StatusTypes.Running) Then
                            isSelectedJobRunning = True
                            Exit For
                        End If
                        isSelectedJobRunning = False
                        Exit For
                    End If
                Next
            End If

            If isSelectedJobRunning Then
                CRServer_SendError("Unable to unpack job, the job is currently Running", 0, "ProcessUnPackageJob", "c. Attempting to Unpack Job in ProcessUnPackageJob", "")
            End If

            If Not (isSelectedJobRunning) Then

                sPackagedFilePath = TempFilesPath & (jw.JobName.Trim) & ".pkg"
                If System.IO.File.Exists(sPackagedFilePath) Then
                    Try
                        System.IO.File.Delete(sPackagedFilePath)
                    Catch ex As Exception

                    End Try
                End If

                pkg = New CRFilePackager.VISPackages.VISFilePackager(sPackagedFilePath)

                'dump the contents of the "obj" stream back to file
                pkg.DumpMemoryStreamToFile(sPackagedFilePath, vtp.ms)

                pkg.ReadCollection()

                If Not (System.IO.Directory.Exists(jw.ExePathOnly)) Then
                    System.IO.Directory.CreateDirectory(jw.ExePathOnly)
                End If

                Dim isCriticalError As Boolean = False
                Dim strErrorMsg As String = ""

                Dim oFilePiece As CRFilePackager.VISPackages.VISFilePiece
                Dim CurrentFileName As String
                For Each oFilePiece In pkg.FileCollection
                    Select Case oFilePiece.PieceType
                        Case CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.JobExecutable
                            CurrentFileName = jw.JobPath
                        Case CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.ControlFile
                            CurrentFileName = jw.ControlFileName
                        Case CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.LogFile
                            CurrentFileName = jw.LogFileName
                        Case CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.ParameterFile
                            CurrentFileName = jw.ParameterFileName
                        Case CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.ReferencedFile
                            CurrentFileName = jw.ExePathOnly & oFilePiece.OriginalFileName
                            If Not IsPathInsideFolder(jw.ExePathOnly, CurrentFileName) Then
                                isCriticalError = True
                                strErrorMsg &= "Invalid file name for " & oFilePiece.PieceType.ToString & ": " & oFilePiece.OriginalFileName & sMsg1
                                Continue For
                            End If
                        Case CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.JobFile
                            CurrentFileName = jw.JobDesignFile
                    End Select

                    If System.IO.File.Exists(CurrentFileName) Then
                        Try
                            System.IO.File.Delete(CurrentFileName)
                        Catch ex As Exception
                            Select Case oFilePiece.PieceType
                                Case CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.JobExecutable
                                    isCriticalError = True
                                    strErrorMsg &= "Unable to overwrite " & oFilePiece.PieceType.ToString & ": " & CurrentFileName & sMsg1
                                Case CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.JobFile
                                    isCriticalError = True
                                    strErrorMsg &= "Unable to overwrite " & oFilePiece.PieceType.ToString & ": " & CurrentFileName & sMsg1
                                Case CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.ParameterFile
                                    isCriticalError = True
                                    strErrorMsg &= "Unable to overwrite " & oFilePiece.PieceType.ToString & ": " & CurrentFileName & sMsg1
                                Case CRFilePackager.VISPackages.VISFilePiece.FilePieceTypes.ReferencedFile
                                    isCriticalError = True
                                    strErrorMsg &= "Unable to overwrite " & oFilePiece.PieceType.ToString & ": " & CurrentFileName & sMsg1
                            End Select
                        End Try
                    End If

                    If Not (System.IO.File.Exists(CurrentFileName)) Then
                        pkg.DumpMemoryStreamToFile(CurrentFileName, oFilePiece.Piece)
                    End If
                Next
                If (strErrorMsg Is Nothing) Then
                    strErrorMsg = ""
                End If

                If strErrorMsg.Trim = "" Then
                    smsg = New PelreTo.PririRia.CRSimpleMessage("OK")
                    objJobStatusFunctions.AddOrUpdateStatus(jw.JobName, _
                                                        CRJobStatus.StatusTypes.NotCompiled, _
                                                        CRJobStatus.JobTypes.Job, _
                                                        CRJobStatusFunctions.UpdateFromToFlag.UpdateFrom, "", "", "0", jw.RelativePath)

                    objJobStatusFunctions.AddOrUpdateStatus(jw.JobName, _
                                                        CRJobStatus.StatusTypes.Finished, _
                                                        CRJobStatus.JobTypes.Job, _
                                                        CRJobStatusFunctions.UpdateFromToFlag.UpdateFrom, "", "", "0", jw.RelativePath)
                Else
                    smsg = New PelreTo.PririRia.CRSimpleMessage("ERROR")
                    smsg.UDF1 = strErrorMsg

                    objJobStatusFunctions.AddOrUpdateStatus(jw.JobName, _
                                                        CRJobStatus.StatusTypes.NotCompiled, _
                                                        CRJobStatus.JobTypes.Job, _
                                                        CRJobStatusFunctions.UpdateFromToFlag.UpdateFrom, "", "", "0", jw.RelativePath)
                End If

                Dim cProcess = New PelreTo.PririRia.CrProcessCommand("PROCESSUNPACKAGEDFILE", PelreTo.PririRia.CRProcessCommand.CRCommandState.CRCommand)
                cProcess.ObjectToProcess = smsg
                Send(cProcess)
            End If

        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, _
                            "ProcessUnPackageJob", "d. Attempting to Unpack Job in ProcessUnPackageJob", "")

        Finally
            If Not (pkg Is Nothing) Then
                pkg = Nothing
            End If

            If Not (ms Is Nothing) Then
                ms = Nothing
            End If

            If Not (jw Is Nothing) Then
                jw = Nothing
            End If

            If Not (oApplicationDomainFunctions Is Nothing) Then
                oApplicationDomainFunctions = Nothing
            End If
            If Not (oApplicationDomain Is Nothing) Then
                oApplicationDomain = Nothing
            End If
            If Not (oCurrentAppDomain Is Nothing) Then
                oCurrentAppDomain = Nothing
            End If

            If Not (objJobStatusFunctions Is Nothing) Then
                objJobStatusFunctions.Cleanup()
                objJobStatusFunctions = Nothing
            End If
            If Not (SchedulerFunctions Is Nothing) Then
                SchedulerFunctions.Cleanup()
                SchedulerFunctions = Nothing
            End If
        End Try
    End Sub


    Private Shared Function IsPathInsideFolder(ByVal folder As String, ByVal filePath As String) As Boolean
        Try
            Dim baseFull As String = Path.GetFullPath(If(String.IsNullOrEmpty(folder), ".", folder))
            If Not (baseFull.EndsWith(Path.DirectorySeparatorChar.ToString) OrElse baseFull.EndsWith(Path.AltDirectorySeparatorChar.ToString)) Then
                baseFull &= Path.DirectorySeparatorChar
            End If
            Dim targetFull As String = Path.GetFullPath(filePath)
            Return targetFull.Length > baseFull.Length AndAlso targetFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase)
        Catch
            Return False
        End Try
    End Function

    Private Sub ProcessRequestEDISchemas(ByVal obj As Object)
        Dim cProcess As PelreTo.PririRia.CrServerDirectoryInfo
        Dim oSchemaFileInfo As FileInfo

        Dim ProcessCommand As PelreTo.PririRia.CrProcessCommand

        Dim alTransRules As ArrayList

        Try
            cProcess = New PelreTo.PririRia.CrServerDirectoryInfo(EDISchemasPath)

            alTransRules = New ArrayList

            For Each oSchemaFileInfo In cProcess.ServerFiles
                alTransRules.Add(oSchemaFileInfo.Name)
            Next

            ProcessCommand = New PelreTo.PririRia.CrProcessCommand("PROCESSEDISCHEMALIST", PelreTo.PririRia.CRProcessCommand.CRCommandState.CRCommand)
            ProcessCommand.ObjectToProcess = alTransRules
            Send(ProcessCommand)

        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, _
                            "ProcessRequestEDISchemas", _
                            "Extracts a list of available EDI Schemas", "")
        Finally
            alTransRules = Nothing
            cProcess = Nothing
        End Try
    End Sub

End Class
