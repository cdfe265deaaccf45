Option Strict On
Option Explicit On

Imports System.IO
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports PelreTo.PririRia

Imports CRAdmin.CRAdmin
Imports CRAdmin.CRAdmin.CRUsers
Imports CRAppConfig.CRAppConfig
Imports CRScheduler.CRServerObjects
Imports DRATARA.CRServerIO
Imports CRServerInit.CR
Imports CRText.CRText
Imports CRUsersRoles.CRUsersRoles
Imports CREvaluator.CREvaluator
Imports CRFilePackager.CRFilePackager
Imports CRManagement.Management
Imports CRFusion.CRFusionXML
Imports CRKernel.CRServerUtils
Imports System.Threading
Imports CRAppConfig.CRReportJob
Imports CRAppConfig.CRExportProperties
Imports CRAppConfig.CRScheduledSendTo
Imports CRAppConfig.CRDestinationType
Imports CRScheduler.CRServerObjects.CRSchedulerFunctions.CRProcessSchedule
Imports System.Security.Principal


Partial Public Class CRServer
    Inherits SmartConnection
    Implements IServer
    Implements IServerFactory

#Region "Private storage variables ..."

#End Region

#Region "Private Methods - Partial Class"

    Private Function _ForceResetJobFiles(ByVal Jobname As String, ByVal JobType As String, _
                          ByVal JobStatusFile As String, ByVal JobControlFile As String, _
                          ByVal JobLogFile As String, ByVal JobStatsFile As String, _
                              ByVal RelativePath As String, _
                          ByVal LogIt As Boolean, ByVal OnSave As Boolean) As String

        Dim jobstatus As CRJobStatusFunctions = Nothing
        Dim status As CRJobStatus = Nothing
        Dim jobcontrol As CRJobControl = Nothing
        Dim logfunctions As CRLogEventFunctions = Nothing
        Dim statsfunctions As CRJobStatisticsFunctions = Nothing

        Dim msg As String = "OK"

        Dim ssettings As CR.CRServerInitFile = Nothing
        Dim stimeout As Integer = 600

        Try
            ssettings = New CR.CRServerInitFile()
            stimeout = ssettings.ConfigSettings.ServerTimeout
            ssettings.Cleanup()
            ssettings = Nothing

            If stimeout < 30 Then
                stimeout = 30
            End If
        Catch
            stimeout = 600
        Finally
            If Not ssettings Is Nothing Then
                ssettings.Cleanup()
                ssettings = Nothing
            End If
        End Try


        '/ 
        '/ This function is called from a remote user.
        '/ We need to set the status of the job to failed
        '/

        Try
            jobstatus = New CRJobStatusFunctions(JobStatusFile, stimeout)
            jobstatus.LoadJobStatusList()
            status = jobstatus.GetJobStatus(Jobname) ' must first know previous status

            If OnSave Then
                If Not (status.JobStatus = CRJobStatus.StatusTypes.Running) Then

                    If JobType = "Batch" Then
                        jobstatus.AddOrUpdateStatus(Jobname, CRJobStatus.StatusTypes.Aborted, _
                       CRJobStatus.JobTypes.Batch, CRJobStatusFunctions.UpdateFromToFlag.UpdateBoth, "", "", "0", RelativePath)
                    Else
                        jobstatus.AddOrUpdateStatus(Jobname, CRJobStatus.StatusTypes.Aborted, _
                           CRJobStatus.JobTypes.Job, CRJobStatusFunctions.UpdateFromToFlag.UpdateBoth, "", "", "0", RelativePath)
                    End If
                End If
            Else

                If JobType = "Batch" Then
                    jobstatus.AddOrUpdateStatus(Jobname, CRJobStatus.StatusTypes.Aborted, _
                       CRJobStatus.JobTypes.Batch, CRJobStatusFunctions.UpdateFromToFlag.UpdateBoth, "", "", "0", RelativePath)
                Else
                    jobstatus.AddOrUpdateStatus(Jobname, CRJobStatus.StatusTypes.Aborted, _
                       CRJobStatus.JobTypes.Job, CRJobStatusFunctions.UpdateFromToFlag.UpdateBoth, "", "", "0", RelativePath)
                End If
            End If


            jobcontrol = New CRJobControl(JobControlFile, stimeout)
            jobcontrol.SetFlag(CRJobControl.ControlTypes.Reset_Force)

            If LogIt Then
                If File.Exists(JobLogFile) Then
                    'Add a new log event
                    logfunctions = New CRLogEventFunctions(JobLogFile, stimeout)
                    logfunctions.AddLogEvent(Jobname, CRLogEvent.LogEventTypes.Informational, "Reset called: " & Now())
                    logfunctions.ManualFlush()
                Else
                    logfunctions = New CRLogEventFunctions(JobLogFile, stimeout)
                    logfunctions.CreateNew()
                    logfunctions.ManualFlush()
                End If
            End If

            If File.Exists(JobStatsFile) Then
                If OnSave Then
                    If Not (status.JobStatus = CRJobStatus.StatusTypes.Running) Then
                        statsfunctions = New CRJobStatisticsFunctions(JobStatsFile, stimeout)
                        statsfunctions.ClearStatistics()
                    End If
                Else
                    statsfunctions = New CRJobStatisticsFunctions(JobStatsFile, stimeout)
                    statsfunctions.ClearStatistics()
                End If
            End If
        Catch ex As Exception
            msg = ex.Message
        Finally
            If Not jobstatus Is Nothing Then
                jobstatus.Cleanup()
                jobstatus = Nothing
            End If

            If Not jobcontrol Is Nothing Then
                jobcontrol.CleanUp()
                jobcontrol = Nothing
            End If

            If Not logfunctions Is Nothing Then
                logfunctions.Cleanup()
                logfunctions = Nothing
            End If

            If Not statsfunctions Is Nothing Then
                statsfunctions.Cleanup()
                statsfunctions = Nothing
            End If
        End Try

        Return msg

    End Function


    Private Sub ProcessJobStatusFile(ByVal obj As Object)

        Dim updatedfile As String
        Dim jobstatusmessage As CRSimpleMessage

        Dim retval As Boolean
        Dim jobstatuscol As CRJobStatusCollection
        Dim jobstatusFunctions As CRJobStatusFunctions
        Dim command As CRProcessCommand

        Dim tmpFileName As String

        Dim stimeout As Integer = 10 'Short time out

        Dim jobStatusTmp As String

        If Not (TypeOf (obj) Is CRSimpleMessage) Then
            Me.CRServer_SendError("Expecting CRSimpleMessage Object", 0, "ProcessJobStatusFile", _
                                     "a. Checking for valid CRSimpleMessage Object in ProcessJobStatusFile", "")
        Else
            'do work here.
            Try
                retval = True
                jobstatusmessage = CType(obj, CRSimpleMessage)


                ' This is the path of the VIS Job Status file.
                Try
                    tmpFileName = System.IO.Path.GetTempFileName()
                    jobStatusTmp = Me.TempFilesPath + ExtractFileName(tmpFileName)
                    If File.Exists(tmpFileName) Then
                        Try
                            File.Delete(tmpFileName)
                        Catch ex As Exception
                            tmpFileName = "" ' we just need to keep a reference to the file.
                        End Try
                    End If
                Catch ex As Exception
                    jobStatusTmp = Me.TempFilesPath + "VISStatus_" & Now.Ticks.ToString.Trim & ".tmp"
                End Try
                Try
                    updatedfile = jobStatusTmp
                    '' before we delete this file, we make a copy and save it temporarily.
                    File.Copy(jobstatusmessage.Message, jobStatusTmp, True)
                    If Not System.IO.File.Exists(jobStatusTmp) Then
                        updatedfile = jobstatusmessage.Message
                    End If
                Catch ex As Exception
                    updatedfile = jobstatusmessage.Message
                End Try

                jobstatusFunctions = New CRJobStatusFunctions(updatedfile, stimeout)
                retval = jobstatusFunctions.LoadJobStatusList()
                If retval = True Then
                    jobstatuscol = jobstatusFunctions.JobStatusCollection
                Else
                    jobstatuscol = New CRJobStatusCollection
                End If

                If jobstatuscol Is Nothing Then
                    jobstatuscol = New CRJobStatusCollection
                End If

                command = New CRProcessCommand("PROCESSJOBSTATUSFILE", CRProcessCommand.CRCommandState.OK)
                command.ObjectToProcess = jobstatuscol
                Me.Send(command)

                jobstatusFunctions.Cleanup() ' close all db and file connections
                jobstatusFunctions = Nothing

                Try
                    If File.Exists(jobStatusTmp) Then
                        File.Delete(jobStatusTmp)
                    End If
                Catch ex As Exception
                    jobstatusFunctions = Nothing
                Finally
                    jobstatusFunctions = Nothing
                End Try

            Catch ex As Exception
                Me.CRServer_SendError(Me.FormatEx(ex), 0, "ProcessJobStatusFile", _
                                   "c. Attempting to load Job Status File", "")
            End Try
        End If
    End Sub

    Public Function ExtractFileName(ByVal FullJobPathAndName As String) As String

        If FullJobPathAndName Is Nothing Then Return ""
        If FullJobPathAndName = "" Then Return ""

        Try
            Dim tmpname As String
            Dim pathpos As Integer

            tmpname = FullJobPathAndName
            For index = tmpname.Length - 1 To 0 Step -1
                If tmpname(index) = "\" Then
                    pathpos = index
                    Exit For
                End If
            Next

            tmpname = FullJobPathAndName.Substring(pathpos + 1)

            Return tmpname

        Catch ex As Exception
            Return ""
        Finally

        End Try

    End Function

    Public Function ExtractPathOnly(ByVal FullPath As String) As String

        If FullPath Is Nothing Then Return ""
        If FullPath Is "" Then Return ""

        Try
            Dim tmpname As String
            Dim pathpos As Integer

            tmpname = FullPath
            For index = tmpname.Length - 1 To 0 Step -1
                If tmpname(index) = "\" Then
                    pathpos = index
                    Exit For
                End If
            Next

            tmpname = FullPath.Substring(0, pathpos)

            Return tmpname

        Catch ex As Exception
            Return ""
        Finally

        End Try

    End Function

    Private Sub ProcessJobStatisticsFile(ByVal obj As Object)

        Dim ssettings As CR.CRServerInitFile = Nothing
        Dim stimeout As Integer = 600

        ''
        ' retrieve the configured timeout value from ctl file
        Try
            ssettings = New CR.CRServerInitFile()

            stimeout = ssettings.ConfigSettings.ServerTimeout
            ssettings.Cleanup() '/ cleanup manually
            ssettings = Nothing

            If stimeout < 30 Then
                'Set it to a minimum of 30 sec
                stimeout = 30
            End If
        Catch
            stimeout = 600 '10 * 60 ' 10 Minutes
        Finally
            If Not ssettings Is Nothing Then
                ssettings.Cleanup()
                ssettings = Nothing
            End If
        End Try


        If Not (TypeOf (obj) Is CRSimpleMessage) Then
            Me.CRServer_SendError("Expecting CRSimpleMessage Object", 0, "ProcessJobStatisticsFile", _
                                     "a. Checking for valid CRSimpleMessage Object in ProcessJobStatisticsFile", "")
        Else
            'do work here.
            Try

                Dim retval As Boolean
                Dim jobstatusmessage As CRSimpleMessage
                Dim jobstatisticscol As CRJobStatisticsCollection
                Dim jobstatisticsFunctions As CRJobStatisticsFunctions
                Dim command As CRProcessCommand

                retval = True
                jobstatusmessage = CType(obj, CRSimpleMessage)

                ' This is the path of the VIS Job Statistics file.
                jobstatisticsFunctions = New CRJobStatisticsFunctions(jobstatusmessage.Message, stimeout)
                retval = jobstatisticsFunctions.LoadJobStatisticsList()

                If retval = True Then
                    jobstatisticscol = jobstatisticsFunctions.JobStatisticsCollection
                Else
                    jobstatisticscol = New CRJobStatisticsCollection
                End If

                If jobstatisticscol Is Nothing Then
                    jobstatisticscol = New CRJobStatisticsCollection
                End If


                command = New CRProcessCommand("PROCESSJOBSTATISTICSFILE", CRProcessCommand.CRCommandState.OK)
                command.ObjectToProcess = jobstatisticscol
                Me.Send(command)
                jobstatisticsFunctions.Cleanup() ' close all db and file connections
                jobstatisticsFunctions = Nothing

            Catch ex As Exception
                Me.CRServer_SendError(Me.FormatEx(ex), 0, "ProcessJobStatisticsFile", _
                                   "c. Attempting to load Job Statistics File", "")
            End Try
        End If

    End Sub

    Private Sub ProcessStartProcess(ByVal obj As Object)
        'Return s "OK" string if successful
        Dim processCommand As CRProcessCommand
        Dim request As CRSimpleMessage = New CRSimpleMessage("None")

        If Not (TypeOf (obj) Is CRSimpleMessage) Then
            'Send the result back to Client
            Me.CRServer_SendError("Expecting CRSimpleMessage Object", 0, "ProcessStartProcess", _
                                     "a. Checking for valid CRSimpleMessage Object in ProcessStartProcess", "")
        Else
            Dim retval As Boolean
            Dim cmessage As CRSimpleMessage
            Dim pargs As String
            Dim exefile As String
            Dim pm As CRAdmin.CRAdmin.CRProcess

            Try
                retval = True
                request = CType(obj, CRSimpleMessage)

                exefile = request.Message
                pargs = request.UDF1
                pm = New CRProcess(exefile, pargs)
                pm.RunNoWait()

                processCommand = New CRProcessCommand("PROCESSSTARTPROCESS", CRProcessCommand.CRCommandState.OK)
                cmessage = New CRSimpleMessage("OK")
                processCommand.ObjectToProcess = cmessage
                Me.Send(processCommand)

            Catch ex As Exception
                Me.CRServer_SendError(Me.FormatEx(ex), 0, "ProcessStartProcess", _
                                   "c. Attempting to start process", request.Message)
            Finally
                pm = Nothing
            End Try

        End If

    End Sub

    Private Sub ProcessStopProcess(ByVal obj As Object)

        'Return s "OK" string if successful
        Dim processCommand As CRProcessCommand
        Dim request As CRSimpleMessage = New CRSimpleMessage("None")
        Dim jobcontrol As CRJobControl = Nothing
        Dim response As CRSimpleMessage = New CRSimpleMessage("None")

        Dim ssettings As CR.CRServerInitFile = Nothing
        Dim stimeout As Integer = 600

        ''
        ' retrieve the configured timeout value from ctl file
        Try
            ssettings = New CR.CRServerInitFile()
            stimeout = ssettings.ConfigSettings.ServerTimeout
            ssettings.Cleanup() '/ cleanup manually
            ssettings = Nothing

            If stimeout < 30 Then
                'Set it to a minimum of 30 sec
                stimeout = 30
            End If
        Catch
            stimeout = 600 '10 * 60 ' 10 Minutes
        Finally
            If Not ssettings Is Nothing Then
                ssettings.Cleanup()
                ssettings = Nothing
            End If
        End Try

        If Not (TypeOf (obj) Is CRSimpleMessage) Then
            'Send the result back to Client
            Me.CRServer_SendError("Expecting CRSimpleMessage Object", 0, "ProcessStopProcess", _
                                     "a. Checking for valid CRSimpleMessage Object in ProcessStopProcess", "")
        Else
            Dim retval As Boolean

            Try
                retval = True
                request = CType(obj, CRSimpleMessage)

                Dim jobcontrolfile As String

                jobcontrolfile = request.Message
                'Create a Job Control object and instruct the job to stop
                jobcontrol = New CRJobControl(jobcontrolfile, stimeout)
                jobcontrol.SetFlag(CRJobControl.ControlTypes.Exit_Job)

                processCommand = New CRProcessCommand("PROCESSSTOPPROCESS", CRProcessCommand.CRCommandState.OK)
                response = New CRSimpleMessage("OK")
                processCommand.ObjectToProcess = response
                Me.Send(processCommand)

            Catch ex As Exception
                Me.CRServer_SendError(Me.FormatEx(ex), 0, "ProcessStopProcess", _
                                   "c. Attempting to Stop process", request.Message)
            Finally
                jobcontrol.CleanUp()
                jobcontrol = Nothing
            End Try
        End If

    End Sub

    Private Sub ProcessResetProcess(ByVal obj As Object)
        'Return s "OK" string if successful
        Dim processCommand As CRProcessCommand
        Dim request As CRSimpleMessage = New CRSimpleMessage("None")

        If Not (TypeOf (obj) Is CRSimpleMessage) Then
            'Send the result back to Client
            Me.CRServer_SendError("Expecting CRSimpleMessage Object", 0, "ProcessResetProcess", _
                                     "a. Checking for valid CRSimpleMessage Object in ProcessResetProcess", "")
        Else
            Dim retval As Boolean
            Dim tmp As String

            Try
                retval = True
                request = CType(obj, CRSimpleMessage)

                tmp = Me.ResetJobFiles(request.Message, request.UDF1, request.UDF3, request.UDF2, True, False)
                If tmp = "OK" Then

                    processCommand = New CRProcessCommand("PROCESSRESETPPROCESS", CRProcessCommand.CRCommandState.OK)
                    Dim response = New CRSimpleMessage("OK")
                    processCommand.ObjectToProcess = response
                    Me.Send(processCommand)
                Else
                    Me.CRServer_SendError("Error updating the Job status files", 0, "ProcessResetProcess", _
                     "b. Attempting to reset status files", tmp)
                End If

            Catch ex As Exception
                Me.CRServer_SendError(Me.FormatEx(ex), 0, "ProcessResetProcess", _
                                   "c. Attempting to Reset process", request.Message & " - " & request.UDF1)
            Finally
                request = Nothing
            End Try

        End If

    End Sub

    Private Sub ProcessForceResetProcess(ByVal obj As Object)
        'Return s "OK" string if successful
        Dim processCommand As CRProcessCommand
        Dim request As CRSimpleMessage = New CRSimpleMessage("None")

        If Not (TypeOf (obj) Is CRSimpleMessage) Then
            'Send the result back to Client
            Me.CRServer_SendError("Expecting CRSimpleMessage Object", 0, "ProcessForceResetProcess", _
                                     "a. Checking for valid CRSimpleMessage Object in ProcessForceResetProcess", "")
        Else
            Dim retval As Boolean
            Dim tmp As String

            Try
                retval = True
                request = CType(obj, CRSimpleMessage)

                tmp = Me.ForceResetJobFiles(request.Message, request.UDF1, request.UDF3, request.UDF2, True, False)
                If tmp = "OK" Then

                    processCommand = New CRProcessCommand("PROCESSFORCERESETPPROCESS", CRProcessCommand.CRCommandState.OK)
                    Dim response = New CRSimpleMessage("OK")
                    processCommand.ObjectToProcess = response
                    Me.Send(processCommand)
                Else
                    Me.CRServer_SendError("Error updating the Job status files", 0, "ProcessForceResetProcess", _
                     "b. Attempting to reset status files", tmp)
                End If

            Catch ex As Exception
                Me.CRServer_SendError(Me.FormatEx(ex), 0, "ProcessForceResetProcess", _
                                   "c. Attempting to Reset process", request.Message & " - " & request.UDF1)
            Finally
                request = Nothing
            End Try

        End If

    End Sub

    Private Sub ProcessRequestLog(ByVal obj As Object)
        'Return s "OK" string if successful
        Dim processCommand As CRProcessCommand
        Dim request As CRSimpleMessage = New CRSimpleMessage("None")
        Dim ssettings As CR.CRServerInitFile = Nothing
        Dim stimeout As Integer = 600

        ''
        ' retrieve the configured timeout value from ctl file
        Try
            ssettings = New CR.CRServerInitFile()
            stimeout = ssettings.ConfigSettings.ServerTimeout
            ssettings.Cleanup() '/ cleanup manually
            ssettings = Nothing

            If stimeout < 30 Then
                'Set it to a minimum of 30 sec
                stimeout = 30
            End If
        Catch
            stimeout = 600 '10 * 60 ' 10 Minutes
        Finally
            If Not ssettings Is Nothing Then
                ssettings.Cleanup()
                ssettings = Nothing
            End If
        End Try


        If Not (TypeOf (obj) Is CRSimpleMessage) Then
            'Send the result back to Client
            Me.CRServer_SendError("Expecting CRSimpleMessage Object", 0, "ProcessRequestLog", _
                                     "a. Checking for valid CRSimpleMessage Object in ProcessRequestLog", "")
        Else
            Dim retval As Boolean
            Dim numofrecords As Long
            Dim logfunctions As CRLogEventFunctions
            Dim circularLogCollection As CRLogEventCollection
            Dim latestlogs As CRLogEventCollection
            Dim logfilepath As String
            Dim jobname As String

            Try
                retval = True
                request = CType(obj, CRSimpleMessage)

                logfilepath = request.Message
                jobname = request.UDF1
                If request.UDF2 Is Nothing Then
                    request.UDF2 = "500"
                End If
                If request.UDF2 = "" Then
                    request.UDF2 = "500"
                End If
                numofrecords = CType(request.UDF2, Long)

                logfunctions = New CRLogEventFunctions(logfilepath, stimeout)
                If Not logfunctions.LogEvents Is Nothing Then
                    circularLogCollection = logfunctions.LogEvents
                Else
                    circularLogCollection = New CRLogEventCollection()
                End If

                If circularLogCollection.Count > (numofrecords + 1) Then
                    latestlogs = New CRLogEventCollection()
                    For i As Integer = CType((circularLogCollection.Count - numofrecords), Integer) To circularLogCollection.Count - 1
                        latestlogs.Add(circularLogCollection(i))
                    Next
                Else
                    latestlogs = circularLogCollection
                End If

                Try
                    If Not logfunctions Is Nothing Then
                        logfunctions.Cleanup()
                        logfunctions = Nothing
                    End If
                Catch ex2 As Exception
                    ' don't do anything with this 
                    ' came about 09 OCT 2009 as a bug that was detected to cause
                    ' the error from the description and when user clicked on the log
                    ' no data was displayed.
                End Try


                processCommand = New CRProcessCommand("PROCESSREQUESTLOG", CRProcessCommand.CRCommandState.OK)
                processCommand.ObjectToProcess = latestlogs ' last 500 logs
                Me.Send(processCommand)

            Catch ex As Exception
                Me.CRServer_SendError(Me.FormatEx(ex), 0, "ProcessRequestLog", _
                                   "c. Attempting to Request Log", request.Message & " - " & request.UDF1)
            Finally
                If Not logfunctions Is Nothing Then
                    logfunctions.Cleanup()
                    logfunctions = Nothing
                End If
            End Try

        End If

    End Sub

    Private Sub ProcessClearLog(ByVal obj As Object)
        'Return s "OK" string if successful
        Dim processCommand As CRProcessCommand
        Dim request As CRSimpleMessage = New CRSimpleMessage("None")
        Dim ssettings As CR.CRServerInitFile = Nothing
        Dim stimeout As Integer = 600

        ''
        ' retrieve the configured timeout value from ctl file
        Try
            ssettings = New CR.CRServerInitFile()
            stimeout = ssettings.ConfigSettings.ServerTimeout
            ssettings.Cleanup() '/ cleanup manually
            ssettings = Nothing

            If stimeout < 30 Then
                'Set it to a minimum of 30 sec
                stimeout = 30
            End If
        Catch
            stimeout = 600 '10 * 60 ' 10 Minutes
        Finally
            If Not ssettings Is Nothing Then
                ssettings.Cleanup()
                ssettings = Nothing
            End If
        End Try


        If Not (TypeOf (obj) Is CRSimpleMessage) Then
            'Send the result back to Client
            Me.CRServer_SendError("Expecting CRSimpleMessage Object", 0, "ProcessClearLog", _
                                     "a. Checking for valid CRSimpleMessage Object in ProcessClearLog", "")
        Else
            Dim retval As Boolean
            Dim logfunctions As CRLogEventFunctions
            Dim circularLogCollection As CRLogEventCollection
            Dim latestlogs As CRLogEventCollection
            Dim logfilepath As String
            Dim jobname As String

            Try
                retval = True
                request = CType(obj, CRSimpleMessage)

                logfilepath = request.Message
                jobname = request.UDF1

                logfunctions = New CRLogEventFunctions(logfilepath, stimeout)
                If Not logfunctions Is Nothing Then
                    logfunctions.ClearLogEvents(jobname)
                    logfunctions.LoadLogEventList()
                End If

                If Not logfunctions.LogEvents Is Nothing Then
                    circularLogCollection = logfunctions.LogEvents
                Else
                    circularLogCollection = New CRLogEventCollection()
                End If

                If circularLogCollection.Count > 502 Then
                    latestlogs = New CRLogEventCollection()
                    For i As Integer = CType((circularLogCollection.Count - 501), Integer) To circularLogCollection.Count - 1
                        latestlogs.Add(circularLogCollection(i))
                    Next
                Else
                    latestlogs = circularLogCollection
                End If

                processCommand = New CRProcessCommand("PROCESSREQUESTLOG", CRProcessCommand.CRCommandState.OK)
                processCommand.ObjectToProcess = latestlogs ' last 500 logs
                Me.Send(processCommand)

            Catch ex As Exception
                Me.CRServer_SendError(Me.FormatEx(ex), 0, "ProcessRequestLog", _
                                   "c. Attempting to Request Log", request.Message & " - " & request.UDF1)
            Finally
                If Not logfunctions Is Nothing Then
                    logfunctions.Cleanup()
                    logfunctions = Nothing
                End If
            End Try

        End If

    End Sub

    Private Sub ProcessRequestSchedule(ByVal obj As Object)

        'Return s "OK" string if successful
        Dim processCommand As CRProcessCommand
        Dim request As CRSimpleMessage = New CRSimpleMessage("None")

        Dim datatype As String
        Dim scheduleObj As CRScheduler.CRServerObjects.CRScheduler
        Dim schedulename As String
        Dim retval As Boolean
        Dim scheduleFunctions As CRScheduler.CRServerObjects.CRSchedulerFunctions = Nothing
        Dim datasetcaption As String
        Dim filteredoutputfile As String = ""
        Dim ufile1 As String
        Dim filteredoutputfileexists As Boolean = False

        Dim stimeout As Integer = 600

        stimeout = 10 'Short time out Stimout
        If Not (TypeOf (obj) Is CRSimpleMessage) Then
            'Send the result back to Client
            Me.CRServer_SendError("Expecting CRSimpleMessage Object", 0, "ProcessRequestSchedule", _
                                     "a. Checking for valid CRSimpleMessage Object in ProcessRequestSchedule", "")
        Else
            Try
                retval = True
                request = CType(obj, CRSimpleMessage)

                ufile1 = request.Message
                schedulename = request.UDF1
                datatype = request.UDF2
                datasetcaption = request.UDF3

                If datatype Is Nothing Then
                    datatype = "BISJOB"
                End If

                If datatype.Trim = "" Then
                    datatype = "BISJOB"
                End If

                If datasetcaption Is Nothing Then
                    datasetcaption = ""
                End If

                filteredoutputfile = System.IO.Path.GetRandomFileName()
                filteredoutputfile = Me.TempFilesPath + filteredoutputfile

                If System.IO.File.Exists(filteredoutputfile) Then
                    'I couldn't find a name
                    'No other option than to return the original filname as the destination
                    filteredoutputfile = ufile1
                    filteredoutputfileexists = False
                Else
                    If System.IO.File.Exists(ufile1) Then
                        Try
                            System.IO.File.Copy(ufile1, filteredoutputfile)
                        Catch ex As Exception
                        Finally
                        End Try
                    End If

                    If Not System.IO.File.Exists(filteredoutputfile) Then
                        'There was a problem copying the file to the destination
                        'No other option than to return the original filname as the destination
                        filteredoutputfile = ufile1
                        filteredoutputfileexists = False
                    Else
                        filteredoutputfileexists = True
                    End If
                End If

                scheduleFunctions = New CRSchedulerFunctions(filteredoutputfile, stimeout)
                scheduleFunctions.LoadSchedule()
                If Not scheduleFunctions.Schedule Is Nothing Then
                    Select Case datatype.ToUpper()
                        Case "BISJOB"
                            scheduleObj = scheduleFunctions.Schedule.ItemData(schedulename)

                        Case "DATASET"
                            scheduleObj = scheduleFunctions.Schedule.ItemData(schedulename, datatype, datasetcaption)
                        Case Else
                            scheduleObj = scheduleFunctions.Schedule.ItemData(schedulename)
                    End Select
                Else
                    scheduleObj = Nothing
                End If

                processCommand = New CRProcessCommand("PROCESSSCHEDULE", CRProcessCommand.CRCommandState.OK)
                processCommand.ObjectToProcess = scheduleObj
                Me.Send(processCommand)

            Catch ex As Exception
                Me.CRServer_SendError(Me.FormatEx(ex), 0, "ProcessRequestSchedule", _
                                   "c. Attempting to Load Schedule Object", request.Message & " - " & request.UDF1)
            Finally
                If Not scheduleFunctions Is Nothing Then
                    scheduleFunctions.Cleanup()
                    scheduleFunctions = Nothing
                End If

                If filteredoutputfileexists Then
                    If filteredoutputfile <> ufile1 Then
                        Try
                            System.IO.File.Delete(filteredoutputfile)
                        Catch ex2 As Exception
                        Finally
                        End Try
                    End If
                End If

            End Try

        End If

    End Sub

#End Region

End Class
