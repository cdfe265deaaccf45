#Region "Imports"
Option Explicit On 

Imports System
Imports System.String
Imports System.IO

Imports CRAdmin
Imports CRAdmin.CRAdmin
Imports CRAuthenticate
Imports PelreTo
Imports PelreTo.PririRia
Imports CRScheduler.CRServerObjects
Imports CRServerInit
Imports CRServerInit.CR
Imports System.Net.Sockets
Imports System.Threading
Imports DBInstance
Imports System.Security.Cryptography
Imports CR.DB
Imports Crypto
Imports CR.FileManagement
Imports CRText
Imports Scripts
Imports Tasks
Imports CRKernel.Tasks
Imports CR.Utilities

#End Region

Partial Public Class CRServer
    Inherits PelreTo.PririRia.SmartConnection
    Implements PelreTo.PririRia.IServer
    Implements PelreTo.PririRia.IServerFactory

#Region "CRServerObjects Methods"

#Region "Server Methods"

#Region "Communication Methods"

    Private Function ProcessRequestJobValidationInfo(ByVal obj As Object, ByVal Local As Boolean) As PririRia.JobValidationInfo

        Dim cmdStat As CRAdmin.CRAdmin.CRParameterFunctions = Nothing
        Dim cscf As CREvaluator.CREvaluationCode.CRCodeStoreFunctions = Nothing
        Dim imf As CRAdmin.CRAdmin.CRImportFunctions = Nothing
        Dim af As CRAdmin.CRAdmin.CRAssemblyFunctions = Nothing
        Dim jwObj As JobValidationInfo = Nothing

        Dim jw As CRAdmin.CRAdmin.CRJobWorld
        Dim blRet As Boolean
        Dim jsFunctions As CRAdmin.CRAdmin.CRJobStatusFunctions = Nothing
        Dim js As CRAdmin.CRAdmin.CRJobStatus

        Dim appPath As String
        Dim timeOut As Integer
        Dim uniqueid As CRAdmin.CRAdmin.CRUniqueId = Nothing
        Dim oServerInitFile As CRServerInit.CR.CRServerInitFile = Nothing

        timeOut = 600
        Try
            oServerInitFile = New CRServerInit.CR.CRServerInitFile
            timeOut = oServerInitFile.ConfigSettings.ServerTimeout
            oServerInitFile.Cleanup()
            oServerInitFile = Nothing
            If Not timeOut > 29 Then
                timeOut = 30
            End If
        Catch
            timeOut = 600
        Finally
            If Not oServerInitFile Is Nothing Then
                oServerInitFile.Cleanup()
                oServerInitFile = Nothing
            End If
        End Try

        Try
            If TypeOf (obj) Is JobValidationInfo = False Then
                If Local = False Then
                    CRServer_SendError("Expecting JobValidationInfo", 0, "ProcessRequestJobValidationInfo", "a. Checking for valid JobValidationInfo in ProcessRequestJobValidationInfo", "")
                    Return Nothing
                Else
                    Throw New Exception("Expecting JobValidationInfo")
                End If
            End If

            appPath = AppDomain.CurrentDomain.BaseDirectory
            If Not appPath.Chars(appPath.Length - 1) = "\" Then
                appPath &= "\"
            End If

            jwObj = obj

            jw = New CRAdmin.CRAdmin.CRJobWorld(jwObj.JobFilename, jwObj.AppDomain, jwObj.AppDomainPath)
            jwObj.JobWorld = jw

            'Do Code Store Section
            cscf = New CREvaluator.CREvaluationCode.CRCodeStoreFunctions(appPath & "CRCs.xml", timeOut)
            cscf.LoadCodeStoreItems()
            jwObj.CodeStoreItems = cscf.CodeStoreItems
            If jwObj.CodeStoreItems Is Nothing Then
                'For some reason the file was missing or corrupted, create it
                jwObj.CodeStoreItems = New CREvaluator.CREvaluationCode.CRCodeStoreItems()
            End If
            cscf.Cleanup()

            'Do Job Status
            If System.IO.File.Exists(jw.JobStatusFileName) Then
                jsFunctions = New CRAdmin.CRAdmin.CRJobStatusFunctions(jw.JobStatusFileName, timeOut)
                blRet = jsFunctions.LoadJobStatusList()
                If blRet Then
                    For Each js In jsFunctions.JobStatusCollection
                        If js.JobName = jwObj.JobName Then
                            jwObj.CurrentStatus = js.JobStatus.ToString()
                            Exit For
                        End If
                    Next
                Else
                    jwObj.CurrentStatus = "NotCompiled"
                End If
                jsFunctions.Cleanup()
                jsFunctions = Nothing
            End If


            'Check if job exists
            jwObj.FileExists = IO.File.Exists(jw.JobPath)

            'Do Parameters
            If IO.File.Exists(jw.ParameterFileName) Then
                cmdStat = New CRAdmin.CRAdmin.CRParameterFunctions(jw.ParameterFileName, timeOut)
                cmdStat.LoadParameterList()
                jwObj.Parameters = cmdStat.Parameters
            End If

            'Do Imports
            imf = New CRAdmin.CRAdmin.CRImportFunctions(appPath & "CRImports.xml", timeOut)
            imf.LoadImports()
            jwObj.VBImports = imf.ImportsObject.VBImports
            imf.Cleanup()

            'Do Unique Ids for files
            uniqueid = New CRAdmin.CRAdmin.CRUniqueId(appPath & "CRIDS.XML", timeOut)
            jwObj.UniqueId = CStr(uniqueid.NextVal()).Trim

            If Local = False Then
                Dim c As New PririRia.CRProcessCommand("PROCESSJOBVALIDATIONINFO", PririRia.CRProcessCommand.CRCommandState.SendingToClient)
                c.ObjectToProcess = jwObj
                Send(c)
            End If
        Catch ex As Exception
            If Local = False Then
                CRServer_SendError(FormatEx(ex), 0, "ProcessRequestJobValidationInfo", "c. Attempting to Load JobValidationInfo", "")
            Else
                Throw ex
            End If
        Finally
            If Not uniqueid Is Nothing Then
                uniqueid.Cleanup()
                uniqueid = Nothing
            End If
            If Not imf Is Nothing Then
                imf.Cleanup()
                imf = Nothing
            End If
            If Not af Is Nothing Then
                af.Cleanup()
                af = Nothing
            End If
            If Not cmdStat Is Nothing Then
                cmdStat.Cleanup()
                cmdStat = Nothing
            End If
            If Not cscf Is Nothing Then
                cscf.Cleanup()
                cscf = Nothing
            End If
            If Not jsFunctions Is Nothing Then
                jsFunctions.Cleanup()
                jsFunctions = Nothing
            End If
        End Try

        Return jwObj
    End Function

    Private Sub ProcessDeleteJob(ByVal obj As Object)
        Dim jw As CRAdmin.CRAdmin.CRJobWorld = Nothing
        Dim ad As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim ad2 As CRAdmin.CRAdmin.CRApplicationDomain = Nothing
        Dim adfxn As CRAdmin.CRAdmin.Server_ApplicationDomainFunctions = Nothing
        Dim jsFunctions As CRAdmin.CRAdmin.CRJobStatusFunctions = Nothing
        Dim js As CRAdmin.CRAdmin.CRJobStatus
        Dim strJobFileName As String
        Dim blRet As Boolean
        Dim strAppDomainName As String
        Dim jsFound As Boolean
        Dim jobname As String
        Dim relativepath As String
        Dim oSchedulerFunctions As CRSchedulerFunctions = Nothing
        Dim strReturn As String = "OK"
        Dim oMsg As PelreTo.PririRia.CRSimpleMessage
        Dim reply As PririRia.CRProcessCommand
        Dim oServerInitFile As CRServerInit.CR.CRServerInitFile = Nothing
        Dim timeOut As Integer

        timeOut = 600
        Try
            oServerInitFile = New CRServerInit.CR.CRServerInitFile
            timeOut = oServerInitFile.ConfigSettings.ServerTimeout
            oServerInitFile.Cleanup()
            oServerInitFile = Nothing
            If Not timeOut > 29 Then
                timeOut = 30
            End If
        Catch
            timeOut = 600
        Finally
            If Not oServerInitFile Is Nothing Then
                oServerInitFile.Cleanup()
                oServerInitFile = Nothing
            End If
        End Try

        Try
            If TypeOf (obj) Is PririRia.CRSimpleMessage = False Then
                CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessDeleteJob", "a. Checking for valid CRSimpleMessage in ProcessDeleteJob", "")
                Exit Sub
            End If

            oMsg = obj
            strJobFileName = oMsg.Message
            strAppDomainName = oMsg.UDF1
            jobname = oMsg.UDF2

            adfxn = New CRAdmin.CRAdmin.Server_ApplicationDomainFunctions()
            adfxn.ReadAppDomainFile()
            For Each ad In adfxn.AppDomains
                If ad.m_ApplicationDomainName = strAppDomainName Then
                    ad2 = ad
                    Exit For
                End If
            Next

            jw = New CRAdmin.CRAdmin.CRJobWorld()
            relativepath = jw.BuildRelativePathFromJobPath(strJobFileName)
            jw.JobName = jobname
            jw.RelativePath = relativepath
            jw.AppDomainName = strAppDomainName
            jw.AppDomainPath = ad2.m_FilePath
            jw.SetupPaths()

            jsFunctions = New CRAdmin.CRAdmin.CRJobStatusFunctions(jw.JobStatusFileName, timeOut)

            jsFound = False

            blRet = jsFunctions.LoadJobStatusList()
            If blRet Then
                For Each js In jsFunctions.JobStatusCollection
                    If js.JobName = jobname Then
                        'See if it is running
                        If js.JobStatus = CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Running Then
                            jsFound = True
                        Else
                            jsFound = False
                        End If
                        Exit For
                    End If
                Next
            End If

            If jsFound Then
                'Can not delete, the job is running
                CRServer_SendError("Unable to delete a running job, please stop and reset the job first", 0, "ProcessDeleteJob", "c. Attempting to Delete Job in ProcessDeleteJob", "")
            End If

            If jsFound = False Then
                jsFunctions.DeleteJob(jobname, relativepath)
                jsFunctions.Cleanup()
                oSchedulerFunctions = New CRSchedulerFunctions(jw.SchedulerPath, timeOut)
                oSchedulerFunctions.RemoveScheduleRecord(jobname)
                oSchedulerFunctions.Cleanup()

                Try
                    If System.IO.File.Exists(jw.ControlFileName) Then
                        System.IO.File.Delete(jw.ControlFileName)
                    End If
                Catch exc As Exception
                End Try

                Try
                    If System.IO.File.Exists(jw.LogFileName) Then
                        System.IO.File.Delete(jw.LogFileName)
                    End If
                Catch exc As Exception
                End Try

                Try
                    If System.IO.File.Exists(jw.StatsFileName) Then
                        System.IO.File.Delete(jw.StatsFileName)
                    End If
                Catch exc As Exception
                End Try

                Try
                    If System.IO.File.Exists(jw.ParameterFileName) Then
                        System.IO.File.Delete(jw.ParameterFileName)
                    End If
                Catch exc As Exception
                End Try

                Try
                    If System.IO.File.Exists(jw.JobPath) Then
                        System.IO.File.Delete(jw.JobPath)
                    End If
                Catch exc As Exception
                End Try

                Try
                    If System.IO.File.Exists(jw.JobDesignFile) Then
                        System.IO.File.Delete(jw.JobDesignFile)
                    End If
                Catch exc As Exception
                End Try

                Try
                    If System.IO.Directory.Exists(jw.ExePathOnly) Then
                        System.IO.Directory.Delete(jw.ExePathOnly, True)
                    End If
                Catch exc As Exception
                End Try

                reply = New PririRia.CRProcessCommand("PROCESSDELETEJOBRETURN", PririRia.CRProcessCommand.CRCommandState.SendingToClient)
                reply.ObjectToProcess = New PririRia.CRSimpleMessage("OK")
                Send(reply)
            End If

        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessDeleteJob", "c. Attempting to Delete Job in ProcessDeleteJob", "")
        Finally
            If Not jw Is Nothing Then
                jw = Nothing
            End If
            If Not adfxn Is Nothing Then
                adfxn = Nothing
            End If
            If Not ad Is Nothing Then
                ad = Nothing
            End If
            If Not ad2 Is Nothing Then
                ad2 = Nothing
            End If
            If Not jsFunctions Is Nothing Then
                jsFunctions.Cleanup()
                jsFunctions = Nothing
            End If
            If Not oSchedulerFunctions Is Nothing Then
                oSchedulerFunctions.Cleanup()
                oSchedulerFunctions = Nothing
            End If
        End Try

    End Sub


    Private Sub ProcessGetComponents(ByVal obj As Object)

        Try
            Dim lst As System.Collections.ArrayList
            Dim fu As FusionApi = New FusionApi
            lst = fu.GetAssembliesArray
            Dim reply As New PririRia.CRProcessCommand("PROCESSGETCOMPONENTS", PririRia.CRProcessCommand.CRCommandState.SendingToClient)
            reply.ObjectToProcess = lst
            Send(reply)
        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessGetComponents", "c. Attempting to Load ArrayList in ProcessGetComponents", "")
        Finally
        End Try
    End Sub

    Private Sub ProcessReflectAssembly(ByVal obj As Object)

        Dim reply As PririRia.CRProcessCommand
        Dim AssyInfo As CRAdmin.CRAdmin.CRAssemblyInfo
        Dim strName As String
        Dim oMsg As PririRia.CRSimpleMessage = New PelreTo.PririRia.CRSimpleMessage("None")

        Try
            If TypeOf (obj) Is PririRia.CRSimpleMessage = False Then
                CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessReflectAssembly", "a. Checking for valid CRSimpleMessage in ProcessReflectAssembly", "")
                Exit Sub
            End If

            oMsg = obj
            strName = oMsg.Message

            Dim lst As System.Collections.ArrayList = New System.Collections.ArrayList
            lst.Add(strName)

            AssyInfo = New CRAdmin.CRAdmin.CRAssemblyInfo(lst)
            Dim oMsg2 As PelreTo.PririRia.CRSimpleMessage
            If AssyInfo.ReflectOnAssembly() Then
                oMsg2 = New PelreTo.PririRia.CRSimpleMessage("OK")
            Else
                oMsg2 = New PelreTo.PririRia.CRSimpleMessage("ERROR")
            End If

            oMsg2.Obj = AssyInfo

            reply = New PririRia.CRProcessCommand("PROCESSREFLECTASSEMBLY", PririRia.CRProcessCommand.CRCommandState.SendingToClient)
            reply.ObjectToProcess = oMsg2
            Send(reply)

        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessReflectAssembly", "c. Attempting to reflect an assembly in ProcessReflectAssembly", oMsg.Message)
        Finally
        End Try
    End Sub

    Private Sub ProcessReflectMultiAssemblies(ByVal obj As Object)


        Try
            If obj Is Nothing Then
                CRServer_SendError("Object is Nothing, expecting CRSimpleMessage", 0, "ProcessReflectMultiAssemblies", "a. Checking for valid CRSimpleMessage in ProcessReflectMultiAssemblies", "")
                Exit Sub
            End If

            If TypeOf (obj) Is PririRia.CRSimpleMessage = False Then
                CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessReflectMultiAssemblies", "a. Checking for valid CRSimpleMessage in ProcessReflectMultiAssemblies", "")
                Exit Sub
            End If

            Dim oMsg As PelreTo.PririRia.CRSimpleMessage = obj
            Dim lst As System.Collections.ArrayList
            If Not oMsg.Obj Is Nothing Then
                lst = oMsg.Obj
            Else
                lst = New System.Collections.ArrayList
            End If

            Dim AssyInfo As CRAdmin.CRAdmin.CRAssemblyInfo
            AssyInfo = New CRAdmin.CRAdmin.CRAssemblyInfo(lst)
            Dim oMsg2 As PelreTo.PririRia.CRSimpleMessage
            If AssyInfo.ReflectOnAssembly() Then
                oMsg2 = New PelreTo.PririRia.CRSimpleMessage("OK")
            Else
                oMsg2 = New PelreTo.PririRia.CRSimpleMessage("ERROR")
            End If

            oMsg2.Obj = AssyInfo

            Dim reply As PririRia.CRProcessCommand
            reply = New PririRia.CRProcessCommand("PROCESSREFLECTMULTIASSEMBLIES", PririRia.CRProcessCommand.CRCommandState.SendingToClient)
            reply.ObjectToProcess = oMsg2
            Send(reply)

        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessReflectMultiAssemblies", "c. Attempting to reflect an assembly in ProcessReflectMultiAssemblies", "The object being passed in was a " & obj.GetType().ToString())
        Finally
        End Try
    End Sub

    Private Sub ProcessUploadAssembly(ByVal obj As Object)
        Dim strRet As String
        Dim reply As PririRia.CRProcessCommand
        Dim oMsg As PririRia.CRSimpleMessage
        Dim fs As FileStream = Nothing
        Dim uj As PririRia.UploadCompiledJob = Nothing

        If TypeOf (obj) Is PririRia.UploadCompiledJob = False Then
            CRServer_SendError("Expecting Upload Object", 0, "ProcessUploadAssembly", "a. Checking for valid Upload Object in ProcessUploadAssembly", "")
            Exit Sub
        End If

        Try
            uj = obj
            If File.Exists(uj.FilePath) Then
                File.Delete(uj.FilePath)
            End If
            fs = New FileStream(uj.FilePath, FileMode.Create)
            uj.MemStream.WriteTo(fs)
            fs.Flush()
            fs.Close()
            fs = Nothing

            strRet = "OK"
            If strRet = "OK" Then
                oMsg = New PririRia.CRSimpleMessage("OK")

                reply = New PririRia.CRProcessCommand("PROCESSUPLOADASSEMBLY", PririRia.CRProcessCommand.CRCommandState.SendingToClient)
                reply.ObjectToProcess = oMsg
                Send(reply)

            End If
            uj = Nothing
        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessUploadAssembly", "c. Attempting to upload reference assembly", uj.FilePath)
        Finally
            If Not fs Is Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End Try
    End Sub


    Private Sub ProcessConfigureAssemblies(ByVal obj As Object)
        Dim af As CRAdmin.CRAdmin.CRAssemblyFunctions = Nothing
        Dim a As CRAdmin.CRAdmin.CRAssembly = Nothing
        Dim msg As PelreTo.PririRia.CRSimpleMessage = Nothing
        Dim strType As String = ""
        Dim appPath As String
        Dim timeOut As Integer
        Dim oServerInitFile As CRServerInit.CR.CRServerInitFile = Nothing

        timeOut = 600
        Try
            oServerInitFile = New CRServerInit.CR.CRServerInitFile
            timeOut = oServerInitFile.ConfigSettings.ServerTimeout
            oServerInitFile.Cleanup()
            oServerInitFile = Nothing
            If Not timeOut > 29 Then
                timeOut = 30
            End If
        Catch
            timeOut = 600
        Finally
            If Not oServerInitFile Is Nothing Then
                oServerInitFile.Cleanup()
                oServerInitFile = Nothing
            End If
        End Try

        Try
            If TypeOf (obj) Is PririRia.CRSimpleMessage = False Then
                CRServer_SendError("Expecting CRSimpleMessage Object", 0, "ProcessConfigureAssemblies", "a. Checking for valid CRSimpleMessage Object in ProcessConfigureAssemblies", "")
                Exit Sub
            End If

            msg = obj
            strType = msg.Message
            If strType Is Nothing Then
                strType = ""
            End If
            If strType.Trim = "" Then
                If TypeOf (obj) Is CRSimpleMessage = False Then
                    CRServer_SendError("Expecting ConfigurationType", 0, "ProcessConfigureAssemblies", "a. Checking for valid ConfigurationType Object in ProcessConfigureAssemblies", "")
                    Exit Sub
                End If
            End If
            appPath = AppDomain.CurrentDomain.BaseDirectory
            If Not appPath.Chars(appPath.Length - 1) = "\" Then
                appPath &= "\"
            End If
            af = New CRAdmin.CRAdmin.CRAssemblyFunctions(appPath & "CRAssemblies.xml", timeOut)
            af.LoadAssemblies()
            If Not af.AssemblyCollection Is Nothing Then
                If strType Is Nothing Then
                    strType = ""
                End If
                Select Case strType.ToUpper
                    Case "POSTGRESQL", "POSTGRESQLBULK", "XTREME", "XTREMEBULK"
                        'Check to see that Npgsql.dll is loaded
                        If af.AssemblyCollection.DoesAssemblyExist("Npgsql") = False Then
                            a = New CRAdmin.CRAdmin.CRAssembly("Npgsql", "", appPath & "3rdParty\PostgreSQL\Npgsql.dll", False)
                            af.AssemblyCollection.Add(a)
                        End If
                        If af.AssemblyCollection.DoesAssemblyExist("Mono.Security") = False Then
                            a = New CRAdmin.CRAdmin.CRAssembly("Mono.Security", "", appPath & "3rdParty\PostgreSQL\Mono.Security.dll", False)
                            af.AssemblyCollection.Add(a)
                        End If
                        If af.AssemblyCollection.DoesAssemblyExist("DiffieHellman") = False Then
                            a = New CRAdmin.CRAdmin.CRAssembly("DiffieHellman", "", appPath & "3rdParty\SharpSSH\DiffieHellman.dll", False)
                            af.AssemblyCollection.Add(a)
                        End If
                        If af.AssemblyCollection.DoesAssemblyExist("Org.Mentalis.Security") = False Then
                            a = New CRAdmin.CRAdmin.CRAssembly("Org.Mentalis.Security", "", appPath & "3rdParty\SharpSSH\Org.Mentalis.Security.dll", False)
                            af.AssemblyCollection.Add(a)
                        End If
                        If af.AssemblyCollection.DoesAssemblyExist("Tamir.SharpSSH") = False Then
                            a = New CRAdmin.CRAdmin.CRAssembly("Tamir.SharpSSH", "", appPath & "3rdParty\SharpSSH\Tamir.SharpSSH.dll", False)
                            af.AssemblyCollection.Add(a)
                        End If
                        af.WriteAssemblyFile()

                    Case "MYSQL"
                        'Check to see that MySql.Data.dll is loaded
                        If af.AssemblyCollection.DoesAssemblyExist("MySQL.Data") = False Then
                            a = New CRAdmin.CRAdmin.CRAssembly("MySQL.Data", "", appPath & "3rdParty\MySQL\MySQL.Data.dll", False)
                            af.AssemblyCollection.Add(a)
                        End If

                        af.WriteAssemblyFile()
                    Case "SAP"
                        'Check to see that ERPConnect20.dll is loaded
                        If af.AssemblyCollection.DoesAssemblyExist("ERPConnect20") = False Then
                            a = New CRAdmin.CRAdmin.CRAssembly("ERPConnect20", "", appPath & "3rdParty\SAP\ERPConnect20.dll", False)
                            af.AssemblyCollection.Add(a)
                        End If

                        af.WriteAssemblyFile()
                End Select
            End If
            If Not af.AssemblyCollection Is Nothing Then
                Dim reply As New PririRia.CRProcessCommand("PROCESSCONFIGUREASSEMBLIES", PririRia.CRProcessCommand.CRCommandState.SendingToClient)
                reply.ObjectToProcess = af.AssemblyCollection
                Send(reply)
            Else
                Dim reply As New PririRia.CRProcessCommand("PROCESSCONFIGUREASSEMBLIES", PririRia.CRProcessCommand.CRCommandState.SendingToClient)
                reply.ObjectToProcess = New CRAdmin.CRAdmin.CRAssemblyCollection
                Send(reply)
            End If

        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessConfigureAssemblies", "c. Attempting to auto configure assemblies", "")
        Finally
            If Not af Is Nothing Then
                af.Cleanup()
                af = Nothing
            End If
        End Try
    End Sub


    Private Sub ProcessRequestAssemblies(ByVal obj As Object)
        Dim af As CRAdmin.CRAdmin.CRAssemblyFunctions = Nothing
        Dim oServerInitFile As CRServerInit.CR.CRServerInitFile = Nothing
        Dim timeOut As Integer

        Dim appPath As String

        timeOut = 600
        Try
            oServerInitFile = New CRServerInit.CR.CRServerInitFile
            timeOut = oServerInitFile.ConfigSettings.ServerTimeout
            oServerInitFile.Cleanup()
            oServerInitFile = Nothing
            If Not timeOut > 29 Then
                timeOut = 30
            End If
        Catch
            timeOut = 600
        Finally
            If Not oServerInitFile Is Nothing Then
                oServerInitFile.Cleanup()
                oServerInitFile = Nothing
            End If
        End Try
        Try
            appPath = AppDomain.CurrentDomain.BaseDirectory
            If Not appPath.Chars(appPath.Length - 1) = "\" Then
                appPath &= "\"
            End If
            af = New CRAdmin.CRAdmin.CRAssemblyFunctions(appPath & "CRAssemblies.xml", timeOut)
            af.LoadAssemblies()
            If Not af.AssemblyCollection Is Nothing Then


                Dim reply As PririRia.CRProcessCommand
                reply = New PririRia.CRProcessCommand("PROCESSASSEMBLIES", PririRia.CRProcessCommand.CRCommandState.SendingToClient)
                reply.ObjectToProcess = af.AssemblyCollection
                Send(reply)
            Else
                CRServer_SendError("Error reading Assemblies File.  No Assemblies exist", 0, "ProcessRequestAssemblies", "c. Attempting to Load Assemblies File", "")
            End If

        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessRequestAssemblies", "c. Attempting to Load Assemblies", "")
        Finally
            If Not af Is Nothing Then
                af.Cleanup()
                af = Nothing
            End If
        End Try
    End Sub

#End Region


#End Region

#End Region


End Class
