Imports System.IO
Imports System.ServiceProcess
Partial Public Class CRServer
    Inherits PelreTo.PririRia.SmartConnection
    Implements PelreTo.PririRia.IServer
    Implements PelreTo.PririRia.IServerFactory


#Region " Page CRServer5 "


    Private Sub ProcessDuplicateFSMetaData(ByVal obj As Object)

        ' Create a new Metadata object by copying an existing one.

        Dim RepositoryID As String
        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim FileStructureMetaDataDC As CRAdmin.CRAdmin.Server_FileStructureMetaDataFunctions
        Dim NC As PelreTo.PririRia.CRSimpleMessage
        Dim FullPath As String = ""
        Dim MetaName As String
        Dim Path As String
        Dim NewMetaFilePath As String = ""
        Dim NewMetaName As String
        Dim FileStructureMetaData As CRAdmin.CRAdmin.CRFileStructureMetaData

        If Not TypeOf obj Is PelreTo.PririRia.CRSimpleMessage Then
            CRServer_SendError( _
            "Expecting CRSimpleMessage Structure with selected MetaData item", 0, _
            "ProcessDuplicateMetaData", _
            "a. Checking for valid structure in ProcessDuplicateMetadata", _
            "")
            Exit Sub
        End If

        Try

            NC = CType(obj, PelreTo.PririRia.CRSimpleMessage)
            MetaName = NC.Message
            Path = NC.UDF1
            FullPath = NC.UDF2
            RepositoryID = NC.UDF3
            NewMetaName = NC.UDF4

            If Not File.Exists(FullPath) Then
                CRServer_SendError( _
                                    "File does not exist", 0, _
                                    "ProcessDuplicateFsMetaData", _
                                    "b. Checking for existence of MetaData File", _
                                    "FullPath = " & FullPath)
                NC = Nothing
                Exit Sub
            End If


            If NewMetaName IsNot Nothing AndAlso NewMetaName.IndexOfAny(Global.System.IO.Path.GetInvalidFileNameChars()) >= 0 Then
                CRServer_SendError( _
                                    "New metadata name is not a valid file name", 0, _
                                    "ProcessDuplicateFsMetadata", _
                                    "b. Checking new Metadata name", _
                                    "NewMetaName: " & NewMetaName)
                Exit Sub
            End If

            NewMetaFilePath = Global.System.IO.Path.Combine(Path, NewMetaName & ".xml")

            If File.Exists(NewMetaFilePath) Then
                CRServer_SendError( _
                                    "New metadata object file already exists...", 0, _
                                    "ProcessDuplicateFsMetadata", _
                                    "b. Duplicating Metadata information", _
                                    "FullPath: " & NewMetaFilePath)
                Exit Sub
            End If

            ' Create data class.
            FileStructureMetaDataDC = New CRAdmin.CRAdmin.Server_FileStructureMetaDataFunctions(RepositoryID)

            If FileStructureMetaDataDC.GetFileStructureMetaData(MetaName, Path) Then

                ' Construct new Metadata collection from existing metadata.
                FileStructureMetaDataDC.FileStructureMetaData.BuildFsCollection()

                ' Set the new Metadata to the Existing Matadata
                FileStructureMetaData = New CRAdmin.CRAdmin.CRFileStructureMetaData

                ' Make a copy of the existing information.
                FileStructureMetaData.ApplicationDomain = FileStructureMetaDataDC.FileStructureMetaData.ApplicationDomain
                FileStructureMetaData.Catalog = FileStructureMetaDataDC.FileStructureMetaData.Catalog
                FileStructureMetaData.CreatedOn = CStr(Now())
                FileStructureMetaData.CurrentVersion = FileStructureMetaDataDC.FileStructureMetaData.CurrentVersion
                FileStructureMetaData.DataType = FileStructureMetaDataDC.FileStructureMetaData.DataType
                FileStructureMetaData.DSN = FileStructureMetaDataDC.FileStructureMetaData.DSN
                If Not Path.Chars(Path.Length - 1) = "\" Then
                    Path &= "\"
                End If

                FileStructureMetaData.FilePath = Path
                FileStructureMetaData.SetFileStructureCollection(FileStructureMetaDataDC.FileStructureMetaData.GetFileStructureCollection)

                FileStructureMetaData.Name = NewMetaName
                FileStructureMetaData.Schema = FileStructureMetaDataDC.FileStructureMetaData.Schema
                FileStructureMetaData.Tablename = FileStructureMetaDataDC.FileStructureMetaData.Tablename
                FileStructureMetaData.UserWhoCreated = FileStructureMetaDataDC.FileStructureMetaData.UserWhoCreated

                ' We are sure at this point that this object is a new object.
                ' Add to the MetaData portion of the repository.
                If FileStructureMetaDataDC.SaveFileStructureMetaData(FileStructureMetaData) Then
                    p = New PelreTo.PririRia.CRProcessCommand("PROCESSDUPLICATEFSMETADATA", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
                    NC = Nothing
                    NC = New PelreTo.PririRia.CRSimpleMessage("OK")
                    p.ObjectToProcess = NC
                    Me.Send(p)
                Else
                    CRServer_SendError( _
                                        FileStructureMetaDataDC.CurrentErrorMsg, 0, _
                                        "ProcessSaveFsMetadata", _
                                        "b. Saving New Metadata information", _
                                        "FullPath: " & FullPath)
                    Exit Sub
                End If

            Else
                CRServer_SendError(FileStructureMetaDataDC.CurrentErrorMsg, 0, _
                                    "ProcessDuplicateFsMetadata", _
                                    "b. Reading Original Metadata Information", _
                                    "FullPath: " & FullPath)
                Exit Sub
            End If

        Catch ex As Exception
            'Clean up and send the error to the client and exit

            CRServer_SendError( _
                                FormatEx(ex), 0, _
                                "ProcessDuplicateFsMetaData", _
                                "c. Attempting to duplicate Metadata", _
                                "FullPath: " & FullPath & " to New Path: " & NewMetaFilePath)

        Finally

            FileStructureMetaDataDC = Nothing
            p = Nothing
            NC = Nothing

        End Try
    End Sub
    Private Sub ProcessRequestOLEDBList(ByVal obj As Object)
        ' The client has requested the list of OLEDB dsn's
        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable
        Dim OCH As CROLEDB.CROLEDB.CROLEDBHelper

        Try
            'We pass no parameters to this function in Obj
            OCH = New CROLEDB.CROLEDB.CROLEDBHelper

            If OCH.BuildDSNDataTable Then
                ds = OCH.ProviderTable
                'we then build and send back the list to the client
                p = New PelreTo.PririRia.CRProcessCommand("PROCESSOLEDBLIST", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
                p.ObjectToProcess = ds
                Me.Send(p)
            Else
                'there was a problem with the dsn list
                CRServer_SendError(("(" & Str(OCH.ErrorCode) & ")" & OCH.ErrorMessage), 0, _
                                    "ProcessRequestOLEDBList", _
                                    "Extracts a list of available OLEDB Providers", _
                                    "")
            End If

        Catch ex As Exception

            CRServer_SendError(FormatEx(ex), 0, _
                               "ProcessRequestOLEDBList", _
                               "Extracts a list of available OLEDB Providers", _
                               "")
        Finally
            'cleanup
            ds = Nothing
            OCH = Nothing
        End Try
    End Sub
    Private Sub ProcessRequestOLEDBTables(ByVal obj As Object)

        ' The request is to get a listing of all the tables, views, synonyms in the connected database.
        Dim ConnectString As String = ""
        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable
        Dim ThisDB As DBInstance.DatabaseClasses.DBInstance
        Dim ErrMsg As String = ""

        If Not TypeOf (obj) Is String Then
            CRServer_SendError("Expecting Connect String", 0, _
                               "ProcessRequestOleDBTables", _
                               "a. Obtaining a list of tables from a OleDb Data Source", _
                               "")
            Exit Sub
        End If

        Try
            ConnectString = CStr(obj)
            'If this fails, we control shutdown of this object with the Kill process.
            ThisDB = New DBInstance.DatabaseClasses.DBInstance(ConnectString, DBInstance.DatabaseClasses.ConnectionTypes.Odbc)
            ThisDB.Connect()

            ds = ThisDB.GetTables("*").AsDataTable
            p = New PelreTo.PririRia.CRProcessCommand("PROCESSOLEDBTABLES", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            p.ObjectToProcess = ds
            Me.Send(p)

        Catch ex As Exception
            ' The DSN failed to connect, return an error and then quit.
            CRServer_SendError(FormatEx(ex), 0, _
                                "ProcessRequestOleDbTables", _
                                "c. Obtaining a list of tables from a OleDb Data Source", _
                                "Connect String: " & ConnectString)


        Finally
            ds = Nothing
            If Not ThisDB Is Nothing Then ThisDB.Close()
            ThisDB = Nothing
        End Try

    End Sub
    Private Sub ProcessRequestSQLiteTables(ByVal obj As Object)
        ' The request is to get a listing of all the tables and views.

        Dim ConnectString As String = ""
        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable
        Dim ThisDB As DBInstance.DatabaseClasses.DBInstance
        Dim ErrMsg As String = ""

        If Not TypeOf (obj) Is String Then
            CRServer_SendError(
                "Expecting Connect String",
                0,
                "ProcessRequestBSDBTables",
                "a. Obtaining a list of tables from a ValtaTec Data Source",
                "")
            Exit Sub
        End If

        Try
            ConnectString = CStr(obj)
            'If this fails, we control shutdown of this object with the Kill process.
            ThisDB = New DBInstance.DatabaseClasses.DBInstance(ConnectString, DBInstance.DatabaseClasses.ConnectionTypes.SqlLite)
            ThisDB.Connect()

            ds = ThisDB.GetTables("*").AsDataTable

            p = New PelreTo.PririRia.CRProcessCommand("PROCESSBSDBTABLES", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            p.ObjectToProcess = ds
            Me.Send(p)

        Catch ex As Exception
            ' The DSN failed to connect, return an error and then quit.
            CRServer_SendError(FormatEx(ex), 0,
                "ProcessRequestBSDBTables",
                "c. Obtaining a list of tables from a ValtaTec Data Source",
                "Connect String: " & ConnectString)

        Finally
            ds = Nothing
            If Not ThisDB Is Nothing Then ThisDB.Close()
            ThisDB = Nothing
        End Try
    End Sub
    Private Sub ProcessRequestGetMySQLTables(ByVal obj As Object)
        ' The request is to get a listing of all the tables, views, synonyms in the connected database.
        Dim ConnectString As String = ""
        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable
        Dim ThisDB As DBInstance.DatabaseClasses.DBInstance
        Dim ErrMsg As String = ""

        If Not TypeOf (obj) Is String Then
            CRServer_SendError("Expecting Connect String", 0, _
                               "ProcessRequestMySQLTables", _
                               "a. Obtaining a list of tables from a MySQL Database", _
                               "")
            Exit Sub
        End If

        Try
            ConnectString = CStr(obj)
            'If this fails, we control shutdown of this object with the Kill process.
            ThisDB = New DBInstance.DatabaseClasses.DBInstance(ConnectString, DBInstance.DatabaseClasses.ConnectionTypes.MySQL)
            ThisDB.Connect()

            ds = ThisDB.GetTables("*").AsDataTable

            p = New PelreTo.PririRia.CRProcessCommand("PROCESSMYSQLTABLES", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            p.ObjectToProcess = ds
            Me.Send(p)

        Catch ex As Exception
            ' The DSN failed to connect, return an error and then quit.
            CRServer_SendError(FormatEx(ex), 0, _
                                "ProcessRequestMySQLTables", _
                                "c. Obtaining a list of tables from a MySQL Data Source", _
                                "Connect String: " & ConnectString)

        Finally
            ds = Nothing
            If Not ThisDB Is Nothing Then ThisDB.Close()
            ThisDB = Nothing
        End Try
    End Sub
    Private Sub ProcessRequestGetPostgreSQLTables(ByVal obj As Object)
        ' The request is to get a listing of all the tables, views, synonyms in the connected database.
        Dim ConnectString As String = ""
        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable
        Dim ThisDB As DBInstance.DatabaseClasses.DBInstance
        Dim ErrMsg As String = ""

        If Not TypeOf (obj) Is String Then
            CRServer_SendError("Expecting Connect String", 0, _
                               "ProcessRequestGetPostgreSQLTables", _
                               "a. Obtaining a list of tables from Database", _
                               "")
            Exit Sub
        End If

        Try
            ConnectString = CStr(obj)
            'If this fails, we control shutdown of this object with the Kill process.
            ThisDB = New DBInstance.DatabaseClasses.DBInstance(ConnectString, DBInstance.DatabaseClasses.ConnectionTypes.PostgreSQL)
            ThisDB.Connect()

            ds = ThisDB.GetTables("*").AsDataTable

            p = New PelreTo.PririRia.CRProcessCommand("PROCESSPOSTGRESQLTABLES", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            p.ObjectToProcess = ds
            Me.Send(p)

        Catch ex As Exception
            ' The DSN failed to connect, return an error and then quit.
            CRServer_SendError(FormatEx(ex), 0, _
                                "ProcessRequestGetPostgreSQLTables", _
                                "c. Obtaining a list of tables from Data Source", _
                                "Connect String: " & ConnectString)

        Finally
            ds = Nothing
            If Not ThisDB Is Nothing Then ThisDB.Close()
            ThisDB = Nothing
        End Try
    End Sub
    Private Sub ProcessRequestGetDB2Tables(ByVal obj As Object)
        ' The request is to get a listing of all the tables, views, synonyms in the connected database.
        Dim ConnectString As String = ""
        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable
        Dim ThisDB As DBInstance.DatabaseClasses.DBInstance
        Dim ErrMsg As String = ""

        If Not TypeOf (obj) Is String Then
            CRServer_SendError("Expecting Connect String", 0, _
                               "ProcessRequestDB2Tables", _
                               "a. Obtaining a list of tables from a DB2 Database", _
                               "")
            Exit Sub
        End If

        Try
            ConnectString = CStr(obj)
            'If this fails, we control shutdown of this object with the Kill process.
            ThisDB = New DBInstance.DatabaseClasses.DBInstance(ConnectString, DBInstance.DatabaseClasses.ConnectionTypes.DB2)
            ThisDB.Connect()

            ds = ThisDB.GetTables("*").AsDataTable

            p = New PelreTo.PririRia.CRProcessCommand("PROCESSDB2TABLES", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            p.ObjectToProcess = ds
            Me.Send(p)

        Catch ex As Exception
            ' The DSN failed to connect, return an error and then quit.
            CRServer_SendError(FormatEx(ex), 0, _
                                "ProcessRequestDB2Tables", _
                                "c. Obtaining a list of tables from a DB2 Data Source", _
                                "Connect String: " & ConnectString)

        Finally
            ds = Nothing
            If Not ThisDB Is Nothing Then ThisDB.Close()
            ThisDB = Nothing
        End Try
    End Sub
    Private Sub ProcessRequestGetOracleTables(ByVal obj As Object)
        ' The request is to get a listing of all the tables, views, synonyms in the connected database.
        Dim ConnectString As String = ""
        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable
        Dim ThisDB As DBInstance.DatabaseClasses.DBInstance
        Dim ErrMsg As String = ""

        If Not TypeOf (obj) Is String Then
            CRServer_SendError("Expecting Connect String", 0, _
                               "ProcessRequestGetOracleTables", _
                               "a. Obtaining a list of tables from a Oracle Database", _
                               "")
            Exit Sub
        End If

        Try
            ConnectString = CStr(obj)
            'If this fails, we control shutdown of this object with the Kill process.
            ThisDB = New DBInstance.DatabaseClasses.DBInstance(ConnectString, DBInstance.DatabaseClasses.ConnectionTypes.Oracle)
            ThisDB.Connect()

            ds = ThisDB.GetTables("*").AsDataTable

            p = New PelreTo.PririRia.CRProcessCommand("PROCESSORACLETABLES", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            p.ObjectToProcess = ds
            Me.Send(p)

        Catch ex As Exception
            ' The DSN failed to connect, return an error and then quit.
            CRServer_SendError(FormatEx(ex), 0, _
                               "ProcessRequestOracleTables", _
                               "c. Obtaining a list of tables from a Oracle Data Source", _
                               "Connect String: " & ConnectString)

        Finally
            ds = Nothing
            If Not ThisDB Is Nothing Then ThisDB.Close()
            ThisDB = Nothing
        End Try
    End Sub
    Private Sub ProcessRequestTeradataTables(ByVal obj As Object)

        ' The request is to get a listing of all the tables, views, synonyms in the connected database.

        Dim ConnectString As String = ""
        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable
        Dim ThisDB As DBInstance.DatabaseClasses.DBInstance
        Dim ErrMsg As String = ""

        If Not TypeOf (obj) Is String Then
            CRServer_SendError("Expecting Connect String", 0, _
                               "ProcessRequestTeradataTables", _
                               "a. Obtaining a list of tables from a Teradata Data Source", _
                               "")
            Exit Sub
        End If

        Try

            ConnectString = CStr(obj)
            'If this fails, we control shutdown of this object with the Kill process.
            ThisDB = New DBInstance.DatabaseClasses.DBInstance(ConnectString, DBInstance.DatabaseClasses.ConnectionTypes.Teradata)
            ThisDB.Connect()


            ds = ThisDB.GetTables("*").AsDataTable

            p = New PelreTo.PririRia.CRProcessCommand("PROCESSTERADATADBTABLES", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            p.ObjectToProcess = ds
            Me.Send(p)

        Catch ex As Exception
            ' The DSN failed to connect, return an error and then quit.
            CRServer_SendError(FormatEx(ex), 0, _
                               "ProcessRequestTeradataTables", _
                               "c. Obtaining a list of tables from a Teradata Data Source", _
                               "Connect String: " & ConnectString)


        Finally
            ds = Nothing
            If Not ThisDB Is Nothing Then ThisDB.Close()
            ThisDB = Nothing
        End Try

    End Sub
    Private Sub ProcessRequestTeradataProcedures(ByVal obj As Object)
        ' Furnishes a list of procedures
        ' Request sent as a CRSimpleMessage (.Message = connection string)
        ' Send list as DataTable object

        Dim ConnectString As String = ""
        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable
        Dim ErrMsg As String = ""

        If Not TypeOf (obj) Is PelreTo.PririRia.CRSimpleMessage Then
            CRServer_SendError("Expecting Connect String", 0, "ProcessGetTeradataProcedures", "a. Obtaining a list of procedures from a Teradata Data Source", "")
            Exit Sub
        End If

        Dim NC As PelreTo.PririRia.CRSimpleMessage
        Dim ThisDB As DBInstance.DatabaseClasses.DBInstance

        Try


            NC = CType(obj, PelreTo.PririRia.CRSimpleMessage)

            ConnectString = NC.Message

            'If this fails, we control shutdown of this object with the Kill process.
            ThisDB = New DBInstance.DatabaseClasses.DBInstance(ConnectString, DBInstance.DatabaseClasses.ConnectionTypes.Teradata)
            ThisDB.Connect()

            ds = ThisDB.GetProcedures("*")

            p = New PelreTo.PririRia.CRProcessCommand("PROCESSREQUESTTERADATAPROCEDURES", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            p.ObjectToProcess = ds
            Me.Send(p)

        Catch ex As Exception
            ' The DSN failed to connect, return an error and then quit.
            CRServer_SendError(FormatEx(ex), 0, "ProcessGetTeradataProcedures", _
                               "c. Obtaining a list of procedures from a Teradata Data Source", _
                               "Connect String: " & ConnectString)

        Finally
            ds = Nothing
            If Not ThisDB Is Nothing Then ThisDB.Close()
            ThisDB = Nothing
        End Try

    End Sub
    Private Sub ProcessRequestTeradataProcedureParams(ByVal obj As Object)
        ' Requests procedure parameter information.
        ' Request Format:              Server Response:
        ' CRSimpleMessage              CRProcessCommand
        '   .Message = ConnectString     .ObjectToProcess = DataTable object containing
        '                                                   parameter information.

        Dim ConnectString As String = ""
        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable

        Dim ProcSchema As String = ""
        Dim ProcName As String = ""

        If Not TypeOf (obj) Is PelreTo.PririRia.CRSimpleMessage Then
            CRServer_SendError("Expecting Connect String", 0, _
                               "ProcessRequestTeradataProcedureParams", _
                               "a. Obtaining a list of procedure parameters from a Teradata Data Source", _
                               "")
            Exit Sub
        End If

        Dim NC As PelreTo.PririRia.CRSimpleMessage
        Dim ThisDB As DBInstance.DatabaseClasses.DBInstance

        Try


            NC = CType(obj, PelreTo.PririRia.CRSimpleMessage)

            ConnectString = NC.Message
            ProcSchema = NC.UDF1
            ProcName = NC.UDF2

            'If this fails, we control shutdown of this object with the Kill process.
            ThisDB = New DBInstance.DatabaseClasses.DBInstance(ConnectString, DBInstance.DatabaseClasses.ConnectionTypes.Teradata)
            ThisDB.Connect()

            ds = ThisDB.GetProcedureParameters(ProcSchema, ProcName)

            p = New PelreTo.PririRia.CRProcessCommand("PROCESSREQUESTTERADATAPROCEDUREPARAMS", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            p.ObjectToProcess = ds
            Me.Send(p)

        Catch ex As Exception
            ' The DSN failed to connect, return an error and then quit.
            CRServer_SendError(FormatEx(ex), 0, _
                                "ProcessRequestTeradataProcedureParams", _
                                "c. Obtaining a list of procedure parameters from a Teradata Data Source", _
                                "Connect String: " & ConnectString)

        Finally
            ds = Nothing
            If Not ThisDB Is Nothing Then ThisDB.Close()
            ThisDB = Nothing
        End Try
    End Sub
    Private Sub ProcessCreateTeradataProcedure(ByVal obj As Object)
        ' Requests creation of a procedure
        ' Request Format:             Server Response:
        ' CRSimpleMessage             CRProcessCommand
        '   .Message = ConnectString    .ObjectToProcess = DataTable object containing parameter information

        Dim ConnectString As String = ""
        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable = Nothing
        Dim ProcResponse As Boolean
        Dim ProcSchema As String = ""
        Dim ProcName As String = ""

        Dim SQLStatement As String = ""

        If Not TypeOf (obj) Is PelreTo.PririRia.CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage", 0, _
                                "ProcessCreateTeradataProcedure", _
                                "a. Request to create a Teradata Stored Procedure", _
                                "")
            Exit Sub
        End If

        Dim NC As PelreTo.PririRia.CRSimpleMessage
        Dim ThisDB As DBInstance.DatabaseClasses.DBInstance

        Try

            NC = CType(obj, PelreTo.PririRia.CRSimpleMessage)

            ConnectString = NC.Message
            ProcSchema = NC.UDF1
            ProcName = NC.UDF2
            SQLStatement = NC.UDF3

            ThisDB = New DBInstance.DatabaseClasses.DBInstance(ConnectString, DBInstance.DatabaseClasses.ConnectionTypes.Teradata)
            ThisDB.Connect()

            ProcResponse = ThisDB.CreateProcedure(SQLStatement)
            If ProcResponse = True Then
                ds = ThisDB.GetProcedureParameters(ProcSchema, ProcName)
            End If

            p = New PelreTo.PririRia.CRProcessCommand("PROCESSCREATETERADATAPROCEDURE", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            p.ObjectToProcess = ds
            Me.Send(p)

        Catch ex As Exception
            ' The DSN failed to connect, return an error and then quit.
            CRServer_SendError(FormatEx(ex), 0, _
                                "ProcessCreateTeradataProcedure", _
                                "c. Request to create a Teradata Stored Procedure", _
                                "Connect String: " & ConnectString)

        Finally
            ds = Nothing
            If Not ThisDB Is Nothing Then ThisDB.Close()
            ThisDB = Nothing
        End Try

    End Sub
    Private Sub ProcessGetTeradataProcedureCode(ByVal obj As Object)
        ' Requests procedure code (will be sent as a string)
        ' Request Format:             Server Response:
        ' CRSimpleMessage             CRProcessCommand
        '   .Message = ConnectString    .ObjectToProcess = procedure definition as String

        Dim Response As String

        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable = Nothing
        Dim ConnectString As String = ""
        Dim ProcSchema As String = ""
        Dim ProcName As String = ""

        Response = ""

        If Not TypeOf (obj) Is PelreTo.PririRia.CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage", 0, _
                               "ProcessGetTeradataProcedureCode", _
                                "a. Request to retrieve Teradata Procedure definition", _
                                "")
            Exit Sub
        End If

        Dim NC As PelreTo.PririRia.CRSimpleMessage
        Dim ThisDB As DBInstance.DatabaseClasses.DBInstance

        Try

            NC = CType(obj, PelreTo.PririRia.CRSimpleMessage)

            ConnectString = NC.Message
            ProcSchema = NC.UDF1
            ProcName = NC.UDF2

            ThisDB = New DBInstance.DatabaseClasses.DBInstance(ConnectString, DBInstance.DatabaseClasses.ConnectionTypes.Teradata)
            ThisDB.Connect()

            Response = ThisDB.GetTeradataProcedureCode(ProcSchema.Trim & "." & ProcName.Trim)

            p = New PelreTo.PririRia.CRProcessCommand("PROCESSGETTERADATAPROCEDURECODE", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            p.ObjectToProcess = Response
            Me.Send(p)

        Catch ex As Exception
            ' The DSN failed to connect, return an error and then quit.
            CRServer_SendError(FormatEx(ex), 0, _
                                "ProcessGetTeradataProcedureCode", _
                                "c.  Request to retrieve Teradata Procedure definition", _
                                "Connect String: " & ConnectString)

        Finally
            ds = Nothing
            If Not ThisDB Is Nothing Then ThisDB.Close()
            ThisDB = Nothing
        End Try

    End Sub
    Private Sub ProcessRequestOleDbProcedures(ByVal obj As Object)
        ' Furnishes a list of procedures 
        ' Request sent as a CRSimpleMessage (.Message = connection string)
        '           Send list as DataTable object

        Dim ConnectString As String = ""
        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable
        Dim ErrMsg As String = ""

        If Not TypeOf (obj) Is PelreTo.PririRia.CRSimpleMessage Then
            CRServer_SendError("Expecting Connect String", 0, _
                               "ProcessGetOleDbProcedures", _
                               "a. Obtaining a list of procedures from an OleDb Data Source", _
                                "")
            Exit Sub
        End If

        Dim NC As PelreTo.PririRia.CRSimpleMessage
        Dim ThisDB As DBInstance.DatabaseClasses.DBInstance

        Try

            NC = CType(obj, PelreTo.PririRia.CRSimpleMessage)

            ConnectString = NC.Message

            'If this fails, we control shutdown of this object with the Kill process.
            ThisDB = New DBInstance.DatabaseClasses.DBInstance(ConnectString, DBInstance.DatabaseClasses.ConnectionTypes.Odbc)
            ThisDB.Connect()

            ds = ThisDB.GetProcedures("*")

            p = New PelreTo.PririRia.CRProcessCommand("PROCESSREQUESTOLEDBPROCEDURES", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            p.ObjectToProcess = ds
            Me.Send(p)

        Catch ex As Exception
            ' The DSN failed to connect, return an error and then quit.
            CRServer_SendError(FormatEx(ex), 0, _
                               "ProcessGetOleDbProcedures", _
                               "c. Obtaining a list of procedures from an OleDb Data Source", _
                               "Connect String: " & ConnectString)

        Finally
            ds = Nothing
            If Not ThisDB Is Nothing Then ThisDB.Close()
            ThisDB = Nothing
        End Try

    End Sub
    Private Sub ProcessRequestOleDbProcedureParams(ByVal obj As Object)
        ' Requests procedure parameter information.
        ' Request Format:             Server Response:
        ' CRSimpleMessage             CRProcessCommand
        '   .Message = ConnectString    .ObjectToProcess = DataTable object containing
        '                                                     parameter information.

        Dim ConnectString As String = ""
        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable

        Dim ProcSchema As String = ""
        Dim ProcName As String = ""

        If Not TypeOf (obj) Is PelreTo.PririRia.CRSimpleMessage Then
            CRServer_SendError("Expecting Connect String", 0, _
                               "ProcessRequestOleDbProcedureParams", _
                               "a. Obtaining a list of procedure parameters from an OleDb Data Source", _
                               "")
            Exit Sub
        End If

        Dim NC As PelreTo.PririRia.CRSimpleMessage
        Dim ThisDB As DBInstance.DatabaseClasses.DBInstance

        Try

            NC = CType(obj, PelreTo.PririRia.CRSimpleMessage)

            ConnectString = NC.Message
            ProcSchema = NC.UDF1
            ProcName = NC.UDF2

            'If this fails, we control shutdown of this object with the Kill process.
            ThisDB = New DBInstance.DatabaseClasses.DBInstance(ConnectString, DBInstance.DatabaseClasses.ConnectionTypes.Odbc)
            ThisDB.Connect()

            ds = ThisDB.GetProcedureParameters(ProcSchema, ProcName)

            p = New PelreTo.PririRia.CRProcessCommand("PROCESSREQUESTOLEDBPROCEDUREPARAMS", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            p.ObjectToProcess = ds
            Me.Send(p)

        Catch ex As Exception
            ' The DSN failed to connect, return an error and then quit.
            CRServer_SendError(FormatEx(ex), 0, _
                                "ProcessRequestOleDbProcedureParams", _
                                "c. Obtaining a list of procedure parameters from an OleDb Data Source", _
                                "Connect String: " & ConnectString)

        Finally
            ds = Nothing
            If Not ThisDB Is Nothing Then ThisDB.Close()
            ThisDB = Nothing
        End Try


    End Sub
    Private Sub ProcessCreateOleDbProcedure(ByVal obj As Object)
        ' Requests creation of a procedure
        ' Request Format:             Server Response:
        ' CRSimpleMessage             CRProcessCommand
        '   .Message = ConnectString    .ObjectToProcess = DataTable object containing parameter information

        Dim ConnectString As String = ""
        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable = Nothing
        Dim ProcResponse As Boolean
        Dim ProcSchema As String = ""
        Dim ProcName As String = ""

        Dim SQLStatement As String = ""

        If Not TypeOf (obj) Is PelreTo.PririRia.CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage", 0, _
                                "ProcessCreateOleDbProcedure", _
                                "a. Request to create an OleDb Stored Procedure", _
                                "")
            Exit Sub
        End If

        Dim NC As PelreTo.PririRia.CRSimpleMessage
        Dim ThisDB As DBInstance.DatabaseClasses.DBInstance

        Try

            NC = CType(obj, PelreTo.PririRia.CRSimpleMessage)

            ConnectString = NC.Message
            ProcSchema = NC.UDF1
            ProcName = NC.UDF2
            SQLStatement = NC.UDF3

            ThisDB = New DBInstance.DatabaseClasses.DBInstance(ConnectString, DBInstance.DatabaseClasses.ConnectionTypes.Odbc)
            ThisDB.Connect()
            ProcResponse = ThisDB.CreateProcedure(SQLStatement)
            If ProcResponse = True Then
                ds = ThisDB.GetProcedureParameters(ProcSchema, ProcName)
            End If


            p = New PelreTo.PririRia.CRProcessCommand("PROCESSCREATEOLEDBPROCEDURE", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            p.ObjectToProcess = ds
            Me.Send(p)

        Catch ex As Exception
            ' The DSN failed to connect, return an error and then quit.
            CRServer_SendError(FormatEx(ex), 0, _
                                "ProcessCreateOleDbProcedure", _
                                "c. Request to create an OleDb Stored Procedure", _
                                "Connect String: " & ConnectString)

        Finally
            ds = Nothing
            If Not ThisDB Is Nothing Then ThisDB.Close()
            ThisDB = Nothing
        End Try
    End Sub
    Private Sub ProcessGetNetezzaProcedureCode(ByVal obj As Object)
        ' Requests procedure code (will be sent as a string)
        ' Request Format:             Server Response:
        ' CRSimpleMessage             CRProcessCommand
        '   .Message = ConnectString    .ObjectToProcess = procedure definition as String

        Dim Response As String

        Dim p As PelreTo.PririRia.CRProcessCommand
        Dim ds As DataTable = Nothing
        Dim ConnectString As String = ""
        Dim ProcSchema As String = ""
        Dim ProcName As String = ""

        Response = ""

        If Not TypeOf (obj) Is PelreTo.PririRia.CRSimpleMessage Then
            CRServer_SendError("Expecting CRSimpleMessage", 0, _
                               "ProcessGetNetezzaProcedureCode", _
                                "a. Request to retrieve Netezza Procedure definition", _
                                "")
            Exit Sub
        End If

        Dim NC As PelreTo.PririRia.CRSimpleMessage
        Dim ThisDB As DBInstance.DatabaseClasses.DBInstance

        Try

            NC = CType(obj, PelreTo.PririRia.CRSimpleMessage)

            ConnectString = NC.Message
            ProcSchema = NC.UDF1
            ProcName = NC.UDF2

            ThisDB = New DBInstance.DatabaseClasses.DBInstance(ConnectString, DBInstance.DatabaseClasses.ConnectionTypes.Odbc)
            ThisDB.Connect()

            Response = ThisDB.GetNetezzaProcedureCode(ProcSchema.Trim, ProcName.Trim)

            p = New PelreTo.PririRia.CRProcessCommand("PROCESSGETNETEZZAPROCEDURECODE", PelreTo.PririRia.CRProcessCommand.CRCommandState.Execute)
            p.ObjectToProcess = Response
            Me.Send(p)

        Catch ex As Exception
            ' The DSN failed to connect, return an error and then quit.
            CRServer_SendError(FormatEx(ex), 0, _
                                "ProcessGetNetezzaProcedureCode", _
                                "c.  Request to retrieve Netezza Procedure definition", _
                                "Connect String: " & ConnectString)

        Finally
            ds = Nothing
            If Not ThisDB Is Nothing Then ThisDB.Close()
            ThisDB = Nothing
        End Try

    End Sub

#End Region


End Class
