#Region "Imports"
Imports PelreTo.PririRia
Imports System.IO
Imports DBInstance.DatabaseClasses
Imports CRAdmin.CRAdmin
Imports DrataRa.CRStructure

#End Region

Partial Public Class CRServer
    Inherits SmartConnection
    Implements IServer, IServerFactory

#Region "Import Table Functions"
    Private Sub ProcessImportProviderTables(ByVal obj As Object)
        Dim fqSchema As String = ""
        Dim fqCatalog As String = ""
        Dim Name As String = ""
        Dim aMetaData As CRFileStructureMetaData
        Dim frmIncoming As CRProcessCommand = Nothing
        Dim oServer As DBInstance.DatabaseClasses.DBInstance = Nothing
        Dim RetStructure As DataTable
        Dim ImportFileStructure As DrataRa.CRStructure.FileStructure
        Dim FsCol As DBInstance.DatabaseClasses.FileStructureCollection
        Dim ImportFileStructureCol As DBInstance.DatabaseClasses.FileStructure
        Dim OMetaData As Server_FileStructureMetaDataFunctions
        Dim incr As Integer
        Dim ImportTableMetaData As CRImportTableMetaDataList = Nothing
        fqCatalog = ""
        RetStructure = Nothing
        Dim bGood As Boolean
        Dim SplitTableName() As String
        Dim theProgressMessage As CRUpdateProgress = Nothing
        Dim Ex1 As Exception
        Dim i As Integer
        Dim TableSuccess As Boolean
        If Not TypeOf obj Is CRImportTableMetaDataList Then
            CRServer_SendError("Expecting CRImportTableMetaDataList Structure", _
                        0, "ProcessImportTables", _
                        "a. Checking for valid structure in ProcessImportTables", "")
            Return
        End If
        Try
            theProgressMessage = New CRUpdateProgress
            frmIncoming = New CRProcessCommand("UPDATEPROGRESS", CRProcessCommand.CRCommandState.CRSTATERESPONSE)
            ImportTableMetaData = CType(obj, CRImportTableMetaDataList)
            OMetaData = New Server_FileStructureMetaDataFunctions( _
                           ImportTableMetaData.AppDomainName)

            'Connect to proper dbinstance given connstring type and connstring
            If ImportTableMetaData.DataType = "ODBC" Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.ODBC)
                oServer.Connect()
            End If
            If ImportTableMetaData.DataType = "OLEDB" Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.OLEDB)
                oServer.Connect()
            End If
            If ImportTableMetaData.DataType = "ORACLE" Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.ORACLE)
                oServer.Connect()
            End If
            If ImportTableMetaData.DataType = "TDDN" Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.Teradata)
                oServer.Connect()
            End If
            If ImportTableMetaData.DataType = "MYSQL" Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.MYSQL)
                oServer.Connect()
            End If

            If ImportTableMetaData.DataType = "POSTGRESQL" _
             Or ImportTableMetaData.DataType = "POSTGRE" _
             Or ImportTableMetaData.DataType = "XTREME" _
             Or ImportTableMetaData.DataType = "XTREMEDATA" _
             Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.POSTGRESQL)
                oServer.Connect()
            End If

            If ImportTableMetaData.DataType = "DB2" _
             Or ImportTableMetaData.DataType = "DB2DOTNET" _
             Or ImportTableMetaData.DataType = "DB2BULK" _
             Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.DB2)
                oServer.Connect()
            End If
            If ImportTableMetaData.DataType = "BSDB" Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.SqlLite)
                oServer.Connect()
            End If

            For i = 0 To ImportTableMetaData.TableList.Count - 1
                theProgressMessage.Message = "Importing: " + ImportTableMetaData.TableList.Item(i)
                Try
                    incr = CInt((i + 1) / ImportTableMetaData.TableList.Count * 100)
                Catch Exp As Exception
                    incr = 100
                End Try
                theProgressMessage.ProgressPercent = incr
                theProgressMessage.StatusType = CRUpdateProgress.StatusTypes.Progress
                frmIncoming.ObjectToProcess = theProgressMessage
                Send(frmIncoming)
                aMetaData = New CRFileStructureMetaData

                aMetaData.ApplicationDomain = ImportTableMetaData.AppDomainName
                SplitTableName = ImportTableMetaData.ConnString.Split(";"c)
                If SplitTableName(0).Substring(0, 4) = "DSN=" Then
                    aMetaData.DSN = SplitTableName(0).Substring(4)
                Else
                    aMetaData.DSN = SplitTableName(0)
                End If
                SplitTableName = Nothing

                aMetaData.DataType = ImportTableMetaData.DataType
                SplitTableName = ImportTableMetaData.TableList.Item(i).Split(".")
                If SplitTableName.GetUpperBound(0) = 2 Then
                    fqCatalog = SplitTableName(0)
                    fqSchema = SplitTableName(1)
                    Name = SplitTableName(2)
                End If
                If SplitTableName.GetUpperBound(0) = 1 Then
                    fqCatalog = ""
                    fqSchema = SplitTableName(0)
                    Name = SplitTableName(1)
                End If
                If SplitTableName.GetUpperBound(0) = 0 Then
                    fqCatalog = ""
                    fqSchema = ""
                    Name = SplitTableName(0)
                End If


                aMetaData.Catalog = fqCatalog
                aMetaData.Schema = fqSchema
                aMetaData.Tablename = Name
                aMetaData.CreatedOn = CStr(Now())
                aMetaData.CurrentVersion = OMetaData.Version
                aMetaData.UserWhoCreated = "Administrator"
                aMetaData.Name = CStr(ImportTableMetaData.TableList.Item(i))
                RetStructure = Nothing

                FsCol = oServer.GetTableSchema(CStr(ImportTableMetaData.TableList.Item(i)))

                If ImportTableMetaData.DataType = "ODBC" _
                 Or ImportTableMetaData.DataType = "OLEDB" _
                 Or ImportTableMetaData.DataType = "ORACLE" _
                 Or ImportTableMetaData.DataType = "TDDN" _
                 Or ImportTableMetaData.DataType = "MYSQL" _
                 Or ImportTableMetaData.DataType = "BSDB" _
                 Or ImportTableMetaData.DataType = "DB2" _
                 Or ImportTableMetaData.DataType = "DB2DOTNET" _
                 Or ImportTableMetaData.DataType = "DB2BULK" _
                 Or ImportTableMetaData.DataType = "POSTGRESQL" _
                 Or ImportTableMetaData.DataType = "POSTGRE" _
                 Or ImportTableMetaData.DataType = "XTREME" _
                 Or ImportTableMetaData.DataType = "XTREMEDATA" _
                 Then

                    For Each ImportFileStructureCol In FsCol
                        ImportFileStructure = Nothing
                        ImportFileStructure = New DrataRa.CRStructure.FileStructure
                        If ImportTableMetaData.UseFullCanonicalNaming = True Then
                            ImportFileStructure.ActualColumnName = ImportFileStructureCol.ActualColumnName
                        Else
                            ImportFileStructure.ActualColumnName = ImportFileStructureCol.SimpleColumnName
                        End If
                        'TRANSFERRING ALIAS NAME 
                        ImportFileStructure.AliasColumnName = ImportFileStructureCol.AliasColumnName
                        ImportFileStructure.AsExpression = False
                        ImportFileStructure.Code = ""
                        ImportFileStructure.ColumnSize = ImportFileStructureCol.ColumnSize
                        If ImportFileStructure.Datatype.ToUpper = "DATE" Or ImportFileStructure.Datatype = "DATETIME" Then
                            ImportFileStructure.Datatype = "System.DateTime"
                        End If
                        If ImportFileStructureCol.Datatype = "System.String" _
                       Or ImportFileStructureCol.Datatype = "System.DateTime" _
                       Or ImportFileStructureCol.Datatype.ToUpper = "CHAR" _
                       Or ImportFileStructureCol.Datatype.ToUpper = "VARCHAR" _
                       Then
                            ImportFileStructure.ColumnDecs = 0
                        Else
                            ImportFileStructure.ColumnDecs = ImportFileStructureCol.NumericPrecision
                            If ImportFileStructure.ColumnDecs > ImportFileStructure.ColumnSize Then
                                ImportFileStructure.ColumnDecs = 0
                            End If
                        End If
                        ImportFileStructure.Comments = ImportFileStructureCol.DescriptiveColumnName
                        ImportFileStructure.Datatype = ImportFileStructure.MapDataTypeFromSystem(ImportFileStructureCol.Datatype)
                        ImportFileStructure.IsKey = ImportFileStructureCol.IsKey
                        ImportFileStructure.Tag = CStr(ImportFileStructureCol.Tag)
                        If ImportFileStructure.Datatype = "Integer" Then
                            ImportFileStructure.ColumnDecs = 0
                        End If
                        If ImportFileStructure.Datatype = "SmallInt" Then
                            ImportFileStructure.ColumnDecs = 0
                        End If
                        If ImportFileStructure.Datatype = "BigInt" Then
                            ImportFileStructure.ColumnDecs = 0
                        End If
                        aMetaData.AddFileStructure(ImportFileStructure)
                    Next
                    'DO NOT CLOSE CONNECTION. WE CAN BE IMPORTING MULTIPLE TABLES.
                End If

                bGood = OMetaData.SaveFileStructureMetaData(aMetaData, ImportTableMetaData.SaveToPath)
                If Not bGood Then
                    If Not ImportTableMetaData Is Nothing Then
                        TableSuccess = False
                        If Not ImportTableMetaData.TableList Is Nothing Then
                            If Not ImportTableMetaData.TableList.Item(i) Is Nothing Then
                                TableSuccess = True
                                CRServer_SendError(OMetaData.CurrentErrorMsg, 0, "ProcessImportTables", _
                      "b. Importing table schemas", "Table: " + ImportTableMetaData.TableList.Item(i))
                            End If
                        End If
                    End If
                    If TableSuccess = False Then
                        CRServer_SendError(OMetaData.CurrentErrorMsg, 0, "ProcessImportTables", _
                              "b. Importing table schemas", "Table: Nothing")
                    End If
                End If
                aMetaData = Nothing
                ImportFileStructure = Nothing
                RetStructure = Nothing
            Next
            Return

        Catch Ex1
            CRServer_SendError(FormatEx(Ex1), 0, "ProcessImportTables", _
                               "c. Importing table schemas", "Table: " + ImportTableMetaData.TableList.Item(i))
        Finally
            theProgressMessage.Message = "Processing Complete"
            Try
                incr = CInt((i + 1) / (ImportTableMetaData.TableList.Count - 1) * 100)
            Catch Exp As Exception
                incr = 100
            End Try

            theProgressMessage.ProgressPercent = incr
            theProgressMessage.StatusType = CRUpdateProgress.StatusTypes.Done
            frmIncoming.ObjectToProcess = theProgressMessage
            Send(frmIncoming)

            OMetaData = Nothing
            frmIncoming = Nothing
            theProgressMessage = Nothing
        End Try


    End Sub

    Private Sub ProcessImportDBTable(ByVal obj As Object)
        Dim frmIncoming As CRProcessCommand = Nothing
        Dim oServer As DBInstance.DatabaseClasses.DBInstance = Nothing
        Dim xRow As DataRow
        Dim RetStructure As DataTable = Nothing
        Dim ImportFileStructureQuery As DrataRa.CRStructure.FileStructure = Nothing
        Dim FsCol As DBInstance.DatabaseClasses.FileStructureCollection
        Dim ImportFileStructureCol As DBInstance.DatabaseClasses.FileStructure
        Dim ImportTableMetaData As CRImportTableMetaDataList
        Dim theColumnLayout As CRFileStructure = Nothing
        Dim DoQuery As Boolean = False
        Dim QueryName As String = Nothing
        Dim TableName As String = ""
        Dim Ex As Exception

        If Not TypeOf obj Is CRImportTableMetaDataList Then
            CRServer_SendError("Expecting CRImportTableMetaDataList Structure", _
                                        0, "ProcessImportDBTable", _
                                        "a. Checking for valid structure in ProcessImportDBTable", "")
            Return
        End If
        Try
            ImportTableMetaData = CType(obj, CRImportTableMetaDataList)

            'Connect to proper ora  instance given connstring type and connstring
            If ImportTableMetaData.DataType = "ODBC" Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.ODBC)
                oServer.Connect()
            End If
            If ImportTableMetaData.DataType = "OLEDB" Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.OLEDB)
                oServer.Connect()
            End If
            If ImportTableMetaData.DataType = "ORACLE" Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.ORACLE)
                oServer.Connect()
            End If
            If ImportTableMetaData.DataType = "TDDN" Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.Teradata)
                oServer.Connect()
            End If
            If ImportTableMetaData.DataType = "BSDB" Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.SqlLite)
                oServer.Connect()
            End If
            If ImportTableMetaData.DataType = "MYSQL" Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.MYSQL)
                oServer.Connect()
            End If

            If ImportTableMetaData.DataType = "POSTGRESQL" _
             Or ImportTableMetaData.DataType = "POSTGRE" _
             Or ImportTableMetaData.DataType = "XTREME" _
             Or ImportTableMetaData.DataType = "XTREMEDATA" _
             Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.POSTGRESQL)
                oServer.Connect()
            End If
            If ImportTableMetaData.DataType = "DB2" _
             Or ImportTableMetaData.DataType = "DB2DOTNET" _
             Or ImportTableMetaData.DataType = "DB2BULK" _
             Then
                oServer = New DBInstance.DatabaseClasses.DBInstance( _
                                ImportTableMetaData.ConnString, DBInstance.DatabaseClasses.ConnectionTypes.DB2)
                oServer.Connect()
            End If
            If Not ImportTableMetaData.TableList Is Nothing Then
                'BUILD THE COLUMN LAYOUT
                QueryName = ImportTableMetaData.FromSQLStatement
                If QueryName Is Nothing Then QueryName = ""
                If QueryName.Trim = "" Then
                    If ImportTableMetaData.TableList.Count > 0 Then _
                     TableName = CStr(ImportTableMetaData.TableList.Item(0))
                Else
                    DoQuery = True
                End If
            Else
                CRServer_SendError("Expecting a table name in the table name list, Table list is Nothing", _
                    0, "ProcessImportDBTable", _
                    "b. Checking for table name parameter in ProcessImportDBTable", "")

                Return
            End If
            RetStructure = Nothing
            If DoQuery = True Then
                FsCol = oServer.GetQuerySchema(QueryName)
            Else
                FsCol = oServer.GetTableSchema(CStr(ImportTableMetaData.TableList.Item(0)))
            End If

            If ImportTableMetaData.DataType = "ODBC" _
             Or ImportTableMetaData.DataType = "OLEDB" _
             Or ImportTableMetaData.DataType = "TDDN" _
             Or ImportTableMetaData.DataType = "ORACLE" _
             Or ImportTableMetaData.DataType = "BSDB" _
             Or ImportTableMetaData.DataType = "MYSQL" _
             Or ImportTableMetaData.DataType = "DB2" _
             Or ImportTableMetaData.DataType = "DB2DOTNET" _
             Or ImportTableMetaData.DataType = "DB2BULK" _
             Or ImportTableMetaData.DataType = "POSTGRESQL" _
             Or ImportTableMetaData.DataType = "POSTGRE" _
             Or ImportTableMetaData.DataType = "XTREME" _
             Or ImportTableMetaData.DataType = "XTREMEDATA" _
             Then
                theColumnLayout = New CRFileStructure
                For Each ImportFileStructureCol In FsCol
                    ImportFileStructureQuery = Nothing
                    ImportFileStructureQuery = New DrataRa.CRStructure.FileStructure
                    If ImportTableMetaData.UseFullCanonicalNaming = True Then
                        ImportFileStructureQuery.ActualColumnName = ImportFileStructureCol.ActualColumnName
                    Else
                        ImportFileStructureQuery.ActualColumnName = ImportFileStructureCol.SimpleColumnName
                    End If
                    ImportFileStructureQuery.AliasColumnName = ImportFileStructureCol.AliasColumnName
                    ImportFileStructureQuery.AsExpression = False
                    ImportFileStructureQuery.Code = ""
                    ImportFileStructureQuery.ColumnSize = ImportFileStructureCol.ColumnSize
                    If ImportFileStructureQuery.Datatype.ToUpper = "DATE" Or ImportFileStructureQuery.Datatype.ToUpper = "DATETIME" Then
                        ImportFileStructureQuery.Datatype = "System.DateTime"
                    End If
                    If ImportFileStructureCol.Datatype = "System.String" _
                    Or ImportFileStructureCol.Datatype = "System.DateTime" _
                    Or ImportFileStructureCol.Datatype.ToUpper = "CHAR" _
                    Or ImportFileStructureCol.Datatype.ToUpper = "VARCHAR" _
                        Then
                        ImportFileStructureQuery.ColumnDecs = 0
                    Else
                        ImportFileStructureQuery.ColumnDecs = ImportFileStructureCol.NumericPrecision
                        If ImportFileStructureQuery.ColumnDecs > ImportFileStructureQuery.ColumnSize Then
                            ImportFileStructureQuery.ColumnDecs = 0
                        End If
                    End If
                    ImportFileStructureQuery.Comments = ImportFileStructureCol.DescriptiveColumnName
                    ImportFileStructureQuery.Datatype = ImportFileStructureQuery.MapDataTypeFromSystem(ImportFileStructureCol.Datatype)
                    ImportFileStructureQuery.IsKey = ImportFileStructureCol.IsKey
                    ImportFileStructureQuery.Tag = CStr(ImportFileStructureCol.Tag)
                    theColumnLayout.Add(ImportFileStructureQuery)
                Next
            End If
            If Not theColumnLayout Is Nothing Then
                frmIncoming = New CRProcessCommand("PROCESSIMPORTDBTABLE", CRProcessCommand.CRCommandState.CRSTATERESPONSE)
                Dim fromMSG As New CRSimpleMessage("OK")
                fromMSG.UDF1 = "Process completed successfully"
                fromMSG.Obj = theColumnLayout
                frmIncoming.ObjectToProcess = fromMSG
                Send(frmIncoming)
                Return
            End If
            CRServer_SendError("Invalid Table or SQL Statement.  The query to extract the column layout was not successful", _
                        100, "ProcessImportDBTable", _
                        "c. Checking for valid ColumnLayout", "")

            Return
        Catch Ex
            If DoQuery Then
                CRServer_SendError(FormatEx(Ex), 50, "ProcessImportDBTable", _
                "d. Importing table schemas", "Query: " & QueryName)
            Else
                CRServer_SendError(FormatEx(Ex), 50, "ProcessImportDBTable", _
                "d. Importing table schemas", "Table: " & TableName)
            End If

        Finally
            frmIncoming = Nothing
            theColumnLayout = Nothing
            xRow = Nothing
        End Try
    End Sub
    Private Function DoesTableHaveSpaces(ByVal Str As String) As Boolean
        Dim FoundSpace As Boolean = False
        Dim i As Integer
        Try
            Dim Str2 As String = Trim(Str)
            i = 0
            If Str2.Length > 0 Then
                For i = 0 To Str2.Length - 1
                    If Str2.Chars(i) = " " Then
                        FoundSpace = True
                        Return FoundSpace
                    End If
                Next
                Return FoundSpace
            End If
            Return False
        Catch ex As Exception
            Return FoundSpace
        End Try


    End Function
#End Region

#Region "Metadata Functions"
    Private Sub ProcessGetFsMetadata(ByVal obj As Object)
        Dim frmIncoming As CRProcessCommand
        Dim OMetaData As Server_FileStructureMetaDataFunctions
        Dim FromMSG As CRSimpleMessage
        Dim FullPath As String = ""
        If Not TypeOf obj Is CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage Structure with selected items", _
                              0, "ProcessGetFsMetaData", _
                      "a. Checking for valid structure in ProcessGetFsMetadata", "")
            Return
        End If
        Try
            FromMSG = CType(obj, CRSimpleMessage)
            Dim aFileStructureName As String
            Dim aFileStructureVersion As String
            Dim ApplicationDomain As String
            aFileStructureName = FromMSG.Message
            aFileStructureVersion = FromMSG.UDF1
            FullPath = FromMSG.UDF2
            ApplicationDomain = FromMSG.UDF3


            If File.Exists(FullPath) = False Then
                CRServer_SendError("File does not exist", _
                                  0, "ProcessGetFsMetaData", _
                          "b. Checking for existence of MetaData File",
                          "FullPath = " & FullPath)
                FromMSG = Nothing
                Return
            End If

            OMetaData = New Server_FileStructureMetaDataFunctions(ApplicationDomain)
            If OMetaData.GetFileStructureMetaData(aFileStructureName, aFileStructureVersion) = True Then

                frmIncoming = New CRProcessCommand("PROCESSMETADATARETURN", CRProcessCommand.CRCommandState.CRSTATERESPONSE)
                'OMetadata.FileStructureMetadata is populated here.
                OMetaData.FileStructureMetaData.BuildFsCollection()
                frmIncoming.ObjectToProcess = OMetaData.FileStructureMetaData
                Send(frmIncoming)
                Return
            Else
                CRServer_SendError(OMetaData.CurrentErrorMsg, _
                                         0, "ProcessGetFsMetadata", _
                                 "b. Reading Metadata information", "FullPath: " & FullPath)
                Return
            End If
        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessGetFsMetaData", _
                      "c. Loading MetaData", "FullPath: " & FullPath)

        Finally
            OMetaData = Nothing
            frmIncoming = Nothing
            FromMSG = Nothing
        End Try


    End Sub
    Private Sub ProcessSaveFsMetaData(ByVal obj As Object)
        Dim frmIncoming As CRProcessCommand
        Dim FromMSG As CRSimpleMessage
        Dim FullPath As String = ""
        Dim ApplicationDomain As String
        Dim OMetaData As Server_FileStructureMetaDataFunctions
        If Not TypeOf obj Is CRFileStructureMetaData Then
            CRServer_SendError("Expecting CRFileStructureMetadata Structure", _
                        0, "ProcessSaveFsMetaData", _
                "a. Checking for valid structure in ProcessSaveFsMetadata", "")
            Return
        End If
        Try
            Dim inMetaData As CRFileStructureMetaData
            inMetaData = CType(obj, CRFileStructureMetaData)
            FullPath = inMetaData.FilePath
            ApplicationDomain = inMetaData.ApplicationDomain
            If File.Exists(FullPath) Then
                Try
                    File.Delete(FullPath)
                Catch ex1 As Exception
                End Try
            End If

            OMetaData = New Server_FileStructureMetaDataFunctions(ApplicationDomain)
            If OMetaData.SaveFileStructureMetaData(inMetaData, FullPath) = True Then
                frmIncoming = New CRProcessCommand("PROCESSSAVEMETADATASTATUS", CRProcessCommand.CRCommandState.CRSTATERESPONSE)
                FromMSG = New CRSimpleMessage("TRUE")
                frmIncoming.ObjectToProcess = FromMSG
                Send(frmIncoming)
                Return
            End If
            CRServer_SendError(OMetaData.CurrentErrorMsg, _
                        0, "ProcessSaveFsMetadata", _
                "b. Saving Metadata information", "FullPath: " & FullPath)
            Return

        Catch ex As Exception
            CRServer_SendError(FormatEx(ex), 0, "ProcessSaveFsMetaData", _
                       "c. Saving MetaData", "FullPath: " & FullPath)
        Finally
            OMetaData = Nothing

            frmIncoming = Nothing
            FromMSG = Nothing
        End Try
    End Sub

#End Region

End Class
