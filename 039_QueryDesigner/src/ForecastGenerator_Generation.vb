Imports System.ComponentModel
Imports System.Data.Common
Imports System.Text

Imports BrasaZa
Imports BrasaZa.DatabaseClasses

Partial Public Class ForecastGenerator


#Region " FORECAST GENERATION AREA "

#Region " Generate Forecast Functions "

    Public Sub GenerateForecast(ByRef bw As BackgroundWorker, ByVal RunType As ForecastGlobals.RunTypes, ByVal WHEREClause As String)
        'Variables used to run the query to pull data for the forecast from
        'the data read from the Forecast Model Table
        Dim Reader As DbDataReader = Nothing
        Dim Cmd As DbCommand = Nothing
        'Setup query variables
        Dim Pq As String = ""
        Dim ProgressInterval As Integer = 0
        Dim i As Integer = 0
        Dim TranCount As Integer = 100
        Dim FieldValue As String = ""
        Dim FileDefs As New FileStructure
        Dim CompleteCount As Integer = 0
        Dim RowCount As Integer = 0
        Dim RowsInserted As Integer = 0
        Dim FIRSTInsertStatement As Boolean = True
        Dim PctComplete As Integer = 0
        Dim CommendCompleteString As String = ""
        Dim ActualHistoryPeriod As String = ""
        Dim HistoryBuffer As Integer = 0
        Dim HistoryPeriodLabel As String = ""
        Dim Value As String = vbNewLine
        Dim AppConfigData As ForecastAppConfig = Nothing
        Dim FORECASTInsertStatements As String = ""
        Dim AvDefault As Boolean = True
        Dim QueriesFound As Boolean = True
        Dim QueryData As String = ""
        Dim HISTInsertStatementsExtension As New StringBuilder
        Dim HISTInsertStatements As New StringBuilder
        Dim HISTGeneratorStatement As String = ""
        Dim GroupWhereClause As String = ""
        Dim FORECASTWhseFields As New StringBuilder
        Dim FORECASTWhseDataSeparator As String = ""
        Dim FirstWhereField As Boolean = True
        Dim WhereSeparator As String = ""
        Dim EventsTableExists As Boolean = False
        Dim SQLStmt As String = ""
        Dim ModelsTableExists As Boolean = False
        Dim EventsTableWhereClause As String = ""
        Dim GroupFieldsInEventsTable As ArrayList = Nothing
        Dim FORECASTInitialInsertStatements As String = ""
        Dim PrecedingComma As Boolean = True
        Dim PrecedingForecastComma As Boolean = True
        Dim FORECASTWhseFieldsSeparator As String = ""
        Dim FORECASTStatementExtension As New StringBuilder
        Dim FORECASTInseertStatementExtension As New StringBuilder
        Dim FORECASTGeneratorStatement As String = ""
        Dim UpLowGeneratorStatement As String = ""
        Dim PrecedingWhseDataComma As Boolean = True
        Dim PrecedingWhseUpLowDataComma As Boolean = True
        Dim FORECASTWhseUpLowFieldsSeparator As String = ""
        Dim FORECASTWhseUpLowFieldsData As New StringBuilder
        Dim FORECASTWhseFieldsData As New StringBuilder
        Dim UpLowInsertStatementExtension As New StringBuilder
        Dim LowerInsertStatementExtension As New StringBuilder
        Dim UpLowInsertStatements As String = ""
        Dim UpLowInitialInsertStatements As String = ""
        Dim FLogic As ForecastLogic = Nothing

        Dim ForecastData() As Double = Nothing
        Dim UpperForecastData() As Double = Nothing
        Dim LowerForecastData() As Double = Nothing
        Dim HistoryData() As Double = Nothing
        Dim EventsData() As Double = Nothing

        Dim PivotQueryHistoryColumns As Integer = 0
        Dim HistoryArraySize As Integer = 0
        Dim BuffersRequired As Integer = 0
        Dim ModelYears As Integer = 0
        Dim LargestModelSize As Integer = 0

        Dim RecId As Integer = 0

        Dim ModelLogMessage As String = ""

        Try

            'Do a quick verification to see if the forecast db is open before proceeding
            If Not Me.IsForecastDatabaseOpen Then
                Log = Log & vbNewLine & "Forecast database is not open in GenerateForecast()" & vbNewLine
                Throw New Exception("Forecast database is not open")
            End If

            TranCount = ROWS_PER_TRANS_DEFAULT

            'Setup the events fields in the event table that are specific to this pivot's data
            EventsTableExists = DoesEventsTableExist()
            If Not EventsTableExists Then
                RebuildEventsTable()
            Else
                SyncronizeEventsTable()
            End If

            'Create the Models table if it is not there and add to it if need be
            ModelsTableExists = DoesModelTableExist()
            If Not ModelsTableExists Then
                RebuildModelsTable()
            Else
                SyncronizeModelsTable()
            End If

            'Rebuild the temp tables when regenerating
            If RunType = ForecastGlobals.RunTypes.ReGenerate Then
                RebuildForecastTempTable()
                RebuildUpperLowerForecastTempTable()
            End If


            'Check whether it's ROW based data or COLUMN based data
            If Def.DataPivotType = ForecastDefinition.DataPivotTypes.RowBased Then

                'Build the Query to Pivot the Data Fully and return the number of columns in Pivot Query
                Pq = BuildStagingPivotQuery(WHEREClause, PivotQueryHistoryColumns)

                'BUILD Generator SQL Statements to Create SQL tuples for INSERTS Statements. 
                'For History, Forecast, Upper Lower ForeCast
                HISTGeneratorStatement = BuildHistoryInsertStatementTemplate()
                If RunType <> ForecastGlobals.RunTypes.ReGenerate Then
                    FORECASTGeneratorStatement = BuildForecastInsertStatementTemplate(Def.Id & "_FORECAST")
                    UpLowGeneratorStatement = BuildUpperLowerForecastInsertStatementTemplate(Def.Id & "_UPLOW_FORECAST")
                Else
                    FORECASTGeneratorStatement = BuildForecastInsertStatementTemplate(Def.Id & "_FORECAST_TEMP")
                    UpLowGeneratorStatement = BuildUpperLowerForecastInsertStatementTemplate(Def.Id & "_UPLOW_FORECAST_TEMP")
                End If


                'Get largest model group size so padding/buffer can be set
                'Added to handle the padding and truncating of historical data to support until populated forecasting model criteria
                'These calculations are made the same way the forecast engine does in ForecastLogic Models, 
                'this data is used to handle empty history data buckets correctly
                'BuffersRequired is how many entries are needed to make an even year based on data model's periods per year
                ModelYears = CInt(Math.Ceiling(PivotQueryHistoryColumns / Def.PPY))
                LargestModelSize = ModelYears * Def.PPY
                If PivotQueryHistoryColumns <> LargestModelSize Then
                    BuffersRequired = LargestModelSize - PivotQueryHistoryColumns
                End If

                'Set related history data entries sizing and buffering variables
                If Def.PadMissingBucketsWithZeros = True Then
                    HistoryArraySize = LargestModelSize
                Else
                    HistoryArraySize = PivotQueryHistoryColumns
                    BuffersRequired = 0
                End If

                'Be sure and send earlier status update since we're just starting to run the query
                Try

                    'Send a Status Update to the Progress Form 
                    bw.ReportProgress(0, New GenerationState("Getting Record Counts...", 70, -1))

                    'Initialize & Get Record Count Getting Command
                    Cmd = ForecastDBReader.CreateCommand
                    Cmd.CommandText = "SELECT COUNT(*) as ROWCOUNTER FROM (" & Pq & ") a"
                    Cmd.CommandTimeout = 1800

                    Reader = Cmd.ExecuteReader

                    If Reader.Read = True Then
                        If IsDBNull(Reader.Item("ROWCOUNTER")) = False Then
                            ProgressInterval = CInt(Reader.Item("ROWCOUNTER"))
                        Else
                            ProgressInterval = 0
                        End If
                    End If

                Catch ex As Exception
                Finally

                    If Not Reader Is Nothing Then
                        Reader.Close()
                        Reader = Nothing
                    End If

                    If Not Cmd Is Nothing Then
                        Cmd.Dispose()
                        Cmd = Nothing
                    End If

                End Try

                Log = Log & vbNewLine & "Total Pivot Query Rows: GenerateForecast(): " & ProgressInterval.ToString & mNL

                'Run the Data Pull Query
                bw.ReportProgress(0, New GenerationState("Executing Pivot Algorithm's...", 10, -1))

                Cmd = ForecastDBReader.CreateCommand
                Cmd.CommandText = Pq
                Cmd.CommandTimeout = 1800

                Reader = Cmd.ExecuteReader()
                '***************************************************************
                'Initialize all arrays to be the right size for this set of data
                '***************************************************************

                'Initialize the History Data Array - Added buffering for models that have more extended historical needs
                ReDim HistoryData(HistoryArraySize - 1)

                'Initialize the Events Data Array
                ReDim EventsData(HistoryArraySize - 1)

                'Initialize the Forecast array based on horizon
                ReDim ForecastData(Def.Horizon - 1)

                'Reinitalize the Upper and Lower Forecast data array values too
                ReDim UpperForecastData(Def.Horizon - 1)
                ReDim LowerForecastData(Def.Horizon - 1)

                FLogic = New ForecastLogic()

                FLogic.ForecastModel = ForecastLogic.ForecastModels.ExpertSelection

                'the HistoryArraySize contains correct history year count
                FLogic.SampleSize = HistoryArraySize
                FLogic.PeriodsPerYear = Def.PPY
                FLogic.PeriodsPerCycle = Def.PPC
                FLogic.Horizon = Def.Horizon

                'Get Event-Data Fields for Queries on Event Data
                EventsTableWhereClause = BuildEventDataFieldsForSQL(GroupFieldsInEventsTable)

                bw.ReportProgress(0, New GenerationState("Generating Forecast....", 0, -1))

                'Loop through Data Rows of Data Set - Apply Forecast Logic
                While Reader.Read = True

                    'We are letting the user or the Background Worker kill this process
                    If bw.CancellationPending Then Exit Sub

                    'Build the history values of this row
                    AvDefault = True
                    QueryData = ""
                    For i = 0 To Reader.FieldCount - 1

                        If AvDefault Then
                            AvDefault = False
                            QueryData = ""
                        Else
                            QueryData = ", "
                        End If

                        FieldValue = ""
                        If Not IsDBNull(Reader.Item(i)) Then
                            FieldValue = Reader.Item(i).ToString
                        Else
                            FieldValue = FileDefs.MapToDefaultValue(Reader.Item(i).GetType.ToString)

                        End If

                        FieldValue = FileDefs.PrepForSQL(FieldValue, Reader.Item(i).GetType.ToString, ForecastDbConnectionObject.ConnectionType)
                        HISTInsertStatements.Append(QueryData)
                        HISTInsertStatements.Append(FieldValue)
                    Next


                    If Reader.FieldCount = 1 Then QueryData = ", "


                    'Build the Forecast Insert Statement's group fields and add commas where appropriate
                    PrecedingComma = True
                    FORECASTWhseFieldsSeparator = ""
                    For i = 0 To Def.GroupFields.Count - 1

                        If PrecedingComma = True Then
                            PrecedingComma = False
                            FORECASTWhseFieldsSeparator = ""
                        Else
                            FORECASTWhseFieldsSeparator = ", "
                        End If

                        FieldValue = ""
                        If Not IsDBNull(Reader.Item(Def.GroupFields.Item(i))) Then
                            FieldValue = Reader.Item(Def.GroupFields.Item(i)).ToString
                        Else
                            FieldValue = FileDefs.MapToDefaultValue(Reader.Item(Def.GroupFields.Item(i)).GetType.ToString)

                        End If

                        FieldValue = FileDefs.PrepForSQL(FieldValue, Reader.Item(Def.GroupFields.Item(i)).GetType.ToString, ForecastDbConnectionObject.ConnectionType)
                        FORECASTInseertStatementExtension.Append(FORECASTWhseFieldsSeparator)
                        FORECASTInseertStatementExtension.Append(FieldValue)

                    Next

                    'Set the preceding comma to be ", "
                    If Def.GroupFields.Count = 1 Then FORECASTWhseFieldsSeparator = ", "

                    PrecedingWhseDataComma = True
                    FORECASTWhseUpLowFieldsSeparator = ""
                    For i = 0 To Def.GroupFields.Count - 1

                        If PrecedingWhseDataComma = True Then
                            PrecedingWhseDataComma = False
                            FORECASTWhseUpLowFieldsSeparator = ""
                        Else
                            FORECASTWhseUpLowFieldsSeparator = ", "
                        End If

                        FieldValue = ""
                        If Not IsDBNull(Reader.Item(Def.GroupFields.Item(i))) Then
                            FieldValue = Reader.Item(Def.GroupFields.Item(i)).ToString
                        Else
                            FieldValue = FileDefs.MapToDefaultValue(Reader.Item(Def.GroupFields.Item(i)).GetType.ToString)

                        End If

                        FieldValue = FileDefs.PrepForSQL(FieldValue, Reader.Item(Def.GroupFields.Item(i)).GetType.ToString, ForecastDbConnectionObject.ConnectionType)
                        FORECASTWhseUpLowFieldsData.Append(FORECASTWhseUpLowFieldsSeparator)
                        FORECASTWhseUpLowFieldsData.Append(FieldValue)
                        FORECASTWhseFieldsData.Append(FORECASTWhseUpLowFieldsSeparator)
                        FORECASTWhseFieldsData.Append(FieldValue)

                    Next

                    'Set the preceding comma to be ", "
                    If Def.GroupFields.Count = 1 Then FORECASTWhseUpLowFieldsSeparator = ", "

                    HistoryBuffer = BuffersRequired
                    HistoryPeriodLabel = ""
                    'Put the Historical Data into the history array
                    '(This is for ALL the data (every PERIOD) for 1 Group (Business Unit/Company)
                    For i = 1 To PivotQueryHistoryColumns

                        ActualHistoryPeriod = "H" & i.ToString.Trim & "_Units"
                        HistoryData(HistoryBuffer) = CDbl(Reader.Item(ActualHistoryPeriod))

                        'Advance the History Array's index
                        HistoryBuffer = HistoryBuffer + 1

                    Next


                    'Build the WHERE clause for this group
                    FirstWhereField = True
                    WhereSeparator = ""
                    GroupWhereClause = ""
                    FORECASTWhseFields.Length = 0
                    For i = 0 To (Def.GroupFields.Count - 1)

                        If FirstWhereField Then
                            FirstWhereField = False
                            WhereSeparator = ""
                        Else
                            WhereSeparator = " AND "
                        End If

                        FieldValue = ""
                        If Not IsDBNull(Reader.Item(Def.GroupFields.Item(i))) Then
                            FieldValue = Reader.Item(Def.GroupFields.Item(i)).ToString
                        Else
                            FieldValue = FileDefs.MapToDefaultValue(Reader.Item(Def.GroupFields.Item(i)).GetType.ToString)

                        End If

                        FieldValue = FileDefs.PrepForSQL(FieldValue, Reader.Item(Def.GroupFields.Item(i)).GetType.ToString, ForecastDbConnectionObject.ConnectionType)
                        FORECASTWhseFields.Append(WhereSeparator)
                        FORECASTWhseFields.Append("(")
                        FORECASTWhseFields.Append(Def.GroupFields.Item(i))
                        FORECASTWhseFields.Append(" = ")
                        FORECASTWhseFields.Append(FieldValue)
                        FORECASTWhseFields.Append(")")

                    Next
                    GroupWhereClause = FORECASTWhseFields.ToString

                    If GroupWhereClause.Trim = "" Then

                        'No Events Data for this history
                        EventsData = Nothing

                    Else
                        'Get Event Data and put it in EventsData() to run with the Forecast Engine 
                        GroupWhereClause = "WHERE " & GroupWhereClause

                        If EventsTableExists Then
                            'Get the Event Data for this Group of history values
                            GetEventsDataArray(GroupWhereClause, EventsTableWhereClause, GroupFieldsInEventsTable, EventsData)


                        Else
                            'No events for any data here - so, pass in an empty event data set
                            EventsData = Nothing

                        End If

                    End If


                    'Run Forecasts for each Company
                    FLogic.Reinitialize()
                    FLogic.InitializeArrays()

                    FLogic.SetHistoryArrayValues(HistoryData)


                    'Now, Set the event and Horizon data for this Historical Area into the Model

                    If EventsData IsNot Nothing Then
                        FLogic.SetEventArrayValuesHistoryAndHorizon(EventsData)
                    Else
                        'Don't need to Call the set event array
                    End If

                    SetTheModel(FLogic, GroupWhereClause)

                    FLogic.RunTheForecast()

                    'Get the Forecasted Values GENERATED by the specific model
                    ForecastData = FLogic.GetForecastedData()
                    UpperForecastData = FLogic.GetUpperForecastedData()
                    LowerForecastData = FLogic.GetLowerForecastedData()


                    ModelLogMessage = ""
                    ModelLogMessage = FLogic.BuildLog()

                    If ModelLogMessage.Length > MODEL_LOG_SIZE Then
                        ModelLogMessage = ModelLogMessage.Substring(0, MODEL_LOG_SIZE)
                    End If


                    'Append the ACTUAL FORECASTED DATA into the forecast insert statement extension
                    If ForecastData Is Nothing = False Then
                        For i = 0 To FLogic.Horizon - 1
                            FORECASTInseertStatementExtension.Append(FORECASTWhseFieldsSeparator & ForecastData(i).ToString(System.Globalization.CultureInfo.InvariantCulture))
                        Next
                    Else
                        For i = 0 To FLogic.Horizon - 1
                            FORECASTInseertStatementExtension.Append(FORECASTWhseFieldsSeparator & "0")
                        Next
                    End If

                    Select Case RunType
                        Case ForecastGlobals.RunTypes.Generate
                            'When generating create the next RecId
                            RecId = RecId + 1
                        Case ForecastGlobals.RunTypes.HistoryOnly
                            'Get past Forecast Record
                            RecId = GetForecastRecordId(GroupWhereClause)
                        Case ForecastGlobals.RunTypes.ReGenerate
                            'Regenerating needs the same id always so get the history recid
                            RecId = GetHistoryRecordId(GroupWhereClause)
                    End Select

                    FORECASTInseertStatementExtension.Append(FORECASTWhseFieldsSeparator & RecId.ToString)
                    HISTInsertStatements.Append(QueryData & RecId.ToString)


                    ModelLogMessage = ModelLogMessage.Replace("'", "''")
                    ModelLogMessage = ModelLogMessage.Replace("\", "\\")
                    FORECASTInseertStatementExtension.Append(FORECASTWhseFieldsSeparator & "'" & ModelLogMessage & "'")

                    'Append the UPPER ACTUAL FORECASTED DATA into the upper insert statement
                    If UpperForecastData Is Nothing = False Then
                        For i = 0 To FLogic.Horizon - 1
                            FORECASTWhseUpLowFieldsData.Append(FORECASTWhseUpLowFieldsSeparator & UpperForecastData(i).ToString(System.Globalization.CultureInfo.InvariantCulture))
                        Next
                    Else
                        For i = 0 To FLogic.Horizon - 1
                            FORECASTWhseUpLowFieldsData.Append(FORECASTWhseUpLowFieldsSeparator & "0")
                        Next
                    End If

                    'Upper
                    FORECASTWhseUpLowFieldsData.Append(FORECASTWhseUpLowFieldsSeparator & "'UPPER'")


                    'Whether we are inserting or updating -- we want the forecast id 
                    FORECASTWhseUpLowFieldsData.Append(FORECASTWhseUpLowFieldsSeparator & RecId.ToString)

                    'Append the LOWER ACTUAL FORECASTED DATA into the lower insert statement
                    If LowerForecastData Is Nothing = False Then
                        For i = 0 To FLogic.Horizon - 1
                            FORECASTWhseFieldsData.Append(FORECASTWhseUpLowFieldsSeparator & LowerForecastData(i).ToString(System.Globalization.CultureInfo.InvariantCulture))
                        Next
                    Else
                        For i = 0 To FLogic.Horizon - 1
                            FORECASTWhseFieldsData.Append(FORECASTWhseUpLowFieldsSeparator & "0")
                        Next
                    End If

                    'Lower
                    FORECASTWhseFieldsData.Append(FORECASTWhseUpLowFieldsSeparator & "'LOWER'")

                    'Whether we are inserting or updating -- we want the forecast id 
                    FORECASTWhseFieldsData.Append(FORECASTWhseUpLowFieldsSeparator & RecId.ToString)

                    'Build Insert Statements inside the loop, then
                    'Execute Commands outside loop
                    If ForecastDbConnectionObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.SQLLite Then

                        If FIRSTInsertStatement Then
                            FIRSTInsertStatement = False

                            HISTInsertStatementsExtension.Append(HISTGeneratorStatement & " VALUES(" & HISTInsertStatements.ToString & "),")

                            'The forecast and Uplow forecast Tables are built at once in one longer statement
                            FORECASTStatementExtension.Append(FORECASTGeneratorStatement & " VALUES(" & FORECASTInseertStatementExtension.ToString & "),")

                            UpLowInsertStatementExtension.Append(UpLowGeneratorStatement & " VALUES(" & FORECASTWhseUpLowFieldsData.ToString & "),")

                            LowerInsertStatementExtension.Append(UpLowGeneratorStatement & " VALUES(" & FORECASTWhseFieldsData.ToString & "),")

                            'Create the SQL values pattern of the command insert/Updates
                        Else
                            HISTInsertStatementsExtension.Append("(" & HISTInsertStatements.ToString & "),")
                            FORECASTStatementExtension.Append("(" & FORECASTInseertStatementExtension.ToString & "),")
                            UpLowInsertStatementExtension.Append("(" & FORECASTWhseUpLowFieldsData.ToString & "),")
                            LowerInsertStatementExtension.Append("(" & FORECASTWhseFieldsData.ToString & "),")
                        End If

                    Else
                        HISTInsertStatementsExtension.Append(HISTGeneratorStatement & " VALUES(" & HISTInsertStatements.ToString & ");")

                        'The forecast and Uplow forecast Tables are built at once in one longer statement
                        FORECASTStatementExtension.Append(FORECASTGeneratorStatement & " VALUES(" & FORECASTInseertStatementExtension.ToString & ");")

                        UpLowInsertStatementExtension.Append(UpLowGeneratorStatement & " VALUES(" & FORECASTWhseUpLowFieldsData.ToString & ");")

                        LowerInsertStatementExtension.Append(UpLowGeneratorStatement & " VALUES(" & FORECASTWhseFieldsData.ToString & ");")
                    End If


                    'Prepare for initializing command word collectors before next loop
                    HISTInsertStatements.Length = 0
                    FORECASTInseertStatementExtension.Length = 0
                    FORECASTWhseUpLowFieldsData.Length = 0
                    FORECASTWhseFieldsData.Length = 0

                    CompleteCount += 1
                    RowCount += 1

                    'Check for Trans Amount partitions Here
                    If CompleteCount >= TranCount Then

                        'Finish processing transaction
                        CompleteCount = 0

                        'set up for new transaction
                        FIRSTInsertStatement = True

                        'Now set the SQL statement and execute it
                        FORECASTInsertStatements = HISTInsertStatementsExtension.ToString
                        FORECASTInitialInsertStatements = FORECASTStatementExtension.ToString
                        UpLowInsertStatements = UpLowInsertStatementExtension.ToString
                        UpLowInitialInsertStatements = LowerInsertStatementExtension.ToString

                        HISTInsertStatementsExtension.Length = 0
                        FORECASTStatementExtension.Length = 0
                        UpLowInsertStatementExtension.Length = 0
                        LowerInsertStatementExtension.Length = 0

                        'Remove the trailing comma
                        If FORECASTInsertStatements(FORECASTInsertStatements.Length - 1) = "," Then FORECASTInsertStatements = FORECASTInsertStatements.Substring(0, FORECASTInsertStatements.Length - 1)
                        If FORECASTInitialInsertStatements(FORECASTInitialInsertStatements.Length - 1) = "," Then FORECASTInitialInsertStatements = FORECASTInitialInsertStatements.Substring(0, FORECASTInitialInsertStatements.Length - 1)
                        If UpLowInsertStatements(UpLowInsertStatements.Length - 1) = "," Then UpLowInsertStatements = UpLowInsertStatements.Substring(0, UpLowInsertStatements.Length - 1)
                        If UpLowInitialInsertStatements(UpLowInitialInsertStatements.Length - 1) = "," Then UpLowInitialInsertStatements = UpLowInitialInsertStatements.Substring(0, UpLowInitialInsertStatements.Length - 1)

                        'Only insert history on History Only and Generate.
                        If RunType = ForecastGlobals.RunTypes.Generate Or RunType = ForecastGlobals.RunTypes.HistoryOnly Then
                            RowsInserted = ForecastDBI.RunNonQuery(ForecastDB, FORECASTInsertStatements, 1800, CommendCompleteString)
                        End If

                        'In History only, don't run these inserts
                        If RunType <> ForecastGlobals.RunTypes.HistoryOnly Then
                            RowsInserted = ForecastDBI.RunNonQuery(ForecastDB, FORECASTInitialInsertStatements, 1800, CommendCompleteString)
                            RowsInserted = ForecastDBI.RunNonQuery(ForecastDB, UpLowInsertStatements, 1800, CommendCompleteString)
                            RowsInserted = ForecastDBI.RunNonQuery(ForecastDB, UpLowInitialInsertStatements, 1800, CommendCompleteString)
                        End If

                        FORECASTInsertStatements = ""
                        FORECASTInitialInsertStatements = ""
                        UpLowInsertStatements = ""
                        UpLowInitialInsertStatements = ""

                        If ProgressInterval > 0 Then
                            PctComplete = CInt(Math.Abs((RowCount / ProgressInterval) * 100))
                        End If

                        bw.ReportProgress(0, New GenerationState("Generating Forecast " & Format(RowCount, "###,###,###,##0") & " of " & Format(ProgressInterval, "###,###,###,##0"), PctComplete, -1))

                    End If

                End While

                'Run the remaining batched Inserts 
                FORECASTInsertStatements = HISTInsertStatementsExtension.ToString
                FORECASTInitialInsertStatements = FORECASTStatementExtension.ToString
                UpLowInsertStatements = UpLowInsertStatementExtension.ToString
                UpLowInitialInsertStatements = LowerInsertStatementExtension.ToString

                HISTInsertStatementsExtension.Length = 0
                FORECASTStatementExtension.Length = 0
                UpLowInsertStatementExtension.Length = 0
                LowerInsertStatementExtension.Length = 0

                If RunType = ForecastGlobals.RunTypes.Generate Or RunType = ForecastGlobals.RunTypes.HistoryOnly Then
                    If FORECASTInsertStatements IsNot Nothing AndAlso FORECASTInsertStatements.Trim <> "" Then
                        If FORECASTInsertStatements(FORECASTInsertStatements.Length - 1) = "," Then
                            FORECASTInsertStatements = FORECASTInsertStatements.Substring(0, FORECASTInsertStatements.Length - 1)
                        End If
                        RowsInserted = ForecastDBI.RunNonQuery(ForecastDB, FORECASTInsertStatements, 1800, CommendCompleteString)
                        FORECASTInsertStatements = ""

                        PctComplete = 95
                        bw.ReportProgress(0, New GenerationState("Finalizing History...", 100, -1))
                    End If
                End If

                'In History only, don't run these inserts
                If RunType <> ForecastGlobals.RunTypes.HistoryOnly Then

                    If FORECASTInitialInsertStatements IsNot Nothing AndAlso FORECASTInitialInsertStatements.Trim <> "" Then
                        If FORECASTInitialInsertStatements(FORECASTInitialInsertStatements.Length - 1) = "," Then
                            FORECASTInitialInsertStatements = FORECASTInitialInsertStatements.Substring(0, FORECASTInitialInsertStatements.Length - 1)
                        End If
                        RowsInserted = ForecastDBI.RunNonQuery(ForecastDB, FORECASTInitialInsertStatements, 1800, CommendCompleteString)
                        FORECASTInitialInsertStatements = ""

                        PctComplete = 95
                        bw.ReportProgress(0, New GenerationState("Finalizing Forecast...", 100, -1))
                    End If


                    If UpLowInsertStatements IsNot Nothing AndAlso UpLowInsertStatements.Trim <> "" Then
                        If UpLowInsertStatements(UpLowInsertStatements.Length - 1) = "," Then
                            UpLowInsertStatements = UpLowInsertStatements.Substring(0, UpLowInsertStatements.Length - 1)
                        End If
                        RowsInserted = ForecastDBI.RunNonQuery(ForecastDB, UpLowInsertStatements, 1800, CommendCompleteString)
                        UpLowInsertStatements = ""

                        PctComplete = 97
                        bw.ReportProgress(0, New GenerationState("Finalizing Forecast...", 100, -1))
                    End If


                    If UpLowInitialInsertStatements IsNot Nothing AndAlso UpLowInitialInsertStatements.Trim <> "" Then
                        If UpLowInitialInsertStatements(UpLowInitialInsertStatements.Length - 1) = "," Then
                            UpLowInitialInsertStatements = UpLowInitialInsertStatements.Substring(0, UpLowInitialInsertStatements.Length - 1)
                        End If
                        RowsInserted = ForecastDBI.RunNonQuery(ForecastDB, UpLowInitialInsertStatements, 1800, CommendCompleteString)
                        UpLowInitialInsertStatements = ""

                        PctComplete = 100
                        bw.ReportProgress(0, New GenerationState("Finalizing Forecast...", 100, -1))
                    End If
                End If

            End If

        Catch NullEx As NullReferenceException

            Log = Log & vbNewLine & "Exception in GenerateForecast(): " & vbNewLine & "     " & NullEx.Message
            Throw New Exception(NullEx.Message)

        Catch ex As Exception
            'log it
            Log = Log & vbNewLine & "Exception in GenerateForecast(): " & vbNewLine & "     " & ex.Message
            Throw ex
        Finally
            If Not Reader Is Nothing Then
                Reader.Close()
                Reader = Nothing
            End If

            If Not Cmd Is Nothing Then
                Cmd.Dispose()
                Cmd = Nothing
            End If

            If FLogic IsNot Nothing Then
                FLogic.Cleanup()
                FLogic = Nothing
            End If

            'Finally pass final message over
            Log &= vbNewLine & "----------------------------------------------------------" & vbNewLine
        End Try
    End Sub

#End Region

#Region " Generate Forecast Auxiiray Functios "

    Public Function GetGroupFieldsForSQL() As String
        Dim Vals As String = ""
        Dim FirstFieldDone As Boolean = True
        Dim Pc As String = ""
        Dim Sql As String = ""

        If Not Def Is Nothing Then
            If Not Def.GroupFields Is Nothing Then
                For Each Vals In Def.GroupFields
                    If FirstFieldDone = True Then
                        FirstFieldDone = False
                        Pc = ""
                    Else
                        Pc = ", "
                    End If
                    Sql &= Pc & Vals
                Next
            End If
        End If

        Return Sql
    End Function

    Public Function ReverseArrayListOrder(ByVal al As ArrayList) As ArrayList
        Dim x As Integer = 0
        Dim al_return As New ArrayList

        x = 0
        x = al.Count - 1

        Do Until x < 0
            al_return.Add(al(x))
            x -= 1
        Loop

        Return al_return

    End Function

    Public Function JulianToDateTime(ByVal julianDate As Integer) As DateTime
        'Julian dates begin with 1, not 0
        Dim yyyy As Integer
        Dim doy As Integer
        Dim jd As Integer = julianDate

        'Set year from input date
        yyyy = System.Convert.ToInt32(jd.ToString().Substring(0, 4))
        'set the doy from input date
        doy = System.Convert.ToInt32(jd.ToString().Substring(4))
        'create new datetime variable with yyyy, 1, 1 (1/1)
        Dim jan_one As New DateTime(yyyy, 1, 1)

        'Add the doy minus 1 days to get the date
        Return jan_one.AddDays(doy - 1)

    End Function

    Public Function DateTimeToJulian(ByVal vDate As Date) As String
        Dim JDate As Long = CLng(Format(Year(vDate), "0000") & Format((DateDiff("d", CDate("01/01/" & Format(Year(vDate), "0000")), vDate) + 1), "000"))

        Return JDate.ToString

    End Function

    Public Function IsForecastDatabaseOpen() As Boolean
        Try

            If ForecastDBI Is Nothing Then Return False

            If ForecastDBI.DBConnectionObject Is Nothing Then Return False

            If (ForecastDBI.DBConnectionObject.State = ConnectionState.Broken) Or (ForecastDBI.DBConnectionObject.State = ConnectionState.Closed) Then
                Return False
            End If

        Catch ex As Exception
            Return False
        End Try

        Return True
    End Function

#End Region

#End Region


End Class
