#Region "Imports"

Imports PelreTo.PririRia
Imports PelreTo.CRMessages
Imports PelreTo.CRMessages.CRProcessMessages
Imports PelreTo.CRMessages.CRServerGetTableSchemaMessages
Imports PelreTo.CRMessages.ReportRunMessages
Imports CRUsersRoles.CRUserAdministration
Imports CRAppConfig.CRAppUserVar
Imports CRServerInit

Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.ServiceProcess

#End Region

Partial Public Class CRServer
    Inherits PelreTo.PririRia.SmartConnection


#Region "Class Variables"
#End Region


#Region "Private Sub Command Processing Functions"


#Region "Process Save Assemblies"

    Private Sub ProcessSaveAssemblies(ByVal obj As Object)

        'obj is a CRAssemblyCollection Object

        Dim myCRAssemblyFunctions As CRAdmin.CRAdmin.CRAssemblyFunctions = Nothing
        Dim bStat As Boolean = True
        Dim sStartPath As String
        Dim myCPC As CRProcessCommand
        Dim myCSM As CRSimpleMessage

        Dim CRServerInitObj As CRServerInit.CR.CRServerInitFile = Nothing
        Dim lTimeout As Integer = 600
        Try


            CRServerInitObj = New CRServerInit.CR.CRServerInitFile

            lTimeout = CRServerInitObj.ConfigSettings.ServerTimeout

            CRServerInitObj.Cleanup()

            CRServerInitObj = Nothing

            If lTimeout < 30 Then lTimeout = 30

        Catch
            lTimeout = 600
        Finally

            If Not CRServerInitObj Is Nothing Then
                CRServerInitObj.Cleanup()
                CRServerInitObj = Nothing
            End If

        End Try

        If TypeOf (obj) IsNot CRAdmin.CRAdmin.CRAssemblyCollection Then
            CRServer_SendError("Expecting CRAssemblyCollection Object", 0, "ProcessSaveAssemblies", "a. Checking for valid CRAssemblyCollection Object in ProcessSaveAssemblies", "")
            Exit Sub
        End If

        Try

            sStartPath = System.AppDomain.CurrentDomain.BaseDirectory
            If sStartPath.Chars(sStartPath.Length - 1) <> "\" Then sStartPath &= "\"

            myCRAssemblyFunctions = New CRAdmin.CRAdmin.CRAssemblyFunctions(sStartPath & "CRAssemblies.xml", lTimeout)
            myCRAssemblyFunctions.AssemblyCollection = CType(obj, CRAdmin.CRAdmin.CRAssemblyCollection)

            bStat = myCRAssemblyFunctions.WriteAssemblyFile()
            myCRAssemblyFunctions.Cleanup()

            If bStat = True Then
                'Send a goodwill message
                myCPC = New CRProcessCommand("PROCESSSAVEASSEMBLIES", CRProcessCommand.CRCommandState.Response)
                myCSM = New CRSimpleMessage("OK")
                myCPC.ObjectToProcess = myCSM
                Send(myCPC)
            Else
                CRServer_SendError("Error writing Assemblies File", 0, "ProcessSaveAssemblies", "c. Attempting to write Assemblies File", "[" & myCRAssemblyFunctions.LastError & "]")
            End If

        Catch Ex As Exception

            CRServer_SendError(FormatEx(Ex), 0, "ProcessSaveAssemblies", "c. Attempting to Write Assemblies File", "")

        Finally

            If Not myCRAssemblyFunctions Is Nothing Then
                myCRAssemblyFunctions.Cleanup()
                myCRAssemblyFunctions = Nothing
            End If

        End Try

    End Sub

#End Region

#Region "Process Request Imports"

    Private Sub ProcessRequestImports(ByVal obj As Object)

        'obj is just a simple command
        'return will be sending back CRImports

        Dim myCRImportFunctions As CRAdmin.CRAdmin.CRImportFunctions = Nothing
        Dim sStartPath As String
        Dim myCPC As CRProcessCommand

        Dim CRServerInitObj As CRServerInit.CR.CRServerInitFile = Nothing
        Dim lTimeout As Integer = 600

        Try
            CRServerInitObj = New CRServerInit.CR.CRServerInitFile

            lTimeout = CRServerInitObj.ConfigSettings.ServerTimeout

            CRServerInitObj.Cleanup()

            CRServerInitObj = Nothing

            If lTimeout < 30 Then lTimeout = 30

        Catch
            lTimeout = 600
        Finally

            If Not CRServerInitObj Is Nothing Then
                CRServerInitObj.Cleanup()
                CRServerInitObj = Nothing
            End If

        End Try

        Try

            sStartPath = System.AppDomain.CurrentDomain.BaseDirectory
            If sStartPath.Chars(sStartPath.Length - 1) <> "\" Then sStartPath &= "\"
            myCRImportFunctions = New CRAdmin.CRAdmin.CRImportFunctions(sStartPath & "CRImports.xml", lTimeout)
            myCRImportFunctions.LoadImports()
            If Not myCRImportFunctions.ImportsObject Is Nothing Then

                myCPC = New CRProcessCommand("PROCESSIMPORTS", CRProcessCommand.CRCommandState.Response)
                myCPC.ObjectToProcess = myCRImportFunctions.ImportsObject
                Send(myCPC)
            Else
                CRServer_SendError("Error reading Imports File.  No addl. Imports exist", 0, "ProcessRequestImports", "c. Attempting to Load Imports File", "")
            End If

        Catch Ex As Exception

            CRServer_SendError(FormatEx(Ex), 0, "ProcessRequestImports", "c. Attempting to Load Imports File", "")

        Finally

            If Not myCRImportFunctions Is Nothing Then
                myCRImportFunctions.Cleanup()
                myCRImportFunctions = Nothing
            End If

        End Try

    End Sub

#End Region

#Region "Process Save Imports"

    Private Sub ProcessSaveImports(ByVal obj As Object)

        'obj is a CRImports object to save

        Dim myCRImportFunctions As CRAdmin.CRAdmin.CRImportFunctions = Nothing
        Dim bStat As Boolean = True
        Dim sStartPath As String
        Dim myCPC As CRProcessCommand
        Dim myCSM As CRSimpleMessage

        Dim CRServerInitObj As CRServerInit.CR.CRServerInitFile = Nothing
        Dim lTimeout As Integer = 600

        Try
            CRServerInitObj = New CRServerInit.CR.CRServerInitFile

            lTimeout = CRServerInitObj.ConfigSettings.ServerTimeout

            CRServerInitObj.Cleanup()

            CRServerInitObj = Nothing

            If lTimeout < 30 Then lTimeout = 30

        Catch
            lTimeout = 600
        Finally

            If Not CRServerInitObj Is Nothing Then
                CRServerInitObj.Cleanup()
                CRServerInitObj = Nothing
            End If

        End Try

        If TypeOf (obj) IsNot CRAdmin.CRAdmin.CRImports Then
            CRServer_SendError("Expecting CRImports Object", 0, "ProcessSaveImports", "a. Checking for valid CRImports Object in ProcessSaveImports", "")
            Exit Sub
        End If

        Try

            sStartPath = System.AppDomain.CurrentDomain.BaseDirectory
            If sStartPath.Chars(sStartPath.Length - 1) <> "\" Then sStartPath &= "\"

            myCRImportFunctions = New CRAdmin.CRAdmin.CRImportFunctions(sStartPath & "CRImports.xml", lTimeout)
            myCRImportFunctions.ImportsObject = CType(obj, CRAdmin.CRAdmin.CRImports)

            bStat = myCRImportFunctions.WriteImportsFile()
            myCRImportFunctions.Cleanup()
            If bStat = True Then
                'Send a goodwill message
                myCPC = New CRProcessCommand("PROCESSSAVEIMPORTS", CRProcessCommand.CRCommandState.Response)
                myCSM = New CRSimpleMessage("OK")
                myCPC.ObjectToProcess = myCSM
                Send(myCPC)
            Else
                CRServer_SendError("Error writing Imports File", 0, "ProcessSaveImports", "c. Attempting to write Imports File", "[" & myCRImportFunctions.LastError & "]")
            End If

        Catch Ex As Exception

            CRServer_SendError(FormatEx(Ex), 0, "ProcessSaveImports", "c. Attempting to Write Imports File", "")

        Finally

            If Not myCRImportFunctions Is Nothing Then
                myCRImportFunctions.Cleanup()
                myCRImportFunctions = Nothing
            End If

        End Try

    End Sub

#End Region

    Private Sub ProcessGetUniqueID(ByVal obj As Object)

        'obj is a simple command

        Dim sStartPath As String
        Dim myCPC As CRProcessCommand
        Dim myCSM As CRSimpleMessage
        Dim myUID As CRAdmin.CRAdmin.CRUniqueId = Nothing

        Dim CRServerInitObj As CRServerInit.CR.CRServerInitFile = Nothing
        Dim lTimeout As Integer = 600
        Dim lVal As Long

        Try


            CRServerInitObj = New CRServerInit.CR.CRServerInitFile

            lTimeout = CRServerInitObj.ConfigSettings.ServerTimeout

            CRServerInitObj.Cleanup()

            CRServerInitObj = Nothing

            If lTimeout < 30 Then lTimeout = 30

        Catch
            lTimeout = 600
        Finally

            If Not CRServerInitObj Is Nothing Then
                CRServerInitObj.Cleanup()
                CRServerInitObj = Nothing
            End If

        End Try

        Try

            sStartPath = System.AppDomain.CurrentDomain.BaseDirectory
            If sStartPath.Chars(sStartPath.Length - 1) <> "\" Then sStartPath &= "\"

            myUID = New CRAdmin.CRAdmin.CRUniqueId(sStartPath & "CRIDS.XML", lTimeout)
            lVal = myUID.NextVal

            myCPC = New CRProcessCommand("PROCESSGETUNIQUEID", CRProcessCommand.CRCommandState.Response)
            myCSM = New CRSimpleMessage(lVal)

            myCPC.ObjectToProcess = myCSM
            Send(myCPC)

        Catch Ex As Exception

            CRServer_SendError(FormatEx(Ex), 0, "ProcessGetUniqueID", "c. Attempting to generate a unique identifier", "")

        Finally
            If Not myUID Is Nothing Then
                myUID.Cleanup()
                myUID = Nothing
            End If
        End Try

    End Sub

    Private Function GetUniqueID() As Long

        Dim sStartPath As String
        Dim myUID As CRAdmin.CRAdmin.CRUniqueId = Nothing
        Dim myRandom As New Random
        Dim lVal As Long
        Dim CRServerInitObj As CRServerInit.CR.CRServerInitFile = Nothing
        Dim lTimeout As Integer = 600

        Try


            CRServerInitObj = New CRServerInit.CR.CRServerInitFile

            lTimeout = CRServerInitObj.ConfigSettings.ServerTimeout

            CRServerInitObj.Cleanup()

            CRServerInitObj = Nothing

            If lTimeout < 30 Then lTimeout = 30

        Catch
            lTimeout = 600
        Finally

            If Not CRServerInitObj Is Nothing Then
                CRServerInitObj.Cleanup()
                CRServerInitObj = Nothing
            End If

        End Try

        Try

            sStartPath = System.AppDomain.CurrentDomain.BaseDirectory
            If sStartPath.Chars(sStartPath.Length - 1) <> "\" Then sStartPath &= "\"

            myUID = New CRAdmin.CRAdmin.CRUniqueId(sStartPath & "CRIDS.XML", lTimeout)

            If Not myUID Is Nothing Then
                lVal = myUID.NextVal
            Else
                lVal = myRandom.Next(1000, 99999999)
            End If

        Catch Ex As Exception

            lVal = myRandom.Next(1000, 99999999)

        Finally
            If Not myUID Is Nothing Then
                myUID.Cleanup()
                myUID = Nothing
            End If
        End Try

        Return lVal

    End Function

    ''' <remarks>Obj is a CREvaluation CodeStore Instance</remarks>
    Private Sub ProcessCompileEvalCode(ByVal obj As Object)


        If TypeOf (obj) IsNot CREvaluator.CREvaluationCode.CREvalInputs Then
            CRServer_SendError("Expecting CREvalInputs Object", 0, "ProcessCompileEvalCode", "a. Checking for valid CREvalInputs Object in ProcessCompileEvalCode", "")
            Exit Sub
        End If

        Dim bStat As Boolean = True
        Dim CRO As PelreTo.PririRia.CompilationReturnObject

        Dim lUniqueID As Long


        Try

            'Compiling a code store is just that.  We won't be executing them we will just validate the code against the interface
            CRO = CompileEvalCode(obj, lUniqueID, True)

            If Not CRO Is Nothing Then

                Dim myCPC As CRProcessCommand = New CRProcessCommand("PROCESSCOMPILEEVALCODE", CRProcessCommand.CRCommandState.Response)
                Dim myCSM As New CRSimpleMessage("OK")
                myCSM.Obj = CRO

                myCPC.ObjectToProcess = myCSM
                Send(myCPC)

            End If

        Catch Ex As Exception
            CRServer_SendError(FormatEx(Ex), 0, "ProcessCompileEvalCode", "c. Attempting to compile Code Store Function", "")
        Finally
            CRO = Nothing
        End Try

    End Sub

    Private Sub ProcessEvaluateEvalCode(ByVal obj As Object)


        If TypeOf (obj) IsNot CREvaluator.CREvaluationCode.CREvalInputs Then
            CRServer_SendError("Expecting CREvalInputs Object", 0, "ProcessCompileEvalCode", "a. Checking for valid CREvalInputs Object in ProcessCompileEvalCode", "")
            Exit Sub
        End If

        Dim myCRE As CREvaluator.CREvaluationCode.CREvaluatorFunctions = Nothing
        Dim myParams As CREvaluator.CREvaluationCode.CREvalInputs
        Dim bStat As Boolean = True
        Dim CRO As PelreTo.PririRia.CompilationReturnObject
        Dim myCPC As CRProcessCommand

        Try

            Dim lUniqueID As Long = 0
            'First, attempt to compile the code to find any errors!
            CRO = CompileEvalCode(obj, lUniqueID, False)

            If Not CRO Is Nothing Then

                If CRO.CompileErrors.HasErrors Or CRO.CompileErrors.HasWarnings Then
                    'Send the compile errors to the client
                    myCPC = New CRProcessCommand("PROCESSEVALUATEEVALCODE", CRProcessCommand.CRCommandState.Response)
                    Dim myCSM As New CRSimpleMessage("OK")
                    myCSM.Obj = CRO
                    myCPC.ObjectToProcess = myCSM
                    Send(myCPC)
                    'Temp files are not needed when the code did not compile cleanly
                    myCRE = New CREvaluator.CREvaluationCode.CREvaluatorFunctions(Me.TempFilesPath, lUniqueID)
                Else

                    'we now know that the source code actually compiles, and we have the ID

                    Dim sStartPath As String
                    sStartPath = System.AppDomain.CurrentDomain.BaseDirectory
                    If sStartPath.Chars(sStartPath.Length - 1) <> "\" Then sStartPath &= "\"

                    myParams = CType(obj, CREvaluator.CREvaluationCode.CREvalInputs)

                    myCRE = New CREvaluator.CREvaluationCode.CREvaluatorFunctions(Me.TempFilesPath, lUniqueID)

                    myCRE.ReadInterface()

                    myCRE.TestData = myParams.TestCollection
                    myCRE.Evaluate()
                    myParams.TestCollection = myCRE.TestData

                    myCPC = New CRProcessCommand("PROCESSEVALUATEEVALCODE", CRProcessCommand.CRCommandState.Response)
                    Dim myCSM As New CRSimpleMessage("OK")
                    myCSM.Obj = myParams
                    myCPC.ObjectToProcess = myCSM
                    Send(myCPC)

                End If

            End If

        Catch Ex As Exception
            Dim sMsg As String = PelreTo.PririRia.StreamHelper.ParseException(Ex)
            CRServer_SendError(sMsg, 0, "ProcessCompileEvalCode", "c. Attempting to compile Code Store Function", "")
        Finally

            myParams = Nothing

            If Not myCRE Is Nothing Then
                myCRE.CleanUp()
                myCRE.CleanUpFiles()
                myCRE = Nothing
            End If

            CRO = Nothing

        End Try

    End Sub

    Private Function CompileEvalCode(ByVal obj As Object, ByRef lUniqueID As Long, ByVal DeleteTempFiles As Boolean) As PelreTo.PririRia.CompilationReturnObject

        Dim myCRE As CREvaluator.CREvaluationCode.CREvaluatorFunctions = Nothing
        Dim myParams As CREvaluator.CREvaluationCode.CREvaluatorInterface
        Dim bStat As Boolean = True

        Dim myCRD As XDoc.CRDocument.CRCodeDom = Nothing
        Dim myCRA As CRAdmin.CRAdmin.CRAssemblyFunctions = Nothing
        Dim myCompileErrors As PelreTo.PririRia.CRCompilerErrorCollection = Nothing
        Dim sStartPath As String
        Dim fs As FileStream = Nothing

        Dim myCRI As CRAdmin.CRAdmin.CRImportFunctions = Nothing

        Dim lUNID As Long

        Dim CRO As New PelreTo.PririRia.CompilationReturnObject


        Dim CRServerInitObj As CRServerInit.CR.CRServerInitFile = Nothing
        Dim lTimeout As Integer = 600

        Try

            CRServerInitObj = New CRServerInit.CR.CRServerInitFile

            lTimeout = CRServerInitObj.ConfigSettings.ServerTimeout

            CRServerInitObj.Cleanup()

            CRServerInitObj = Nothing

            If lTimeout < 30 Then lTimeout = 30

        Catch
            lTimeout = 600
        Finally

            If Not CRServerInitObj Is Nothing Then
                CRServerInitObj.Cleanup()
                CRServerInitObj = Nothing
            End If

        End Try

        Try

            sStartPath = System.AppDomain.CurrentDomain.BaseDirectory
            If sStartPath.Chars(sStartPath.Length - 1) <> "\" Then sStartPath &= "\"

            lUNID = GetUniqueID()
            lUniqueID = lUNID

            myParams = (CType(obj, CREvaluator.CREvaluationCode.CREvalInputs)).EvalInterface

            myCRE = New CREvaluator.CREvaluationCode.CREvaluatorFunctions(Me.TempFilesPath, lUNID)

            'Get the Import Subroutines.
            myCRI = New CRAdmin.CRAdmin.CRImportFunctions(sStartPath & "CRImports.xml", lTimeout)
            myCRI.LoadImports()

            If Not myCRI.ImportsObject Is Nothing Then
                If Not myCRI.ImportsObject.VBImports Is Nothing Then
                    myCRE.AppendImports(myCRI.ImportsObject.VBImports)
                End If
            End If

            myCRE.FunctionName = myParams.FunctionName
            myCRE.ReturnType = myParams.ReturnType

            For Each p As CREvaluator.CREvaluationCode.CREvalParam In myParams.Params
                myCRE.AddParameter(p.ParameterName, p.ParameterType)
            Next

            myCRE.Code = myParams.Code

            myCRE.BuildCode()
            myCRE.WriteInterface()

            'First, we will need to compile the Eval Code
            myCRA = New CRAdmin.CRAdmin.CRAssemblyFunctions(sStartPath & "CRAssemblies.xml", lTimeout)
            myCRA.LoadAssemblies()

            myCRD = New XDoc.CRDocument.CRCodeDom(myCRE.VBFileName, myCRE.OutputFilename, False)
            If Not myCRA Is Nothing Then
                If Not myCRA.AssemblyCollection Is Nothing Then
                    myCRD.AdditionalAssemblies = myCRA.AssemblyCollection
                End If
            End If

            myCRD.CompileVB()

            myCompileErrors = New PelreTo.PririRia.CRCompilerErrorCollection()

            myCompileErrors.BuildCollection(myCRD.Errors)

            CRO.Output = myCRD.Output.ToString
            CRO.CompileErrors = myCompileErrors

            If InStr(CRO.Output.ToUpper, "ERROR") > 0 Then CRO.CompileErrors.HasErrors = True
            If InStr(CRO.Output.ToUpper, "FATAL") > 0 Then CRO.CompileErrors.HasErrors = True

            If CRO.CompileErrors.HasErrors Or CRO.CompileErrors.HasWarnings Then
                CRO.Status = "ERROR"
            Else
                CRO.Status = "OK"
            End If

            Dim sCode As StringBuilder
            Dim myErrorStream As StreamReader = Nothing

            Try
                fs = New FileStream(myCRE.VBFileName, FileMode.Open, FileAccess.Read)
                myErrorStream = New StreamReader(fs)
                If Not myErrorStream Is Nothing Then
                    sCode = New StringBuilder
                    While myErrorStream.Peek() > -1
                        sCode.Append(myErrorStream.ReadLine() + ControlChars.CrLf)
                    End While
                End If

                CRO.TheCode = sCode.ToString

            Catch Ex1 As Exception
            Finally
                If Not myErrorStream Is Nothing Then
                    Try
                        myErrorStream.Close()
                    Catch

                    End Try
                    myErrorStream = Nothing
                End If
                If Not fs Is Nothing Then
                    Try
                        fs.Close()
                    Catch
                    End Try
                    fs = Nothing
                End If
            End Try

        Catch Ex As Exception

            CRServer_SendError(FormatEx(Ex), 0, "ProcessCompileEvalCode", "c. Attempting to compile Code Store Function", "")
            CRO = Nothing

        Finally

            If Not myCRE Is Nothing Then
                myCRE.CleanUp()
                If DeleteTempFiles Then myCRE.CleanUpFiles()
                myCRE = Nothing
            End If

            If Not myCRA Is Nothing Then
                myCRA.Cleanup()
                myCRA = Nothing
            End If

            myCRD = Nothing
            myCompileErrors = Nothing

            If Not myCRI Is Nothing Then
                myCRI.Cleanup()
                myCRI = Nothing
            End If

        End Try

        Return CRO

    End Function

#Region "Process Get Server Info Process"

    Private Sub ProcessGetServerInfo(ByVal obj As Object)

        'obj is just a simple command, a get info command


        Try

            Dim myCPC As CRProcessCommand
            Dim myManage As New CRManagement.CRManagementTools.CRManagementFunctions
            Dim mySIO As CRManagement.CRManagementTools.CRSystemInfoObject = myManage.BuildSystemInfoObject()

            'gets process info, and it should get it only once
            If mySIO.ProcessInformation.Count = 0 Then mySIO.ProcessInformation = myManage.ProcessCollection

            myCPC = New CRProcessCommand("PROCESSGETSERVERINFO", CRProcessCommand.CRCommandState.Response)
            myCPC.ObjectToProcess = mySIO
            Send(myCPC)

        Catch Ex As Exception

            CRServer_SendError(FormatEx(Ex), 0, "ProcessGetServerInfo", "c. Attempting to obtain Server Information", "")

        Finally

        End Try

    End Sub

#End Region

    ''' <remarks>Cache is an object containing a block of cache data or a report status, and a memorystream of data</remarks>
    Private Sub ProcessCacheJob(ByVal obj As Object)

        If TypeOf obj IsNot RemoteCacheObject Then
            CRServer_SendError("Expecting RemoteCacheObject Object", 0, "ProcessCacheJob", "a. Checking for valid RemoteCacheObject Object in ProcessCacheJob", "")
            Exit Sub
        End If

        Dim myProc As CRAdmin.CRAdmin.CRProcess

        Try

            Dim i As Integer

            Dim myCRC As PelreTo.PririRia.RemoteCacheObject
            Dim myPC As CRProcessCommand
            Dim lRecCount As Long
            Dim dt As DateTime
            Dim dt1 As DateTime
            Dim ts As TimeSpan
            Dim myCW As CRCacheWorker
            Dim bLoop As Boolean
            Dim myCS As CRAdmin.CRAdmin.CRJobStatus
            Dim myJS As CRAdmin.CRAdmin.CRJobStatistics

            Dim bContinueFlag As Boolean = True

            myCRC = CType(obj, PelreTo.PririRia.RemoteCacheObject)

            If myCRC.TimeoutInSeconds <= 0 Then myCRC.TimeoutInSeconds = 600

            If myCRC.RunJobFlag = True Then

                'start the job
                'so we start the evaluator, and set the cache/control/status/statistics files

                Dim sExe As String
                Dim sArgs As String

                Try


                    sExe = myCRC.ExeFile
                    sArgs = ""

                    If Not IsPathInsideFolder(CacheFilesPath, sExe) Then
                        CRServer_SendError("The cache job is not inside the cache folder", 0, "ProcessCacheJob", "ExRunAttempt: Attempting to run cache job", "Command: " & sExe)
                        Exit Sub
                    End If

                    myProc = New CRAdmin.CRAdmin.CRProcess(sExe, sArgs)

                    myProc.RunNoWait()

                    Dim myThread As Threading.Thread = Threading.Thread.CurrentThread

                    System.Threading.Thread.Sleep(2000)

                Catch Ex As Exception
                    CRServer_SendError(FormatEx(Ex), 0, "ProcessCacheJob", "ExRunAttempt: Attempting to run cache job", "Command: " & sExe)
                    myProc = Nothing
                    Exit Sub
                End Try

            End If


            myCW = New CRCacheWorker
            myCW.CacheJobName = myCRC.DesignName
            myCW.JobCacheFile = myCRC.CacheFile
            myCW.JobControlFile = myCRC.JobControlFile
            myCW.JobStatisticsFile = myCRC.JobStatisticsFile
            myCW.JobStatusFile = myCRC.JobStatusFile
            myCW.RecordBlockSize = CInt(myCRC.BlockSize)

            bLoop = True
            i = 0
            dt1 = Now

            While bLoop

                myCS = myCW.GetCacheJobStatus()

                If Not myCS Is Nothing Then

                    If myCS.JobStatus = CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Running Or myCS.JobStatus = CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Ready Then
                        'We are still processing.  Check to see whether or not the cache file 

                        'Does not exist or the cache file is less than BlockSize
                        'IF so, set the ControlFlag to stay in the loop

                        myJS = myCW.GetCacheJobStatistics

                        If Not myJS Is Nothing Then
                            lRecCount = myJS.JobObjRecordCount
                        Else
                            lRecCount = 0
                        End If


                        If myCS.JobStatus = CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Running Then
                            'if the information is at least a record more than the start record, send the block back
                            If lRecCount >= myCRC.BlockSize Then
                                Try
                                    myCRC.MemStream = myCW.ReadBlock(myCRC.BlockStart, myCRC.BlockEnd)
                                    'Since we sent data, we want to get the next chunk of data
                                    Continue While

                                Catch
                                    'Will FAil If cache jobs file is not available for reading
                                    myCRC.MemStream = New MemoryStream
                                    Continue While
                                Finally
                                    myCRC.CurrentTotal = lRecCount
                                    myCRC.IsComplete = False
                                    bLoop = False
                                End Try
                            Else
                                i += 1
                                dt = Now
                                ts = dt.Subtract(dt1)

                                'if the time is greater or equal to the timeout, send the block back
                                If ts.TotalSeconds >= myCRC.TimeoutInSeconds Then
                                    Try
                                        myCRC.MemStream = myCW.ReadBlock(myCRC.BlockStart, myCRC.BlockEnd)
                                    Catch
                                        myCRC.MemStream = New MemoryStream
                                    Finally
                                        myCRC.CurrentTotal = lRecCount
                                        myCRC.IsComplete = False
                                        myCRC.TimeoutFlag = True
                                        bLoop = False
                                    End Try
                                End If
                            End If
                        Else

                            Try
                                myCRC.MemStream = myCW.ReadBlock(myCRC.BlockStart, myCRC.BlockEnd)
                            Catch
                                myCRC.MemStream = New MemoryStream
                            Finally
                                myCRC.CurrentTotal = lRecCount
                                myCRC.IsComplete = True
                                bLoop = False

                            End Try

                        End If

                    Else
                        If myCS.JobStatus = CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Finished Or myCS.JobStatus = CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Aborted Then
                            'the report is completed, but has not been archived-- or we aborted the job-- 
                            'Therefore, send back an empty memory stream and the current status
                            myCRC.MemStream = New MemoryStream
                            myCRC.IsComplete = True
                            myCRC.TimeoutFlag = False
                            myCRC.JobAbortedFlag = True
                            bLoop = False
                        End If
                        i += 1
                        dt = Now
                        ts = dt.Subtract(dt1)
                        'if the time is greater or equal to the timeout, send the block back
                        If ts.TotalSeconds >= myCRC.TimeoutInSeconds Then
                            myCRC.MemStream = New MemoryStream
                            myCRC.IsComplete = False
                            myCRC.TimeoutFlag = True
                            bLoop = False
                        End If
                    End If
                Else
                    i += 1
                    dt = Now
                    ts = dt.Subtract(dt1)
                    'if the time is greater or equal to the timeout, send the block back
                    If ts.TotalSeconds >= myCRC.TimeoutInSeconds Then
                        myCRC.MemStream = New MemoryStream
                        myCRC.IsComplete = False
                        myCRC.TimeoutFlag = True
                        bLoop = False
                    End If
                End If

            End While

            If myCRC.MemStream Is Nothing Then
                myCRC.MemStream = New MemoryStream
            End If

            myPC = New CRProcessCommand("PROCESSCACHEJOB", CRProcessCommand.CRCommandState.Response)
            myPC.ObjectToProcess = myCRC

            Send(myPC)

        Catch Ex As Exception

            CRServer_SendError(FormatEx(Ex), 0, "ProcessCacheJob", "c. Attempting to process cache file", "")

        Finally
            myProc = Nothing
        End Try

    End Sub


#End Region

End Class
