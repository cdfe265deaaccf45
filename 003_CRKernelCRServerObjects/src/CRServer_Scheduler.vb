' Handles scheduler requests from a client: saving a schedule record and removing one, each
' against the scheduler file at a path the client supplies. Both handlers read the server timeout
' from the init file, open a CRSchedulerFunctions for that path, reply with a Complete
' CRProcessCommand and clean up in a Finally block. Only exceptions and wrong request types go
' through CRServer_SendError.
Imports PelreTo.PririRia
Imports CRAdmin.CRAdmin
Imports CRScheduler.CRServerObjects
Imports CRKernel.CRServerObjects.DebugServer


Partial Public Class CRServer
    Inherits PelreTo.PririRia.SmartConnection
    Implements PelreTo.PririRia.IServer, PelreTo.PririRia.IServerFactory

#Region "Scheduler Functionality"
    Private Sub ProcessSaveSchedule(ByVal obj As Object)

        Dim sf As CRScheduler.CRServerObjects.CRSchedulerFunctions = Nothing
        Dim rsm As PelreTo.PririRia.CRSimpleMessage
        Dim pc As PelreTo.PririRia.CRProcessCommand
        Dim Success As Boolean
        Dim SchedObj As CRScheduler.CRServerObjects.CRSchedulerObject
        Dim CRSrv As CRServerInit.CR.CRServerInitFile = Nothing
        Dim TimeOut As Integer = 600

        ' The timeout has a floor of 30 and a fallback of 600, as in the other handlers; a
        ' configured 20 becomes 30.
        Try
            CRSrv = New CRServerInit.CR.CRServerInitFile
            TimeOut = CRSrv.ConfigSettings.ServerTimeout
            CRSrv.Cleanup()
            CRSrv = Nothing

            If TimeOut < 30 Then TimeOut = 30


        Catch
            TimeOut = 600
        Finally
            If Not CRSrv Is Nothing Then
                CRSrv.Cleanup()
                CRSrv = Nothing
            End If
        End Try

        ' The request must be a CRSchedulerObject carrying both the scheduler path and the record
        ' to add.
        If TypeOf obj Is CRScheduler.CRServerObjects.CRSchedulerObject Then
            Try
                Success = True
                SchedObj = CType(obj, CRScheduler.CRServerObjects.CRSchedulerObject)


                sf = New CRSchedulerFunctions(SchedObj.SchedulerPath, TimeOut)

                ' A failed add is not an error to the client: it still gets a Complete reply, but
                ' the message text carries sf.LastError instead of OK.
                If sf.AddScheduleRecord(SchedObj.SchedulerObj) Then
                    Success = True
                Else
                    Success = False
                End If

                If Success Then
                    rsm = New CRSimpleMessage("OK")

                Else
                    rsm = New CRSimpleMessage("Unable to save Scheduler Object - " & sf.LastError)
                End If

                pc = New CRProcessCommand("PROCESSSAVESCHEDULE", CRProcessCommand.CRCommandState.Complete)
                pc.ObjectToProcess = rsm
                Me.Send(pc)

            Catch ex As Exception
                CRServer_SendError(FormatEx(ex), 0, "ProcessSaveSchedule", "c. Attempting to Save Scheduler Object", "")

            Finally
                If Not sf Is Nothing Then
                    sf.Cleanup()
                    sf = Nothing
                End If
            End Try


        Else
            CRServer_SendError("Expecting CRSchedulerObject", 0, "ProcessSaveSchedule", "a. Checking for valid CRSchedulerObject in ProcessSaveSchedule", "")
        End If

    End Sub

    ''' <summary>
    ''' Message holds the record key, UDF1 the scheduler path, UDF2 the folder type and UDF3 the
    ''' dataset name.
    ''' </summary>
    Private Sub ProcessClearSchedule(ByVal obj As Object)

        Dim sf As CRScheduler.CRServerObjects.CRSchedulerFunctions = Nothing
        Dim pc As PelreTo.PririRia.CRProcessCommand
        Dim Success As Boolean
        Dim SchedObj As CRScheduler.CRServerObjects.CRSchedulerObject
        Dim CRSrv As CRServerInit.CR.CRServerInitFile = Nothing
        Dim TimeOut As Integer = 600
        Dim BISDS As String
        Dim DSName As String
        Dim FolderName As String
        Dim SchedulerPath As String

        Try
            CRSrv = New CRServerInit.CR.CRServerInitFile
            TimeOut = CRSrv.ConfigSettings.ServerTimeout
            CRSrv.Cleanup()
            CRSrv = Nothing

            If TimeOut < 30 Then TimeOut = 30


        Catch
            TimeOut = 600
        Finally
            If Not CRSrv Is Nothing Then
                CRSrv.Cleanup()
                CRSrv = Nothing
            End If
        End Try

        If TypeOf obj Is PelreTo.PririRia.CRSimpleMessage Then

            Try
                Success = True
                Dim csm As PelreTo.PririRia.CRSimpleMessage = CType(obj, PelreTo.PririRia.CRSimpleMessage)


                BISDS = csm.Message
                SchedulerPath = csm.UDF1
                FolderName = csm.UDF2
                DSName = csm.UDF3
                ' The Nothing test must come before Trim, which would throw on Nothing; both
                ' Nothing and a blank value fall back to BISJOB.
                If FolderName Is Nothing Then FolderName = "BISJOB"
                If FolderName.Trim = "" Then FolderName = "BISJOB"

                If DSName Is Nothing Then DSName = ""

                sf = New CRSchedulerFunctions(SchedulerPath, TimeOut)

                ' Matching ignores case, but the original FolderName is passed on, so dataset
                ' selects the second branch and is passed as dataset. A folder type other than
                ' these two removes nothing and still sends the Complete reply.
                Select Case FolderName.ToUpper
                    Case "BISJOB" 'old stype
                        sf.RemoveScheduleRecord(BISDS)
                    Case "DATASET" 'new stype
                        sf.RemoveScheduleRecord(BISDS, FolderName, DSName)
                End Select

                SchedObj = Nothing


                pc = New CRProcessCommand("PROCESSCLEARSCHEDULE", CRProcessCommand.CRCommandState.Complete)
                ' The reply carries Nothing as its payload, so only the command name and state
                ' reach the client.
                pc.ObjectToProcess = SchedObj
                Me.Send(pc)

            Catch ex As Exception
                CRServer_SendError(FormatEx(ex), 0, "ProcessClearSchedule", "c. Attempting to Clear Scheduler Object", "")

            Finally
                If Not sf Is Nothing Then
                    sf.Cleanup()
                    sf = Nothing
                End If
            End Try
        Else
            CRServer_SendError("Expecting CRSimpleMessage Object", 0, "ProcessClearSchedule", "a. Checking for valid CRSimpleMessage object in ProcessClearSchedule", "")
        End If

    End Sub
#End Region

End Class
