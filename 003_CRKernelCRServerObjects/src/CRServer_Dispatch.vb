Imports PelreTo.PririRia
Imports PelreTo.CRSerializer
Imports CRAdmin
Imports System.Windows.Forms
Imports CRODBC.ODBC
Imports CROLEDB.OLEDB
Imports CRServerInit.CRServerInit
Imports CRServerInit.CRServerInit.FilePackager
Imports CRAppConfig
Imports CRScheduler.CRSchedulerServer
Imports CRFusion.CRFusion
Imports CRFusion.CRObjects
Imports System.Text.RegularExpressions
Imports XDoc.XDocument
Imports XDoc.XNode
Imports System.ServiceProcess
Imports EvmeLio
Imports EvmeLio.EDI

Partial Public Class CRServer
    Inherits SmartConnection
    Implements IServer, IServerFactory

    ' =====================================================================================
    ' ROUTINE: CRServer_DataReceived
    ' 
    ' NOTES:   This handles commands received by the server
    '          
    ' =====================================================================================
    Private Sub CRServer_DataReceived(ByVal data As Object) Handles MyBase.DataReceived

        Dim lMessage As CRProcessCommand
        Dim lException As Exception
        Dim lExtraException As Exception

        Try

            If TypeOf (data) Is CRProcessCommand Then

                lMessage = DirectCast(data, CRProcessCommand)

                Select Case lMessage.Command

                    Case "RECEIVED"
                        ProcessMessage(lMessage.ObjectToProcess)
                    Case "MESSAGE"
                        ProcessMessage(lMessage.ObjectToProcess)
                    Case "PROCESSCLIENTINFO"
                        ProcessClientInfo(lMessage.ObjectToProcess)
                    Case "PING"
                        ProcessPing(lMessage.ObjectToProcess)
                    Case "SENDDIRECTORYINFO"
                        ProcessSendDirectoryInfo(lMessage.ObjectToProcess)
                    Case "SENDSAMPLETEXTFILE"
                        ProcessSendSampleTextFile(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTAPPDOMAINLIST"
                        ProcessRequestAppDomainList(lMessage.ObjectToProcess)
                    Case "ADMIN_ADDAPPDOMAIN"
                        ProcessAddAppDomain(lMessage.ObjectToProcess)
                    Case "ADMIN_DELETEAPPDOMAIN"
                        ProcessDeleteAppDomain(lMessage.ObjectToProcess)
                    Case "ADMIN_EDITAPPDOMAIN"
                        ProcessEditAppDomain(lMessage.ObjectToProcess)
                    Case "SERVER_DOESFILEEXIST"
                        ProcessDoesFileExist(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTDSNLIST"
                        ProcessRequestDSNList(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTODBCTABLES"
                        ProcessRequestODBCTables(lMessage.ObjectToProcess)
                    Case "ADMIN_IMPORTODBCTABLES"
                        ProcessImportProviderTables(lMessage.ObjectToProcess)
                    Case "ADMIN_IMPORTOLEDBTABLES"
                        ProcessImportProviderTables(lMessage.ObjectToProcess)
                    Case "ADMIN_IMPORTDBTABLE"
                        ProcessImportDBTable(lMessage.ObjectToProcess)
                    Case "ADMIN_GETFSMETADATA"
                        ProcessGetFsMetadata(lMessage.ObjectToProcess)
                    Case "ADMIN_SAVEFSMETADATA"
                        ProcessSaveFsMetaData(lMessage.ObjectToProcess)
                    Case "ADMIN_DUPLICATEFSMETADATA"
                        ProcessDuplicateFSMetaData(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTOLEDBLIST"
                        ProcessRequestOLEDBList(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTOLEDBTABLES"
                        ProcessRequestOLEDBTables(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTBSDBTABLES"
                        ProcessRequestSQLiteTables(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTMYSQLTABLES"
                        ProcessRequestGetMySQLTables(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTPOSTGRESQLTABLES"
                        ProcessRequestGetPostgreSQLTables(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTDB2TABLES"
                        ProcessRequestGetDB2Tables(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTORACLETABLES"
                        ProcessRequestGetOracleTables(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTTERADATATABLES"
                        ProcessRequestTeradataTables(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTTERADATAPROCEDURES"
                        ProcessRequestTeradataProcedures(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTTERADATAPROCEDUREPARAMS"
                        ProcessRequestTeradataProcedureParams(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTCREATETERADATAPROCEDURE"
                        ProcessCreateTeradataProcedure(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTTERADATAPROCEDURECODE"
                        ProcessGetTeradataProcedureCode(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTOLEDBPROCEDURES"
                        ProcessRequestOleDbProcedures(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTOLEDBPROCEDUREPARAMS"
                        ProcessRequestOleDbProcedureParams(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTCREATEOLEDBPROCEDURE"
                        ProcessCreateOleDbProcedure(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTNETEZZAPROCEDURECODE"
                        ProcessGetNetezzaProcedureCode(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTCREATEDB2PROCEDURE"
                        ProcessCreateDB2Procedure(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTDB2PROCEDURES"
                        ProcessRequestDB2Procedures(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTDB2PROCEDUREPARAMS"
                        ProcessRequestDB2ProcedureParams(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTDB2PROCEDURECODE"
                        ProcessGetDB2ProcedureCode(lMessage.ObjectToProcess)

                    Case "ADMIN_REQUESTUSERSANDROLES"
                        ProcessRequestUsersAndRoles(lMessage.ObjectToProcess)
                    Case "ADMIN_ADDUSERS"
                        ProcessAddUser(lMessage.ObjectToProcess)
                    Case "ADMIN_ADDUSERSLIKE"
                        ProcessAddUserLike(lMessage.ObjectToProcess)
                    Case "ADMIN_CHANGEPASSWORD"
                        ProcessChangePassword(lMessage.ObjectToProcess)
                    Case "ADMIN_GETPASSWORD"
                        ProcessGetPassword(lMessage.ObjectToProcess)
                    Case "ADMIN_SETUSERADMINBIT"
                        ProcessSetUserAdminBit(lMessage.ObjectToProcess)
                    Case "ADMIN_DELETEUSER"
                        ProcessDeleteUser(lMessage.ObjectToProcess)
                    Case "ADMIN_ADDUSERTOROLE"
                        ProcessAddUserToRole(lMessage.ObjectToProcess)
                    Case "ADMIN_REMOVEUSERFROMROLE"
                        ProcessRemoveUserFromRole(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTJOBSTATUSFILE"
                        ProcessJobStatusFile(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTJOBSTATISTICSFILE"
                        ProcessJobStatisticsFile(lMessage.ObjectToProcess)
                    Case "ADMIN_STARTPROCESS"
                        ProcessStartProcess(lMessage.ObjectToProcess)
                    Case "ADMIN_STOPPROCESS"
                        ProcessStopProcess(lMessage.ObjectToProcess)
                    Case "ADMIN_RESETPROCESS"
                        ProcessResetProcess(lMessage.ObjectToProcess)
                    Case "ADMIN_FORCERESETPROCESS"
                        ProcessForceResetProcess(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTJOBLOG"
                        ProcessRequestLog(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTSCHEDULE"
                        ProcessRequestSchedule(lMessage.ObjectToProcess)
                    Case "ADMIN_CLEARJOBLOG"
                        ProcessClearLog(lMessage.ObjectToProcess)
                    Case "ADMIN_SAVESCHEDULE"
                        ProcessSaveSchedule(lMessage.ObjectToProcess)
                    Case "ADMIN_CLEARSCHEDULE"
                        ProcessClearSchedule(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTCODESTORELIST"
                        ProcessRequestCodeStoreList(lMessage.ObjectToProcess)
                    Case "ADMIN_ADDCODESTOREITEM"
                        ProcessAddCodeStoreItem(lMessage.ObjectToProcess)
                    Case "ADMIN_EDITCODESTOREITEM"
                        ProcessEditCodeStoreItem(lMessage.ObjectToProcess)
                    Case "ADMIN_DELETECODESTOREITEM"
                        ProcessDeleteCodeStoreItem(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTJOBPARAMETERS"
                        ProcessRequestJobParameters(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTALLPARAMETERS"
                        ProcessRequestAllParameters(lMessage.ObjectToProcess)
                    Case "ADMIN_SAVEJOBPARAMETERS"
                        ProcessSaveJobParameters(lMessage.ObjectToProcess)
                    Case "ADMIN_SETJOBPARAMETER"
                        ProcessSetJobParameter(lMessage.ObjectToProcess)
                    Case "ADMIN_CLEARPARAMETERS"
                        ProcessClearParameters(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTJOBVALIDATIONINFO"
                        ProcessRequestJobValidationInfo(lMessage.ObjectToProcess, False)
                    Case "ADMIN_DELETEJOB"
                        ProcessDeleteJob(lMessage.ObjectToProcess)
                    Case "ADMIN_MOVEJOB"
                        ProcessMoveJob(lMessage.ObjectToProcess)
                    Case "ADMIN_REFLECTASSEMBLY"
                        ProcessReflectAssembly(lMessage.ObjectToProcess)
                    Case "ADMIN_REFLECTMULTIASSEMBLIES"
                        ProcessReflectMultiAssemblies(lMessage.ObjectToProcess)
                    Case "ADMIN_CONFIGUREASSEMBLIES"
                        ProcessConfigureAssemblies(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTASSEMBLIES"
                        ProcessRequestAssemblies(lMessage.ObjectToProcess)
                    Case "ADMIN_SAVEASSEMBLIES"
                        ProcessSaveAssemblies(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTIMPORTS"
                        ProcessRequestImports(lMessage.ObjectToProcess)
                    Case "ADMIN_SAVEIMPORTS"
                        ProcessSaveImports(lMessage.ObjectToProcess)
                    Case "ADMIN_GETCOMPONENTS"
                        ProcessGetComponents(lMessage.ObjectToProcess)
                    Case "ADMIN_GETUNIQUEID"
                        ProcessGetUniqueID(lMessage.ObjectToProcess)
                    Case "ADMIN_COMPILEEVALCODE"
                        ProcessCompileEvalCode(lMessage.ObjectToProcess)
                    Case "ADMIN_EVALUATEEVALCODE"
                        ProcessEvaluateEvalCode(lMessage.ObjectToProcess)
                    Case "ADMIN_GETSERVERINFO"
                        ProcessGetServerInfo(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTREFLECTIONXML"
                        ProcessRequestReflectionXml(lMessage.ObjectToProcess)
                    Case "ADMIN_PROCESSCACHEJOB"
                        ProcessCacheJob(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTEDISCHEMAS"
                        ProcessRequestEDISchemas(lMessage.ObjectToProcess)
                    Case "ADMIN_EDISCHEMACREATELOCALCOPY"
                        ProcessSaveLocalEDISchema(lMessage.ObjectToProcess)
                    Case "ADMIN_SENDEDISCHEMA"
                        ProcessSendEDISchema(lMessage.ObjectToProcess)
                    Case "ADMIN_SAVELOCALEDISCHEMA"
                        ProcessSaveClientEDISchema(lMessage.ObjectToProcess)
                    Case "ADMIN_SAVEREPOSITORYEDISCHEMA"
                        ProcessSaveRepositoryEDISchema(lMessage.ObjectToProcess)
                    Case "ADMIN_RUNCREATETABLESTMT"
                        ProcessRunCreateTable(lMessage.ObjectToProcess)
                    Case "ADMIN_RUNNONQUERYSQLSTATEMENT"
                        ProcessRunNonQuerySQLStatement(lMessage.ObjectToProcess)
                    Case "ADMIN_REQUESTVERSIONLIST"
                        ProcessRequestVersionList(lMessage.ObjectToProcess)
                    Case "ADMIN_ROLLBACKVERSION"
                        ProcessRollbackVersion(lMessage.ObjectToProcess)
                    Case "ADMIN_CREATEVERSION"
                        ProcessCreateNewVersion(lMessage.ObjectToProcess)
                    Case "ADMIN_SETBLUESKYWEBSERVICE"
                        ProcessSetBlueSkyWebService(lMessage.ObjectToProcess)
                    Case "ADMIN_GETBLUESKYWEBSERVICE"
                        ProcessGetBlueSkyWebService(lMessage.ObjectToProcess)
                    Case "ADMIN_RUNPROGRAMANDWAIT"
                        RunProgramAndWait(lMessage.ObjectToProcess)
                    Case "ADMIN_RUNPROGRAMANDNOWAIT"
                        RunProgramAndNoWait(lMessage.ObjectToProcess)
                    Case "ADMIN_BUILDDOCUMENTATION"
                        BuildDocumentation(lMessage.ObjectToProcess)
                    Case "FILEIO_GETJOBSTREENODES"
                        ProcessGetJobsTreeNodes(lMessage.ObjectToProcess)
                    Case "FILEIO_CREATEDIRECTORY"
                        ProcessDirectory(lMessage.ObjectToProcess)
                    Case "FILEIO_REMOVEDIRECTORY"
                        ProcessRemoveDirectory(lMessage.ObjectToProcess)
                    Case "FILEIO_DELETECACHEDIRECTORY"
                        ProcessDeleteCacheDirectory(lMessage.ObjectToProcess)
                    Case "FILEIO_REMOVEFILE"
                        ProcessRemoveFile(lMessage.ObjectToProcess)
                    Case "FILEIO_GETJOBDATESTAMPS"
                        ProcessGetJobDateStamps(lMessage.ObjectToProcess)
                    Case "FILEIO_PROCESSSAVEDESIGN"
                        ProcessSaveDesign(lMessage.ObjectToProcess)
                    Case "FILEIO_PROCESSOPENDESIGN"
                        ProcessOpenDesign(lMessage.ObjectToProcess)
                    Case "FILEIO_UPLOADCOMPILEDJOB"
                        ProcessUploadCompiledJob(lMessage.ObjectToProcess, False)
                    Case "FILEIO_COMPILEJOBS"
                        ProcessCompileJobs(lMessage.ObjectToProcess)
                    Case "FILEIO_UPLOADCOMPILEDCACHEJOB"
                        ProcessUploadCompiledCacheJob(lMessage.ObjectToProcess)
                    Case "FILEIO_DOWNLOADCOMPONENT"
                        ProcessDownloadComponent(lMessage.ObjectToProcess)
                    Case "FILEIO_UPLOADASSEMBLY"
                        ProcessUploadAssembly(lMessage.ObjectToProcess)
                    Case "FILEIO_PACKAGEJOB"
                        ProcessPackageJob(lMessage.ObjectToProcess)
                    Case "FILEIO_UNPACKAGEJOB"
                        ProcessUnPackageJob(lMessage.ObjectToProcess)
                    Case "FILEIO_SEARCHJOBS"
                        ProcessSearchJobs(lMessage.ObjectToProcess)
                    Case "FILEIO_DOWNLOADCOMPRESSEDFILE"
                        ProcessDownloadCompressedFile(lMessage.ObjectToProcess)
                    Case "FILEIO_DELETEREPORTCACHEDIRECTORY"
                        ProcessDeleteReportCacheDirectory(lMessage.ObjectToProcess)
                    Case "FILEIO_READTEXTFILE"
                        ProcessReadTextFile(lMessage.ObjectToProcess)
                    Case "FILEIO_WRITETEXTFILE"
                        ProcessWriteTextFile(lMessage.ObjectToProcess)
                    Case "FILEIO_GETFILELASTWRITEDATE"
                        ProcessGetFileLastWriteDate(lMessage.ObjectToProcess)
                    Case "FILEIO_RETURNFILESINZIPFILE"
                        ProcessGetFilesInZipFile(lMessage.ObjectToProcess)
                    Case "BLUESKY_BUILDDATASET"
                        ProcessBuildDataset(lMessage.ObjectToProcess)
                    Case "BLUESKY_REQUESTSCHEDULEDOLAPPATH"
                        ProcessRequestScheduledOlapPath(lMessage.ObjectToProcess)
                    Case "BLUESKY_REQUESTBISSTARTUPPATH"
                        ProcessRequestZENTAVIOStartupPath(lMessage.ObjectToProcess)
                    Case "BLUESKY_REQUESTJOBQUEUE"
                        ProcessRequestJobQueue(lMessage.ObjectToProcess)
                    Case "BLUESKY_REQUESTALERTCONFIGDATA"
                        ProcessRequestAlertConfigData(lMessage.ObjectToProcess)
                    Case "BLUESKY_SAVEALERTCONFIGDATA"
                        ProcessSaveAlertConfigData(lMessage.ObjectToProcess)
                    Case "BLUESKY_SENDALERTEMAIL"
                        ProcessSendAlertSMTPEmail(lMessage.ObjectToProcess)
                    Case Else
                        CRServer_SendError("Invalid Command - " & lMessage.Command, 0, "ProcessServerRequests", "Processing command sent from clients - no such command", lMessage.Command)
                End Select
            End If

        Catch ex As System.Exception
            lException = ex
            Try

                'Care When Debugging Routines Outside of the Try\Catch Block of User Sessions, Default, and Group Process Queues

                CRServer_SendError(FormatEx(lException), 0, "DataReceived", "d. Attempting to Receive Server Data", "")

            Catch ex2 As System.Exception
                lExtraException = ex2
                'Data Received by the Server Assembly OK - Care with this Routine
                'Cannot throw errors inside a data received event otherwise will throw other errors inside this event and you lose the main error caught in the try block
            End Try
        End Try
    End Sub
End Class
