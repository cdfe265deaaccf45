' Creates, drops and loads the forecast tables for one ForecastDefinition, whose Id prefixes every
' table and index name. The constructor opens two connections to the forecast database, and
' CleanUp closes them, so CleanUp must follow any use. A typical staging sequence is
' BuildStagingTable or RebuildStagingTable, then BuildStagingInsertTemplate, then
' LoadStagingTable. The staging schema comes from the source query's columns plus an extra INTEGER
' column, BSDP_JUL_DATE_GROUPING. The public methods throw only when the forecast database is not
' open; other errors are appended to the public Log string and shown in a message box.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports QueryDesigner.Documents
Imports NorteVo
Imports BrasaZa.DatabaseClasses

Partial Public Class ForecastGenerator
    ''' <summary>
    ''' Supplies Id, the source connection type and either the local SQL or the dataset; when it is
    ''' Nothing, the index and staging maintenance methods exit without doing anything.
    ''' </summary>
    Private Def As ForecastDefinition

    ''' <summary>
    ''' Both forecast DBInstances are built from this object's connect string, and its
    ''' ConnectionType also picks the SQL dialect for the generated CREATE TABLE and INSERT text.
    ''' </summary>
    Private ForecastDbConnectionObject As ConnectionObject
    ''' <summary>
    ''' Every DDL statement in this class runs through this instance with ForecastDB as the
    ''' connection argument.
    ''' </summary>
    Public ForecastDBI As BrasaZa.DatabaseClasses.DBInstance   'Common Foundation's database instance
    Private ForecastDB As Common.DbConnection   'The RSIData DbConnection object
    ''' <summary>
    ''' A second, independent connection to the same forecast database, opened in New and closed in
    ''' CleanUp alongside the writer.
    ''' </summary>
    Private ForecastDBIReader As BrasaZa.DatabaseClasses.DBInstance   'Common Foundation's database instance
    Private ForecastDBReader As Common.DbConnection   'The RSIData DbConnection object

    ''' <summary>
    ''' Grows for the lifetime of the object; each maintenance method appends its messages and then
    ''' a dashed separator line, and nothing here ever clears it.
    ''' </summary>
    Public Log As String = ""
    Private Const mNL As String = vbCrLf 'newline equivalent

    Public Const MODEL_LOG_SIZE As Integer = 2048
    Public Const ROWS_PER_TRANS_DEFAULT As Integer = 500

    Public Event ProgressEvent As ProgressEventEventHandler
    Public Event ShowCursor As ShowCursorEventHandler

    ''' <summary>
    ''' Connects both instances right away, so the object holds two open connections until CleanUp
    ''' is called.
    ''' </summary>
    Public Sub New(ByVal Definition As ForecastDefinition, ByVal ForecastDbConnObj As ConnectionObject)

        Def = Definition
        ForecastDbConnectionObject = ForecastDbConnObj

        ForecastDBI = New BrasaZa.DatabaseClasses.DBInstance(ForecastDbConnectionObject.BuildConnectString, ForecastDbConnectionObject.ConnectionType)
        ForecastDBI.Connect()
        ForecastDB = ForecastDBI.DBConnectionObject

        ForecastDBIReader = New BrasaZa.DatabaseClasses.DBInstance(ForecastDbConnectionObject.BuildConnectString, ForecastDbConnectionObject.ConnectionType)
        ForecastDBIReader.Connect()
        ForecastDBReader = ForecastDBIReader.DBConnectionObject

    End Sub

    ''' <summary>
    ''' Sets each instance to Nothing after closing it, so a second call does nothing; any exception
    ''' from Close is swallowed.
    ''' </summary>
    Public Sub CleanUp()

        Try
            If Not (ForecastDBI Is Nothing) Then
                ForecastDBI.Close()
                ForecastDBI = Nothing
            End If
            If Not (ForecastDBIReader Is Nothing) Then
                ForecastDBIReader.Close()
                ForecastDBIReader = Nothing
            End If
        Catch ex As Exception
            'do nothing
        End Try

    End Sub


#Region " INDEX MAINTENANCE METHODS "



    ''' <summary>
    ''' Issues eleven CREATE INDEX statements: a group-column index and a RECORD_ID index on each of
    ''' the five per-definition tables, plus an FCST_TYPE_KEY index on UPLOW_FORECAST. For example,
    ''' Def.Id "FC1" gives "CREATE INDEX FC1_HISTORY_ID_IDX ON FC1_HISTORY(RECORD_ID)".
    ''' </summary>
    Public Sub VerifyAllIndexes()

        'Verify all indexes associated with the Forecast tables.  This is used by the routine that updates the 
        'Query Management feature used at pre install and post install time.

        Dim sSql As String = ""
        Dim rtn As String = ""
        Dim tableName As String = ""

        ' The closed-database check throws before the Try, so that case reaches the caller instead
        ' of the message box.
        If Def Is Nothing Then Exit Sub
        If Not IsForecastDatabaseOpen() Then
            Log += mNL & "Forecast database is not open in VerifyAllIndexes()" & mNL
            Throw New Exception("Forecast database is not open")
        End If

        Try

            'History table
            Try
                ' GetGroupFieldsForSQL supplies the column list inside the parentheses; it is
                ' called again for each group index.
                sSql = "CREATE INDEX " & Def.Id & "_HISTORY_GRP_IDX ON " & Def.Id & "_HISTORY(" & _
                        GetGroupFieldsForSQL() & ")"
                ' Each statement has its own Try, so an index that already exists or a missing
                ' table skips only that one index and the rest are still attempted.
                ForecastDBI.RunNonQuery(ForecastDB, sSql, 30, rtn)
            Catch ex As Exception
                'do nothing
            End Try
            Try
                sSql = "CREATE INDEX " & Def.Id & "_HISTORY_ID_IDX ON " & Def.Id & "_HISTORY(RECORD_ID)"
                ForecastDBI.RunNonQuery(ForecastDB, sSql, 30, rtn)
            Catch ex As Exception
                'do nothing
            End Try

            'Forecast table
            Try
                sSql = "CREATE INDEX " & Def.Id & "_FORECAST_GRP_IDX ON " & Def.Id & "_FORECAST(" & _
                    GetGroupFieldsForSQL() & ")"
                ForecastDBI.RunNonQuery(ForecastDB, sSql, 30, rtn)
            Catch ex As Exception
                'do nothing
            End Try
            Try
                sSql = "CREATE INDEX " & Def.Id & "_FORECAST_ID_IDX ON " & Def.Id & "_FORECAST(RECORD_ID)"
                ForecastDBI.RunNonQuery(ForecastDB, sSql, 30, rtn)
            Catch ex As Exception
                'do nothing
            End Try

            'Events table
            Try
                sSql = "CREATE INDEX " & Def.Id & "_EVENTS_GRP_IDX ON " & Def.Id & "_EVENTS(" & _
                    GetGroupFieldsForSQL() & ")"
                ForecastDBI.RunNonQuery(ForecastDB, sSql, 30, rtn)
            Catch ex As Exception
                'do nothing
            End Try
            Try
                sSql = "CREATE INDEX " & Def.Id & "_EVENTS_ID_IDX ON " & Def.Id & "_EVENTS(RECORD_ID)"
                ForecastDBI.RunNonQuery(ForecastDB, sSql, 30, rtn)
            Catch ex As Exception
                'do nothing
            End Try

            'Models table
            Try
                sSql = "CREATE INDEX " & Def.Id & "_MODELS_GRP_IDX ON " & Def.Id & "_MODELS(" & _
                    GetGroupFieldsForSQL() & ")"
                ForecastDBI.RunNonQuery(ForecastDB, sSql, 30, rtn)
            Catch ex As Exception
                'do nothing
            End Try
            Try
                sSql = "CREATE INDEX " & Def.Id & "_MODELS_ID_IDX ON " & Def.Id & "_MODELS(RECORD_ID)"
                ForecastDBI.RunNonQuery(ForecastDB, sSql, 30, rtn)
            Catch ex As Exception
                'do nothing
            End Try

            'UpLow table
            Try
                ' UPLOW_FORECAST uses the shorter FCST infix in its index names and is the only
                ' table that gets a third index.
                sSql = "CREATE INDEX " & Def.Id & "_UPLOW_FCST_GRP_IDX ON " & Def.Id & "_UPLOW_FORECAST(" & _
                    GetGroupFieldsForSQL() & ")"
                ForecastDBI.RunNonQuery(ForecastDB, sSql, 30, rtn)
            Catch ex As Exception
                'do nothing
            End Try
            Try
                sSql = "CREATE INDEX " & Def.Id & "_UPLOW_FCST_ID_IDX ON " & Def.Id & "_UPLOW_FORECAST(RECORD_ID)"
                ForecastDBI.RunNonQuery(ForecastDB, sSql, 30, rtn)
            Catch ex As Exception
                'do nothing
            End Try
            Try
                sSql = "CREATE INDEX " & Def.Id & "_UPLOW_FCST_TYPE_IDX ON " & Def.Id & "_UPLOW_FORECAST(FCST_TYPE_KEY)"
                ForecastDBI.RunNonQuery(ForecastDB, sSql, 30, rtn)
            Catch ex As Exception
                'do nothing
            End Try

        Catch ex As Exception

            ' Because every statement is wrapped in its own Try, this handler sees only exceptions
            ' thrown outside those inner blocks.
            Log += mNL & "Exception in VerifyAllIndexes()" & mNL & "     " & ex.Message
            bsMessageBox(ex.Message, , , "Error")

        End Try

        Log += mNL & "----------------------------------------------------------" & mNL

    End Sub


#End Region

#Region " STAGING TABLE METHODS "

    ''' <summary>
    ''' Drops the staging table if it exists, then recreates it from the current source schema, so
    ''' columns added to the source query appear in staging.
    ''' </summary>
    Public Sub RebuildStagingTable()

        Dim Sql As String = ""
        Dim rtn As String = ""

        If Def Is Nothing Then Exit Sub
        If Not IsForecastDatabaseOpen() Then
            Log += mNL & "Forecast database is not open in RebuildStagingTable()" & mNL
            Throw New Exception("Forecast database is not open")
        End If

        Try

            If ForecastDBI.DoesTableExist(Def.Id & "_STAGING") Then
                Sql = "DROP TABLE " & Def.Id & "_STAGING"
                Log += mNL & "Executing: " & Sql & " in RebuildStagingTable()" & mNL
                ' RunNonQuery reports database errors as text through rtn rather than by throwing.
                ForecastDBI.RunNonQuery(ForecastDB, Sql, 30, rtn)
                ' A Nothing result is turned into an empty string so that Trim cannot fail; any
                ' non-blank text is logged and shown, and the rebuild still goes on.
                If rtn Is Nothing Then rtn = ""
                If Not rtn.Trim = "" Then
                    Log += mNL & "[RebuildStagingTable]: " & rtn
                    bsMessageBox(rtn, , , "Errors")
                End If
            End If
            ' BuildStagingTable does its own open check and writes its own separator, so the Log
            ' gets two separator lines from one rebuild.
            Call BuildStagingTable()

        Catch ex As Exception

            Log += mNL & "Exception in RebuildStagingTable: " & mNL & ex.Message & mNL
            bsMessageBox(ex.Message, , , "Error")

        End Try

        Log += mNL & "----------------------------------------------------------" & mNL

    End Sub

    ''' <summary>
    ''' Does the same existence check and DROP as RebuildStagingTable but does not recreate the
    ''' table.
    ''' </summary>
    Public Sub DropStagingTable()

        Dim Sql As String = ""
        Dim rtn As String = ""

        If Def Is Nothing Then Exit Sub
        If Not IsForecastDatabaseOpen() Then
            Log += mNL & "Forecast database is not open in DropStagingTable()" & mNL
            Throw New Exception("Forecast database is not open")
        End If

        Try

            If ForecastDBI.DoesTableExist(Def.Id & "_STAGING") Then
                Sql = "DROP TABLE " & Def.Id & "_STAGING"
                Log += mNL & "Executing: " & Sql & " in DropStagingTable()" & mNL
                ForecastDBI.RunNonQuery(ForecastDB, Sql, 30, rtn)
                If rtn Is Nothing Then rtn = ""
                If Not rtn.Trim = "" Then
                    Log += mNL & "[DropStagingTable]: " & rtn
                    bsMessageBox(rtn, , , "Errors")
                End If
            End If

        Catch ex As Exception

            Log += mNL & "Exception in DropStagingTable: " & mNL & ex.Message & mNL
            bsMessageBox(ex.Message, , , "Error")

        End Try

        Log += mNL & "----------------------------------------------------------" & mNL

    End Sub

    ''' <summary>
    ''' Only the LocalDataSource and enterprise branches create anything, so any other connection
    ''' type leaves the staging table absent. Both branches end in a single CREATE TABLE named
    ''' Def.Id &amp; "_STAGING", with the query's columns followed by the grouping column.
    ''' </summary>
    Public Sub BuildStagingTable()

        'This method looks at the environment to see if we are pulling data from Local Database or BlueSky Enterprise Database.
        'The queries can also be temp tables and can involve more than one database, so a lot of query analysis is done here.

        Dim rtn As String = ""
        Dim sSql As String = ""
        Dim SourceConnectString As String = ""
        Dim stagingSql As String = ""
        Dim SourceDB As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim DbMapping As String = ""
        Dim QSC As FileStructureCollection = Nothing

        Dim qdm As New Documents.QueryDocumentManager
        Dim qd As Documents.QueryDocument

        If Def Is Nothing Then Exit Sub
        If Not IsForecastDatabaseOpen() Then
            Log += mNL & "Forecast database is not open in BuildStagingTable()" & mNL
            Throw New Exception("Forecast database is not open")
        End If

        Try
            ' A missing or blank SQLStatement skips the local branch silently, with no log entry.
            If Def.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.LocalDataSource Then

                sSql = Def.LDS.SQLStatement
                If Not sSql Is Nothing AndAlso Not sSql.Trim() = "" Then

                    SourceConnectString = Def.LDS.ConnObject.BuildConnectString()
                    ' Only the masked form of the source connect string is written to the Log.
                    Log += mNL & "Source Connect String in BuildStagingTable(): = " & MaskConnectStringForLog(SourceConnectString) & mNL

                    Try
                        ' This source connection is temporary; the Finally below closes it whether
                        ' the schema read succeeds or fails.
                        SourceDB = New BrasaZa.DatabaseClasses.DBInstance(SourceConnectString, Def.LDS.ConnObject.ConnectionType)
                        SourceDB.Connect()

                        ' The mapping name guides how GetQuerySchema reads the query; for MsSql
                        ' the source instance picks it, and for other types it comes from the
                        ' connection object.
                        If Def.LDS.ConnObject.ConnectionType = ConnectionTypes.MsSql _
                                Or Def.LDS.ConnObject.ConnectionType = ConnectionTypes.MsSql Then
                            'the database name is in the connect string, whether the database is local or remote
                            DbMapping = SourceDB.GetBestGuessDatabaseForDbMapping()
                        Else
                            DbMapping = Def.LDS.ConnObject.GetDBTypeMappingName()
                        End If
                        QSC = SourceDB.GetQuerySchema(sSql, DbMapping)
                        ' Added after the query's own columns, so it becomes the last column of
                        ' the staging table.
                        Dim DimFS As New FileStructure
                        DimFS.ActualColumnName = "BSDP_JUL_DATE_GROUPING"
                        DimFS.AliasColumnName = "BSDP_JUL_DATE_GROUPING"
                        DimFS.SimpleColumnName = "BSDP_JUL_DATE_GROUPING"
                        DimFS.ColumnSize = 16
                        DimFS.Datatype = "INTEGER"
                        ' When no schema comes back, stagingSql stays empty and the empty text is
                        ' what gets logged.
                        If Not QSC Is Nothing Then
                            QSC.Add(DimFS)
                            stagingSql = QSC.BuildCreateTableStatement(Def.Id & "_STAGING", ForecastDbConnectionObject.ConnectionType)
                        End If
                        Log += mNL & "Generated in BuildStagingTable: " & mNL & stagingSql & mNL

                        ForecastDBI.RunNonQuery(ForecastDB, stagingSql, 30, rtn)
                        If rtn Is Nothing Then rtn = ""
                        If Not rtn.Trim = "" Then
                            Log += mNL & "Errors: " & mNL & rtn & mNL
                            bsMessageBox(rtn, , , "Errors")
                        End If

                    Catch ex As Exception
                        Log += mNL & "Exception in BuildStagingTable: " & mNL & ex.Message & mNL
                        bsMessageBox(ex.Message, , , "Error")
                    Finally
                        If Not SourceDB Is Nothing Then
                            SourceDB.Close()
                            SourceDB = Nothing
                        End If
                    End Try

                End If

            End If

            If Def.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.BlueSkyEnterprise Then

                ' Exactly one dataset entry is required; zero or several entries skip this branch
                ' without a log entry.
                If Not Def.Dataset Is Nothing _
                        AndAlso Not Def.Dataset.DatasetArray Is Nothing _
                        AndAlso Def.Dataset.DatasetArray.Count = 1 Then

                    Try

                        qd = Def.Dataset.DatasetArray.Item(0).QueryDoc

                        'The userid is important for creating temp tables.
                        sSql = qdm.BuildSQL(Def.Dataset.DatasetArray.Item(0).QueryDoc, Def.WebServiceURL, Def.UserId, Def.UserName, Nothing, True)

                        ' BuildSQL reports failure by returning text that starts with "ERROR" in
                        ' any case, because the result is upper-cased; that text becomes the
                        ' exception message caught below.
                        If sSql.ToUpper.StartsWith("ERROR") Then
                            Log += mNL & "qdm.BuildSQL Error in BuildStagingTable: " & mNL
                            Throw New Exception(sSql)
                        End If

                        ' The schema is read from qdm after BuildSQL has run, so these two steps
                        ' must stay in this order.
                        QSC = qdm.QuerySchema

                        Dim DimFS As New FileStructure
                        DimFS.ActualColumnName = "BSDP_JUL_DATE_GROUPING"
                        DimFS.AliasColumnName = "BSDP_JUL_DATE_GROUPING"
                        DimFS.SimpleColumnName = "BSDP_JUL_DATE_GROUPING"
                        DimFS.ColumnSize = 16
                        DimFS.Datatype = "INTEGER"

                        If Not QSC Is Nothing Then
                            QSC.Add(DimFS)
                            stagingSql = QSC.BuildCreateTableStatement(Def.Id & "_STAGING", ForecastDbConnectionObject.ConnectionType)
                        End If
                        Log += mNL & "Generated in BuildStagingTable: " & mNL & stagingSql & mNL

                        ForecastDBI.RunNonQuery(ForecastDB, stagingSql, 30, rtn)
                        If rtn Is Nothing Then rtn = ""
                        If Not rtn.Trim = "" Then
                            Log += mNL & "Errors: " & mNL & rtn & mNL
                            bsMessageBox(rtn, , , "Errors")
                        End If

                    Catch ex As Exception
                        Log += mNL & "Exception in BuildStagingTable: " & mNL & ex.Message & mNL
                        bsMessageBox(ex.Message, , , "Error")
                    Finally
                    End Try

                End If

            End If

        Catch ex As Exception
            Log += mNL & "Exception in RebuildStagingTable: " & mNL & ex.Message & mNL
            bsMessageBox(ex.Message, , , "Error")
        End Try

        Log += mNL & "----------------------------------------------------------" & mNL

    End Sub

    ''' <summary>
    ''' Parses the string with DbConnectionStringBuilder and replaces the values of any Password or
    ''' Pwd keys with asterisks. For example, "Server=s;Password=abc" comes back with abc replaced
    ''' by *****. A string that cannot be parsed yields "(not shown)", so the raw text never reaches
    ''' the Log.
    ''' </summary>
    Private Function MaskConnectStringForLog(ByVal connectString As String) As String

        'Hides passwords before a connect string is written to the log.
        Try
            Dim builder As New Common.DbConnectionStringBuilder()
            builder.ConnectionString = connectString
            ' Key lookup in DbConnectionStringBuilder ignores case, so "PWD" or "password" are
            ' masked too.
            For Each key As String In New String() {"Password", "Pwd"}
                If builder.ContainsKey(key) Then builder(key) = "*****"
            Next
            Return builder.ConnectionString
        Catch ex As Exception
            Return "(not shown)"
        End Try

    End Function

    ''' <summary>
    ''' Reads the schema of the existing staging table, so BuildStagingTable must already have run.
    ''' The ByRef fsc is always overwritten with that schema, and the result is an empty string when
    ''' no schema is returned.
    ''' </summary>
    Public Function BuildStagingInsertTemplate(ByRef fsc As FileStructureCollection) As String

        'This method returns the insert template only, and fills the reference to the fsc collection in case 
        'a LoadStaging procedure wants to use it for other purposes.

        Dim rtn As String = ""
        Dim sql As String = ""

        fsc = ForecastDBI.GetTableSchema(Def.Id & "_STAGING")
        If Not fsc Is Nothing Then
            rtn = fsc.BuildInsertStatementTemplate(Def.Id & "_STAGING", ForecastDbConnectionObject.ConnectionType)
        End If
        ' An empty template is not Nothing, so it is still logged, as a blank line.
        If Not rtn Is Nothing Then
            Log += mNL & "Generated in BuildStagingInsertTemplate(): " & mNL & rtn
        End If

        Return rtn

    End Function

    ''' <summary>
    ''' Dispatches on the same connection types as BuildStagingTable and passes the worker on
    ''' unchanged; any other type loads nothing.
    ''' </summary>
    Public Sub LoadStagingTable(ByRef bw As BackgroundWorker)

        'This method looks at the environment to see if we are pulling data from Local Database or BlueSky Enterprise Database.

        If Def.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.LocalDataSource Then
            LoadStagingFromLocal(bw)
        End If

        If Def.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.BlueSkyEnterprise Then
            LoadStagingFromBlueSky(bw)
        End If

    End Sub

#End Region

End Class
