Imports System.IO
Imports System.IO.Path
Imports System.Data.Common
Imports System.Reflection.Assembly
Imports System.Security.Cryptography
Imports Microsoft.Win32

Imports PelreTo.PririRia
Imports CRAdmin.CRAdmin
Imports CRFusion.CRFusion
Imports CRAppConfig.CRAppConfig
Imports DrataRa.CRStructure
Imports CRText
Imports XDoc
Imports ICSharpCode.SharpZipLib.Zip
Imports DBInstance
Imports DBInstance.DatabaseClasses

Partial Public Class CRServer
    Inherits SmartConnection
    Implements IServer
    Implements IServerFactory

    Private Sub ProcessSaveLocalEDISchema(ByVal obj As Object)
        Dim p_oCatApi As Server_ApplicationDomainFunctions = Nothing
        Dim p_Domain As CRApplicationDomain = Nothing
        Dim p_sADPath As String

        Dim p_oCPC As CRProcessCommand
        Dim bError As Boolean = False
        Dim sErrorMessage As String
        Dim bApplyUDF1 As Boolean
        Dim sADName As String
        Dim sMessage As String
        Dim sJobName As String
        Dim p_oJobWorld As CRJobWorld

        Try
            If TypeOf obj Is CRSimpleMessage Then
                Dim sDestFile As String
                Dim oMessage As CRSimpleMessage
                Dim sSourceFile As String
                Dim sEDISchemaFileName As String
                bApplyUDF1 = False
                oMessage = obj
                sMessage = oMessage.Message
                sADName = oMessage.UDF1
                sEDISchemaFileName = oMessage.UDF2
                sJobName = oMessage.UDF3
                If Not oMessage.UDF4 Is Nothing Then
                    bApplyUDF1 = IIf(oMessage.UDF4 = "True", True, False)
                End If
                p_oCatApi = New Server_ApplicationDomainFunctions
                p_oCatApi.ReadAppDomainFile()
                For Each p_Domain In p_oCatApi.AppDomains
                    If p_Domain.m_ApplicationDomainName = sADName Then
                        p_sADPath = p_Domain.m_FilePath
                        Exit For
                    End If
                Next
                p_oJobWorld = New CRJobWorld(sMessage, sADName, p_sADPath)
                p_oJobWorld.JobName = sJobName
                p_oJobWorld.SetupPaths()
                sDestFile = ResolveInFolder(p_oJobWorld.ExePathOnly, sEDISchemaFileName)
                sSourceFile = ResolveInFolder(EDISchemasPath, sEDISchemaFileName)

                If Not bApplyUDF1 Then
                    'Only do this if the local copy doesn't already exist
                    If File.Exists(sDestFile) = False Then
                        Try
                            File.Copy(sSourceFile, sDestFile)
                        Catch p_oEx As Exception
                            sErrorMessage = p_oEx.Message
                            p_oCPC = New CRProcessCommand("PROCESSEDISCHEMALOCALCOPY", CRProcessCommand.CRCommandState.resultsdata)
                            p_oCPC.ObjectToProcess = New CRSimpleMessage(sErrorMessage)
                            Send(p_oCPC)
                            bError = True
                        End Try
                    End If
                Else
                    If File.Exists(sDestFile) Then
                        Try
                            File.Delete(sDestFile)
                        Catch p_oEx As Exception
                            'Don't do anything here if we can't delete the file
                            'The file will be overwritten in the next step
                        End Try
                    End If

                    Try
                        File.Copy(sSourceFile, sDestFile, True)
                    Catch p_oEx As Exception
                        sErrorMessage = p_oEx.Message
                        p_oCPC = New CRProcessCommand("PROCESSEDISCHEMALOCALCOPY", CRProcessCommand.CRCommandState.resultsdata)
                        p_oCPC.ObjectToProcess = New CRSimpleMessage(sErrorMessage)
                        Send(p_oCPC)
                        bError = True
                    End Try
                End If

                If bError = False Then
                    'Send back OK
                    p_oCPC = New CRProcessCommand("PROCESSEDISCHEMALOCALCOPY", CRProcessCommand.CRCommandState.resultsdata)
                    p_oCPC.ObjectToProcess = New CRSimpleMessage("OK")
                    Try
                        CType(p_oCPC.ObjectToProcess, CRSimpleMessage).Obj = GetFileStructureFromEDIFile(sDestFile)
                    Catch p_oEx As Exception
                        p_oCPC.ObjectToProcess = New CRSimpleMessage(p_oEx.Message)
                    End Try

                    Send(p_oCPC)
                End If
            Else
                CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessSaveLocalEDISchema", "a. Checking for valid CRSimpleMessage in ProcessSaveLocalEDISchema", "")
            End If
        Catch p_oEx As Exception
            CRServer_SendError(FormatEx(p_oEx), 0, "ProcessSaveLocalEDISchema", "Saves a copy of the EDI schema template to the local job directory", "")
        Finally
            p_oJobWorld = Nothing
            p_oCatApi = Nothing
        End Try
    End Sub

    Private Function GetFileStructureFromEDIFile(ByVal EdiSchemaPath As String) As CRFileStructure
        Dim p_oFileStructureHandler As DrataRa.CRStructure.FileStructure
        Dim p_EDIFileStructure As CRTextFiles.CRTextFileStructure
        Dim p_FileStructure As CRFileStructure
        Dim p_TextFileStruct As CRTextFiles.TextFileStructure
        Dim p_CRTextFileStruct As EvmeLio.PelroDor.EvmeLio.MessageTransformer

        If File.Exists(EdiSchemaPath) Then
            p_CRTextFileStruct = New EvmeLio.PelroDor.EvmeLio.MessageTransformer(EdiSchemaPath)
            p_EDIFileStructure = p_CRTextFileStruct.GetFileStructure()
            If Not p_EDIFileStructure Is Nothing Then
                p_FileStructure = New CRFileStructure
                For Each p_TextFileStruct In p_EDIFileStructure
                    p_oFileStructureHandler = New DrataRa.CRStructure.FileStructure
                    p_oFileStructureHandler.ActualColumnName = p_TextFileStruct.ActualColumnName
                    p_oFileStructureHandler.AliasColumnName = p_TextFileStruct.AliasColumnName
                    p_oFileStructureHandler.ColumnDecs = p_TextFileStruct.ColumnDecs
                    p_oFileStructureHandler.ColumnSize = p_TextFileStruct.ColumnSize
                    p_oFileStructureHandler.Datatype = p_TextFileStruct.Datatype
                    p_oFileStructureHandler.IsKey = p_TextFileStruct.IsKey
                    p_FileStructure.Add(p_oFileStructureHandler)
                Next
            Else
                Throw New Exception("Unable to extract file structure from EDI schema - return was Null")
            End If
        Else
            Throw New Exception("EDI Schema file does not exist")
        End If

        Return p_FileStructure
    End Function

    Private Function ResolveInFolder(ByVal sFolder As String, ByVal sFileName As String) As String
        Dim sFolderFull As String
        If String.IsNullOrEmpty(sFolder) Then
            sFolderFull = Path.GetFullPath(".")
            If Not sFolderFull.EndsWith(Path.DirectorySeparatorChar) Then sFolderFull &= Path.DirectorySeparatorChar
        Else
            sFolderFull = Path.GetFullPath(sFolder)
        End If
        Dim sFull As String = Path.GetFullPath(sFolder & sFileName)
        If String.IsNullOrEmpty(sFileName) OrElse sFull.Length <= sFolderFull.Length OrElse Not sFull.StartsWith(sFolderFull, StringComparison.OrdinalIgnoreCase) Then
            Throw New UnauthorizedAccessException("EDI schema file name is outside the schema directory")
        End If
        Return sFolder & sFileName
    End Function

    Private Sub ProcessSendEDISchema(ByVal obj As Object)
        Dim p_oCatApi As Server_ApplicationDomainFunctions = Nothing
        Dim p_Domain As CRApplicationDomain = Nothing
        Dim p_sADPath As String

        Dim p_oCPC As CRProcessCommand
        Dim p_oDOF As DownloadFileObject
        Dim bError As Boolean = False
        Dim sADName As String
        Dim sMessage As String
        Dim sJobName As String
        Dim p_oJobWorld As CRJobWorld

        Try
            If TypeOf obj Is CRSimpleMessage Then
                Dim sFilePath As String
                Dim oMessage As CRSimpleMessage
                Dim sEDISchemaFileName As String

                xDocGlobals.DeleteTraceLogServer(TempFilesPath & "zentavio_ADMIN_SENDEDISCHEMA.log")
                xDocGlobals.TraceLogServer(TempFilesPath & "zentavio_ADMIN_SENDEDISCHEMA.log", "Starting ProcessSendEDISchema")

                oMessage = obj
                sMessage = oMessage.Message
                sADName = oMessage.UDF1
                sEDISchemaFileName = oMessage.UDF2
                sJobName = oMessage.UDF3

                xDocGlobals.TraceLogServer(TempFilesPath & "zentavio_ADMIN_SENDEDISCHEMA.log", "Reading App Domain File")

                p_oCatApi = New Server_ApplicationDomainFunctions
                p_oCatApi.ReadAppDomainFile()
                For Each p_Domain In p_oCatApi.AppDomains
                    If p_Domain.m_ApplicationDomainName = sADName Then
                        p_sADPath = p_Domain.m_FilePath
                        Exit For
                    End If
                Next

                xDocGlobals.TraceLogServer(TempFilesPath & "zentavio_ADMIN_SENDEDISCHEMA.log", "Creating Job World")

                p_oJobWorld = New CRJobWorld(sMessage, sADName, p_sADPath)
                p_oJobWorld.JobName = sJobName
                p_oJobWorld.SetupPaths()

                sFilePath = ResolveInFolder(p_oJobWorld.ExePathOnly, sEDISchemaFileName)
                xDocGlobals.TraceLogServer(TempFilesPath & "zentavio_ADMIN_SENDEDISCHEMA.log", "EDI path determined to be: " & sFilePath)

                If File.Exists(sFilePath) Then
                    xDocGlobals.TraceLogServer(TempFilesPath & "zentavio_ADMIN_SENDEDISCHEMA.log", "Reading EDI file into memory stream")

                    p_oDOF = New DownloadFileObject
                    p_oDOF.FileName = sEDISchemaFileName
                    p_oDOF.MemStream = p_oDOF.ReadFileIntoMemoryStream(sFilePath)

                    p_oCPC = New CRProcessCommand("PROCESSSENDEDISCHEMA", CRProcessCommand.CRCommandState.resultsdata)
                    p_oCPC.ObjectToProcess = p_oDOF

                    xDocGlobals.TraceLogServer(TempFilesPath & "zentavio_ADMIN_SENDEDISCHEMA.log", "Sending file back to the client")
                    Send(p_oCPC)
                Else
                    p_oCPC = New CRProcessCommand("PROCESSSENDEDISCHEMA", CRProcessCommand.CRCommandState.resultsdata)
                    p_oCPC.ObjectToProcess = New CRSimpleMessage("EDI Schema does not exist in the local job directory, Please select an EDI Schema file")
                    xDocGlobals.TraceLogServer(TempFilesPath & "zentavio_ADMIN_SENDEDISCHEMA.log", CType(p_oCPC.ObjectToProcess, CRSimpleMessage).Message)
                    Send(p_oCPC)
                End If

            Else
                CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessSendEDISchema", "a. Checking for valid CRSimpleMessage in ProcessSendEDISchema", "")
            End If
        Catch p_oEx As Exception
            xDocGlobals.TraceLogServer(TempFilesPath & "zentavio_ADMIN_SENDEDISCHEMA.log", "SERVER ERROR: " & p_oEx.Message)
            CRServer_SendError(FormatEx(p_oEx), 0, "ProcessSendEDISchema", "Sends a copy of the Local EDI Schema to the designer client", "")
        Finally
            p_oJobWorld = Nothing
            p_oCatApi = Nothing

            p_oDOF = Nothing
        End Try
    End Sub


    Private Sub ProcessSaveClientEDISchema(ByVal obj As Object)
        Dim p_oCatApi As Server_ApplicationDomainFunctions = Nothing
        Dim p_Domain As CRApplicationDomain = Nothing
        Dim p_sADPath As String

        Dim p_oCPC As CRProcessCommand
        Dim p_oDOF As DownloadFileObject
        Dim bError As Boolean = False
        Dim sADName As String
        Dim sMessage As String
        Dim sJobName As String
        Dim p_oJobWorld As CRJobWorld

        Try
            If TypeOf obj Is CRSimpleMessage Then
                Dim sEDISchemaTarget As String
                Dim oMessage As CRSimpleMessage
                Dim sEDISchemaBackup As String
                Dim sEDISchemaFileName As String
                oMessage = obj
                sMessage = oMessage.Message
                sADName = oMessage.UDF1
                sEDISchemaFileName = oMessage.UDF2
                sJobName = oMessage.UDF3
                p_oDOF = oMessage.Obj

                p_oCatApi = New Server_ApplicationDomainFunctions
                p_oCatApi.ReadAppDomainFile()
                For Each p_Domain In p_oCatApi.AppDomains
                    If p_Domain.m_ApplicationDomainName = sADName Then
                        p_sADPath = p_Domain.m_FilePath
                        Exit For
                    End If
                Next
                p_oJobWorld = New CRJobWorld(sMessage, sADName, p_sADPath)
                p_oJobWorld.JobName = sJobName
                p_oJobWorld.SetupPaths()
                sEDISchemaTarget = ResolveInFolder(p_oJobWorld.ExePathOnly, sEDISchemaFileName)
                sEDISchemaBackup = sEDISchemaTarget & ".bak"


                If File.Exists(sEDISchemaBackup) Then
                    Try
                        File.Delete(sEDISchemaBackup)
                        File.Copy(sEDISchemaTarget, sEDISchemaBackup)
                    Catch p_oEx As Exception

                    End Try
                End If

                If File.Exists(sEDISchemaTarget) Then
                    Try
                        File.Delete(sEDISchemaTarget)
                    Catch p_oEx As Exception
                        'Dont do anything here if we can't delete the file
                        'The file will be overwritten in the next step
                    End Try
                End If

                p_oDOF.DumpMemoryStreamToFile(sEDISchemaTarget, p_oDOF.MemStream)

                'No need to actualy check, just go ahead and copy back in case we did a PREUPLOAD 4_24_2006
                If File.Exists(sEDISchemaTarget) = False Then
                    Try
                        File.Copy(sEDISchemaBackup, sEDISchemaTarget)
                        p_oCPC = New CRProcessCommand("PROCESSSAVELOCALEDISCHEMA", CRProcessCommand.CRCommandState.resultsdata)
                        p_oCPC.ObjectToProcess = New CRSimpleMessage("-99: Unable to save EDI Schema in ProcessSaveClientEDISchema, original version restored")
                        Send(p_oCPC)
                        bError = True
                    Catch p_oEx As Exception

                    End Try
                End If

                If bError = False Then
                    'Send back OK
                    p_oCPC = New CRProcessCommand("PROCESSSAVELOCALEDISCHEMA", CRProcessCommand.CRCommandState.resultsdata)
                    Dim lSimpleMessage As New CRSimpleMessage("OK")
                    lSimpleMessage.Obj = GetFileStructureFromEDIFile(sEDISchemaTarget)
                    p_oCPC.ObjectToProcess = lSimpleMessage
                    Send(p_oCPC)
                End If

            Else
                CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessSaveLocalEDISchema", "a. Checking for valid CRSimpleMessage in ProcessSaveClientEDISchema", "")
            End If
        Catch p_oEx As Exception
            CRServer_SendError(FormatEx(p_oEx), 0, "ProcessSaveClientEDISchema", "Saves a copy of the Clients Local EDI Schema to the servers job directory", "")
        Finally
            p_oJobWorld = Nothing
            p_oCatApi = Nothing

            p_oDOF = Nothing
        End Try
    End Sub


    Private Sub ProcessSaveRepositoryEDISchema(ByVal obj As Object)
        Dim p_oCPC As CRProcessCommand
        Dim p_oDOF As DownloadFileObject
        Dim bError As Boolean = False

        Try
            If TypeOf obj Is CRSimpleMessage Then
                Dim sEDISchemaFileName As String
                Dim oMessage As CRSimpleMessage = obj
                Dim sEDISchemaTarget As String
                Dim sEDISchemaBackup As String

                sEDISchemaFileName = oMessage.Message

                p_oDOF = oMessage.Obj

                sEDISchemaTarget = ResolveInFolder(EDISchemasPath, sEDISchemaFileName)
                sEDISchemaBackup = sEDISchemaTarget & ".bak"

                'Dont do anything here if we can not delete the file, the
                'file will be overwritten by the dump memory stream.
                If File.Exists(sEDISchemaBackup) Then
                    Try
                        File.Delete(sEDISchemaBackup)
                        File.Copy(sEDISchemaTarget, sEDISchemaBackup)
                    Catch p_oEx As Exception

                    End Try
                End If

                If File.Exists(sEDISchemaTarget) Then
                    Try
                        File.Delete(sEDISchemaTarget)
                    Catch p_oEx As Exception
                        'Dont do anything here if we can not delete the file, the
                        'file will be overwritten by the dump memory stream
                    End Try
                End If

                p_oDOF.DumpMemoryStreamToFile(sEDISchemaTarget, p_oDOF.MemStream)

                'No need to actualy check, just go ahead and copy back in case we did a PREUPLOAD 4_24_2006
                If File.Exists(sEDISchemaTarget) = False Then
                    Try
                        File.Copy(sEDISchemaBackup, sEDISchemaTarget)
                        p_oCPC = New CRProcessCommand("PROCESSSAVEREPOSITORYEDISCHEMA", CRProcessCommand.CRCommandState.resultsdata)
                        p_oCPC.ObjectToProcess = New CRSimpleMessage("-99: Unable to save EDI Schema in ProcessSaveRepositoryEDISchema, original version restored")
                        Send(p_oCPC)
                        bError = True
                    Catch p_oEx As Exception

                    End Try
                End If

                If bError = False Then
                    'Send back OK
                    p_oCPC = New CRProcessCommand("PROCESSSAVEREPOSITORYEDISCHEMA", CRProcessCommand.CRCommandState.resultsdata)
                    Dim lSimpleMessage As New CRSimpleMessage("OK")
                    lSimpleMessage.Obj = GetFileStructureFromEDIFile(sEDISchemaTarget)
                    p_oCPC.ObjectToProcess = lSimpleMessage
                    Send(p_oCPC)
                End If

            Else
                CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessSaveRepositoryEDISchema", "a. Checking for valid CRSimpleMessage in ProcessSaveRepositoryEDISchema", "")
            End If
        Catch p_oEx As Exception
            CRServer_SendError(FormatEx(p_oEx), 0, "ProcessSaveRepositoryEDISchema", "Saves a copy of the Builder EDI Schema to the servers repository EDI directory", "")
        Finally
            p_oDOF = Nothing
        End Try
    End Sub


    Private Sub ProcessRunCreateTable(ByVal obj As Object)
        Dim p_oCPC As CRProcessCommand
        Dim p_oDBCon As DbConnection
        Dim p_sError As String
        Dim p_oSQLSTM As CRSimpleMessage
        Dim p_oDatabaseInstance As DatabaseClasses.DBInstance


        Try
            If TypeOf obj Is CRSimpleMessage Then
                Try
                    p_oSQLSTM = New CRSimpleMessage("OK")
                    With CType(obj, CRSimpleMessage)

                        If .UDF1 = "ODBC" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.Odbc)
                        If .UDF1 = "OLEDB" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.Oledb)
                        If .UDF1 = "TDDN" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.Teradata)
                        If .UDF1 = "BSDB" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.SqlLite)
                        If .UDF1 = "MYSQL" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.MySQL)
                        If .UDF1 = "POSTGRESQL" Or .UDF1 = "POSTGRE" Or .UDF1 = "XTREME" Or .UDF1 = "XTREMEDATA" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.PostgreSQL)
                        If .UDF1 = "ORACLE" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.Oracle)
                        If .UDF1 = "DB2" Or .UDF1 = "DB2DOTNET" Or .UDF1 = "DB2BULK" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.DB2)

                        If p_oDatabaseInstance Is Nothing = False Then
                            p_oDBCon = p_oDatabaseInstance.Connect
                            If p_oDBCon Is Nothing = False Then
                                p_oDatabaseInstance.RunNonQuery(p_oDBCon, .UDF2, 3600, p_sError)

                                If p_sError Is Nothing Then p_sError = ""
                                If p_sError.Trim <> "" Then
                                    p_oSQLSTM.Message = "ERROR"
                                    p_oSQLSTM.UDF1 = p_sError
                                Else
                                    p_oSQLSTM.Message = "OK"
                                    p_oSQLSTM.UDF1 = ""
                                End If

                                p_oCPC = New CRProcessCommand("PROCESSRUNCREATETABLESTMT", CRProcessCommand.CRCommandState.resultsdata)
                                p_oCPC.ObjectToProcess = p_oSQLSTM

                                Send(p_oCPC)
                            Else
                                CRServer_SendError("Unable to connect to data source", 0, "ProcessRunCreateTable", "b. Attempts to connect to the database and runs the create table statement", "")
                            End If
                        End If
                    End With
                Catch p_oEx As Exception
                    CRServer_SendError(FormatEx(p_oEx), 0, "ProcessRunCreateTable", "c. Attempts to connect to the database and runs the create table statement", "")
                End Try
            Else
                CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessRunCreateTable", "a. Checking for valid CRSimpleMessage in ProcessRunCreateTable", "")
            End If
        Catch p_oEx As Exception
            CRServer_SendError(FormatEx(p_oEx), 0, "ProcessRunCreateTable", "d. Attempts to connect to the database and runs the create table statement", "")
        Finally
            If p_oDatabaseInstance Is Nothing = False Then p_oDatabaseInstance.Close()
        End Try
    End Sub

    Private Sub ProcessRunNonQuerySQLStatement(ByVal obj As Object)
        Dim p_oCPC As CRProcessCommand
        Dim p_oDBCon As DbConnection
        Dim p_sError As String
        Dim p_oSQLSTM As CRSimpleMessage
        Dim p_ResultRows As Int32 = 0
        Dim p_oDatabaseInstance As DatabaseClasses.DBInstance


        Try
            If TypeOf obj Is CRSimpleMessage Then
                Try
                    p_oSQLSTM = New CRSimpleMessage("OK")
                    With CType(obj, CRSimpleMessage)
                        If .UDF1 = "MSSQL" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.MsSql)
                        If .UDF1 = "ODBC" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.Odbc)
                        If .UDF1 = "OLEDB" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.Oledb)
                        If .UDF1 = "TDDN" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.Teradata)
                        If .UDF1 = "BSDB" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.SqlLite)
                        If .UDF1 = "MYSQL" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.MySQL)
                        If .UDF1 = "POSTGRESQL" Or .UDF1 = "POSTGRE" Or .UDF1 = "XTREME" Or .UDF1 = "XTREMEDATA" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.PostgreSQL)
                        If .UDF1 = "ORACLE" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.Oracle)
                        If .UDF1 = "DB2" Or .UDF1 = "DB2DOTNET" Or .UDF1 = "DB2BULK" Then p_oDatabaseInstance = New DatabaseClasses.DBInstance(.Message, ConnectionTypes.DB2)
                        If p_oDatabaseInstance Is Nothing = False Then
                            p_oDBCon = p_oDatabaseInstance.Connect
                            If p_oDBCon Is Nothing = False Then
                                p_ResultRows = p_oDatabaseInstance.RunNonQuery(p_oDBCon, .UDF2, 3600, p_sError)

                                If p_sError Is Nothing Then p_sError = ""
                                If p_sError.Trim <> "" Then
                                    p_oSQLSTM.Message = "ERROR"
                                    p_oSQLSTM.UDF1 = p_sError
                                Else
                                    p_oSQLSTM.Message = "OK"
                                    p_oSQLSTM.UDF1 = p_ResultRows.ToString
                                End If

                                p_oCPC = New CRProcessCommand("PROCESSRUNNONQUERYSQLSTATEMENT", CRProcessCommand.CRCommandState.resultsdata)
                                p_oCPC.ObjectToProcess = p_oSQLSTM

                                Send(p_oCPC)
                            Else
                                CRServer_SendError("Unable to connect to data source", 0, "ProcessRunNonQuerySQLStatement", "b. Attempting to connect to the database and running the SQL statement", "")
                            End If
                        End If
                    End With
                Catch p_oEx As Exception
                    CRServer_SendError(FormatEx(p_oEx), 0, "ProcessRunNonQuerySQLStatement", "c. Attempting to connect to the database and running the SQL statement", "")
                End Try
            Else
                CRServer_SendError("Expecting CRSimpleMessage", 0, "ProcessRunNonQuerySQLStatement", "a. Checking for valid CRSimpleMessage in ProcessRunNonQuerySQLStatement", "")
            End If
        Catch p_oEx As Exception
            CRServer_SendError(FormatEx(p_oEx), 0, "ProcessRunNonQuerySQLStatement", "d. Attempting to connect to the database and running the SQL statement", "")
        Finally
            If p_oDatabaseInstance Is Nothing = False Then p_oDatabaseInstance.Close()
        End Try
    End Sub

End Class
