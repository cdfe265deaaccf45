Imports BrasaZa
Imports BrasaZa.DatabaseClasses

Partial Public Class ForecastGeneratorRw

    'Properties

    'Everything here is on the ForecastDBI object
    'Holds a pointer to a generic Sequence Generator object


    'Constants


#Region "Forecast Generation"
    Public Sub GenerateForecast(ByRef bw As System.ComponentModel.BackgroundWorker, ByVal RunType As ForecastGlobals.RunTypes, _
                                ByVal WHEREClause As String, ByVal FromDate As Date)
        Dim rs As Common.DbDataReader = Nothing
        Dim cmd As Common.DbCommand = Nothing
        Dim ListStr As String = ""
        Dim TotalRowCount As Integer = 0
        Dim Idx As Integer = 0
        Dim TransPerTable As Integer = 100
        Dim LogString As String = ""
        Dim FS As New FileStructure
        Dim TransCounter As Integer = 0
        Dim TotalRecordsProcessed As Integer = 0
        Dim ReturnId As Integer = 0
        Dim Started As Boolean = True
        Dim PctComplete As Integer = 0
        Dim ErrMsg As String = ""
        Dim tempStr As String = ""
        Dim ActualsPointer As Integer = 0
        Dim DateStr As String = ""
        Dim LineBreak As String = mNL
        Dim PeriodStr As String = ""
        Dim StartYear As Integer = 0
        Dim RegenWhereStr As String = ""
        Dim ActualEndDate As String = ""
        Dim lcode As String = ""
        Dim WhereBuilder As New System.Text.StringBuilder
        Dim JoinStr As String = ""
        Dim lSafeStr As String = ""
        Dim ForecastInsertBatchQuery As String = ""
        Dim FirstField As Boolean = True
        Dim MajorStr As String = ""
        Dim ForecastInsertTable As New System.Text.StringBuilder
        Dim GroupValues As New System.Text.StringBuilder
        Dim WriteQuery As String = ""
        Dim ForecastValues As New System.Text.StringBuilder
        Dim TablesPerTrans As Integer = 1
        Dim OptimisticValues As New System.Text.StringBuilder
        Dim PessimisticValues As New System.Text.StringBuilder
        Dim ModelLogInsertQuery As String = ""
        Dim ModelLogInsertValues As New System.Text.StringBuilder
        Dim ModelLog As String = ""
        Dim GroupFieldString As String = ""
        Dim GroupFieldBuilder As New System.Text.StringBuilder
        Dim UpdateFlag As Boolean = True
        Dim LogInsertTable As New System.Text.StringBuilder
        Dim LogInsertBatchQuery As String = ""
        Dim frcmdl As ForecastLogic = Nothing
        Dim ForecastData() As Double = Nothing
        Dim UpperForecastData() As Double = Nothing
        Dim LowerForecastData() As Double = Nothing
        Dim ActualData() As Double = Nothing
        Dim EventsData() As Double = Nothing
        Dim buildReGenRowsAffected As Integer = 0
        Dim History_Sample_Size As Integer = 0
        Dim sampleSizeInMonths As Integer = 0
        Dim lastHistoricIndex As Integer = 0
        Dim totalHorizonBuckets As Integer = 0
        Dim Counter As Integer = 0
        Dim MidDate As Date = Nothing
        Dim FirstPeriodOfActualData As Date = Nothing
        Dim ForecastEndDate As Date = Nothing
        Dim RunDates As ArrayList = Nothing
        Dim LimitProgress As Integer = 50
        Dim HorizonDates As ArrayList

        Try
            ' Make sure that we have a Connection to the Forecast DB
            If Not IsForecastDatabaseOpen() Then
                Log += vbNewLine & "Forecast database is not open in GenerateForecast()" & vbNewLine
                Throw New System.Exception("Forecast database is not open")
            End If
            TransPerTable = ROWS_PER_TRANS_DEFAULT

            'Figure out the number of tables to write to
            TablesPerTrans = 1
            If Def.CalcOptimisticForecast Then TablesPerTrans += 1
            If Def.CalcPessimisticForecast Then TablesPerTrans += 1

            'Prepare the Models Table by clearing out existing Models
            RebuildModelsTable(False)

            ' Only clear out the model log table on a generate.  otherwise, we clear out our precious adjustment records OH NO!
            If RunType = ForecastGlobals.RunTypes.Generate Then ClearModelLogTable()

            ' Get the Pivot Data
            ' ------------------------------------------------------------
            If Def.DataPivotType = ForecastDefinition.DataPivotTypes.RowBased Then

                'Get the Pivot Data String that will be used in the Actuals Query
                If RunType = ForecastGlobals.RunTypes.ReGenerate Then
                    RegenWhereStr = WHEREClause
                    If FromDate <> DateTime.MinValue Then
                        MidDate = FromDate.AddDays(-1)
                        ActualEndDate = Format(FromDate, m_ConnObject.DefaultDateFormat)
                        If ActualEndDate Is Nothing Then ActualEndDate = ""
                        If ActualEndDate.Trim <> "" Then 'otherwise didn't select actuals at all
                            If WHEREClause.Trim <> "" Then
                                RegenWhereStr &= " AND "
                            End If
                            RegenWhereStr &= "(" & FS.WrapColumnNameForSQL(Def.DateField, m_ConnObject.ConnectionType) & _
                                " < " & prep(ActualEndDate) & ")"
                        End If
                    End If

                    Dim reGenPivotTableName As String = BuildReGenPivotTableName()

                    WriteHistoryPivotData(reGenPivotTableName, RegenWhereStr, MidDate, buildReGenRowsAffected, ErrMsg)
                    If ErrMsg Is Nothing Then ErrMsg = ""
                    If ErrMsg.Trim <> "" Then
                        Log += vbNewLine & "ERROR: Writing regeneration pivot data in GenerateForecast()" & vbNewLine
                        Throw New System.Exception(ErrMsg)
                    End If
                    ListStr = BuildHistoryPivotQuery(reGenPivotTableName, WHEREClause, MidDate, buildReGenRowsAffected)
                    RunDates = GetUniqueDateGroupsFromHistory(MidDate)
                Else
                    ListStr = BuildHistoryPivotQuery(Def.Id & "_PIVOT", WHEREClause, MidDate, buildReGenRowsAffected)
                    RunDates = GetUniqueDateGroupsFromHistory(MidDate)
                End If

                If RunDates IsNot Nothing AndAlso RunDates.Count > 0 Then
                    FirstPeriodOfActualData = JulianToDateTime(CInt(RunDates(0)))
                    Log &= vbNewLine & "History Start Date: Calculated History Start Date as - " & FirstPeriodOfActualData.ToShortDateString() & mNL
                End If

                'Get the Forecast Query Template for Deleting or Inserting
                WriteQuery = BuildForecastInsertTemplateForGeneration()

                ModelLogInsertQuery = BuildModelLogInsertTemplate()

                lastHistoricIndex = CInt(Math.Ceiling(CDbl(buildReGenRowsAffected) / CDbl(Def.PPY)))

                'finally..drum roll here....
                totalHorizonBuckets = lastHistoricIndex * Def.PPY

                If buildReGenRowsAffected <> totalHorizonBuckets Then
                    sampleSizeInMonths = totalHorizonBuckets - buildReGenRowsAffected
                End If

                If Def.PadMissingBucketsWithZeros Then
                    History_Sample_Size = totalHorizonBuckets
                Else
                    History_Sample_Size = buildReGenRowsAffected
                    sampleSizeInMonths = 0
                End If

                'Get the Pivot Data
                '------------------------------------------------------------
                Try
                    If bw IsNot Nothing Then
                        bw.ReportProgress(0, New GenerationState("Getting Record Counts...", 70, 40))
                    Else
                        RaiseEvent ProgressEvent("Getting Record Counts...", 70)
                    End If

                    cmd = ForecastDBReader.CreateCommand
                    cmd.CommandText = "SELECT COUNT(*) as ROWCOUNTER FROM (" & ListStr & ") a"
                    cmd.CommandTimeout = 1800
                    rs = cmd.ExecuteReader
                    If rs.Read Then
                        If Not IsDBNull(rs("ROWCOUNTER")) Then
                            TotalRowCount = CInt(rs("ROWCOUNTER"))
                        Else
                            TotalRowCount = 0
                        End If
                    End If
                Catch ex As System.Exception
                    Log += vbNewLine & "ERROR: Getting record counts in GenerateForecast()" & vbNewLine
                    Throw
                Finally
                    If rs IsNot Nothing Then
                        rs.Close()
                        rs = Nothing
                    End If
                    If cmd IsNot Nothing Then
                        cmd.Dispose()
                        cmd = Nothing
                    End If
                End Try
                Log += vbNewLine & "Total Pivot Query Rows: GenerateForecast(): " & TotalRowCount.ToString & mNL

                'now multiply it by expected horizon dates
                If RunType = ForecastGlobals.RunTypes.ReGenerate AndAlso FromDate <> DateTime.MinValue Then
                    HorizonDates = GetHorizonDates(FromDate)
                Else
                    HorizonDates = GetHorizonDates()
                End If
                If HorizonDates IsNot Nothing Then
                    TotalRowCount = TotalRowCount * HorizonDates.Count * TablesPerTrans
                End If

                If HorizonDates IsNot Nothing AndAlso HorizonDates.Count > 0 Then
                    ForecastEndDate = JulianToDateTime(CInt(HorizonDates.Item(HorizonDates.Count - 1)))
                    Log &= vbNewLine & "Forecast End Date: Calculated Forecast End Date as - " & ForecastEndDate.ToShortDateString() & mNL
                End If

                ' Delete the existing Forecast data for this time period
                '--------------------------------------------------------------------
                Dim fcStartDate As String = ""
                Dim fcEndDate As String = ""
                Dim ActualsDeleteQuery As String = ""

                If HorizonDates IsNot Nothing AndAlso HorizonDates.Count > 0 Then

                    fcStartDate = Format(JulianToDateTime(CInt(HorizonDates.Item(0))), m_ConnObject.DefaultDateFormat)
                    fcEndDate = Format(JulianToDateTime(CInt(HorizonDates.Item(HorizonDates.Count - 1))), m_ConnObject.DefaultDateFormat)

                    If IsDate(fcStartDate) And IsDate(fcEndDate) Then

                        If FS Is Nothing Then FS = New FileStructure

                        ActualsDeleteQuery = ""
                        ActualsDeleteQuery &= "DELETE FROM " & Def.Id & "_FORECAST "
                        ActualsDeleteQuery &= "WHERE (" & FS.WrapColumnNameForSQL(Def.DateField, m_ConnObject.ConnectionType) & " >= " & prep(fcStartDate) & " AND " & _
                            FS.WrapColumnNameForSQL(Def.DateField, m_ConnObject.ConnectionType) & " <= " & prep(fcEndDate) & ") AND "
                        ActualsDeleteQuery &= "(DATA_TYPE IN (" & prep(FORECAST_NAME) & ", " & prep(OPTIMISTIC_NAME) & ", " & prep(PESSIMISTIC_NAME) & "))"

                        If WHEREClause Is Nothing Then WHEREClause = ""
                        If WHEREClause.Trim <> "" Then
                            ActualsDeleteQuery &= " AND "
                            ActualsDeleteQuery &= "(" & WHEREClause & ")"
                        End If

                        If bw IsNot Nothing Then
                            bw.ReportProgress(0, New GenerationState("Clearing existing Forecast data...", 90, 40))
                        Else
                            RaiseEvent ProgressEvent("Clearing existing Forecast data...", 90)
                        End If
                        Log += vbNewLine & "Forecast DELETE Query: "
                        Log &= mNL & ActualsDeleteQuery & mNL
                        ReturnId = ForecastDBI.RunNonQuery(ForecastDB, ActualsDeleteQuery, 1800, ErrMsg)
                        If ErrMsg Is Nothing Then ErrMsg = ""
                        If ErrMsg.Trim <> "" Then
                            Log += vbNewLine & "ERROR: Clearing existing forecast data in GenerateForecast()" & vbNewLine
                            Log &= "--> " & ErrMsg & vbNewLine & vbNewLine
                            Throw New System.Exception(ErrMsg)
                        Else
                            Log += vbNewLine & "Clearing existing forecast data in GenerateForecast()"
                            Log &= vbNewLine & "--> DELETE Successful.  Cleared " & ReturnId.ToString & " from the Forecast table"
                        End If

                    End If

                End If

                ReturnId = 0
                '------------------------------------------------------------

                If bw IsNot Nothing Then
                    bw.ReportProgress(0, New GenerationState("Querying History Data...", 10, 50))
                Else
                    RaiseEvent ProgressEvent("Querying History Data...", 10)
                End If

                cmd = ForecastDBReader.CreateCommand
                cmd.CommandText = ListStr
                cmd.CommandTimeout = 1800
                rs = cmd.ExecuteReader

                ReDim ActualData(History_Sample_Size - 1)
                ReDim EventsData(History_Sample_Size + Def.Horizon - 1)
                ReDim ForecastData(Def.Horizon - 1)
                ReDim UpperForecastData(Def.Horizon - 1)
                ReDim LowerForecastData(Def.Horizon - 1)

                frcmdl = New ForecastLogic

                frcmdl.ForecastModel = ForecastLogic.ForecastModels.ExpertSelection

                frcmdl.SampleSize = History_Sample_Size
                frcmdl.PeriodsPerYear = Def.PPY
                frcmdl.PeriodsPerCycle = Def.PPC
                frcmdl.Horizon = Def.Horizon

                If bw IsNot Nothing Then
                    bw.ReportProgress(0, New GenerationState("Generating Forecast....", 0, 50))
                Else
                    RaiseEvent ProgressEvent("Generating Forecast...", 0)
                End If

                Sequence.NextVal(TotalRowCount + 1, Counter, StartYear)

                ' Cycle through the records
                '--------------------------------------
                While rs.Read

                    If bw IsNot Nothing Then
                        If bw.CancellationPending Then
                            Return
                        End If
                    End If

                    FirstField = True
                    MajorStr = ""
                    lcode = ""
                    WhereBuilder.Length = 0
                    JoinStr = ""

                    ' For-Next loop cycles through the Group Fields
                    ' ----------------------------------------------------
                    For Idx = 0 To Def.GroupFields.Count - 1

                        If FirstField Then
                            FirstField = False
                            MajorStr = ""
                            JoinStr = ""
                        Else
                            MajorStr = ", "
                            JoinStr = " AND "
                        End If

                        LogString = ""

                        ' Check each highest level group field record for NULL
                        ' ------------------------------------------------------
                        If Not IsDBNull(rs.Item(Def.GroupFields.Item(Idx))) Then
                            LogString = rs.Item(Def.GroupFields.Item(Idx)).ToString
                        Else
                            LogString = FS.MapToDefaultValue(rs.Item(Def.GroupFields.Item(Idx)).GetType.ToString)
                        End If

                        GroupFieldBuilder.Append(LogString)

                        LogString = FS.PrepForSQL(LogString, rs.Item(Def.GroupFields.Item(Idx)).GetType.ToString, m_ConnObject.ConnectionType)
                        GroupValues.Append(MajorStr)
                        GroupValues.Append(LogString)

                        WhereBuilder.Append(JoinStr)
                        WhereBuilder.Append(FS.WrapColumnNameForSQL(Def.GroupFields.Item(Idx), m_ConnObject.ConnectionType))
                        WhereBuilder.Append(" = ")
                        WhereBuilder.Append(LogString)

                    Next

                    lcode = WhereBuilder.ToString
                    GroupFieldString = GroupFieldBuilder.ToString
                    GroupFieldBuilder.Length = 0

                    If Def.GroupFields.Count = 1 Then
                        MajorStr = ", "
                    End If

                    ActualsPointer = sampleSizeInMonths
                    DateStr = ""

                    For Idx = 1 To buildReGenRowsAffected
                        tempStr = "H" & Idx.ToString.Trim & "_Units"

                        ActualData(ActualsPointer) = CDbl(rs(tempStr))
                        ActualsPointer += 1
                    Next

                    EventsData = Nothing

                    Try
                        EventsData = GetEventsPivotDataForGeneration(lcode, FirstPeriodOfActualData, ForecastEndDate, History_Sample_Size, lSafeStr)

                    Catch ex As System.Exception
                        Log &= "ERROR: GetEventsPivotDataForGeneration" & vbCrLf
                        Log &= "   --> [" & ex.Message & "]"

                        EventsData = Nothing
                    End Try

                    frcmdl.Reinitialize()
                    frcmdl.InitializeArrays()
                    frcmdl.SetHistoryArrayValues(ActualData)
                    If EventsData IsNot Nothing Then
                        frcmdl.SetEventArrayValuesHistoryAndHorizon(EventsData)
                    End If

                    SetTheModel(frcmdl, GroupFieldString)

                    frcmdl.RunTheForecast()

                    ForecastData = frcmdl.GetForecastedData()
                    UpperForecastData = frcmdl.GetUpperForecastedData()
                    LowerForecastData = frcmdl.GetLowerForecastedData()

                    ModelLog = ""
                    ModelLog = frcmdl.BuildLog

                    If ModelLog.Length > MODEL_LOG_SIZE Then
                        ModelLog = ModelLog.Substring(0, MODEL_LOG_SIZE)
                    End If

                    If RunType = ForecastGlobals.RunTypes.ReGenerate Then
                        DeleteFromModelLogTable(GroupFieldString)
                    End If
                    ModelLogInsertValues.Append(prep(GroupFieldString))
                    ModelLogInsertValues.Append(",")
                    ModelLogInsertValues.Append(prep(ModelLog))

                    ' Build the string for writing into Model Log Table
                    If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.MySQL Then

                        If UpdateFlag Then
                            UpdateFlag = False
                            LogInsertTable.Append(ModelLogInsertQuery & " VALUES(" & ModelLogInsertValues.ToString & "),")
                        Else
                            LogInsertTable.Append("(" & ModelLogInsertValues.ToString & "),")
                        End If
                    Else
                        LogInsertTable.Append(ModelLogInsertQuery & " VALUES(" & ModelLogInsertValues.ToString & "); ")
                    End If

                    ModelLogInsertValues.Length = 0

                    For Idx = 0 To frcmdl.Horizon - 1

                        ForecastValues.Append(GroupValues.ToString)
                        OptimisticValues.Append(GroupValues.ToString)
                        PessimisticValues.Append(GroupValues.ToString)

                        'Insert Period_Start
                        PeriodStr = Format(JulianToDateTime(CInt(HorizonDates.Item(Idx))), m_ConnObject.DefaultDateFormat)
                        If PeriodStr Is Nothing Then PeriodStr = ""
                        If PeriodStr.Trim = "" Then
                            ForecastValues.Append(MajorStr & "NULL")
                            OptimisticValues.Append(MajorStr & "NULL")
                            PessimisticValues.Append(MajorStr & "NULL")
                        Else
                            ForecastValues.Append(MajorStr & prep(PeriodStr))
                            OptimisticValues.Append(MajorStr & prep(PeriodStr))
                            PessimisticValues.Append(MajorStr & prep(PeriodStr))
                        End If

                        'Insert Period_Key
                        PeriodStr = HorizonDates.Item(Idx).ToString
                        If PeriodStr Is Nothing Then PeriodStr = ""
                        If PeriodStr.Trim = "" Then
                            ForecastValues.Append(MajorStr & "NULL")
                            OptimisticValues.Append(MajorStr & "NULL")
                            PessimisticValues.Append(MajorStr & "NULL")
                        Else
                            ForecastValues.Append(MajorStr & PeriodStr)
                            OptimisticValues.Append(MajorStr & PeriodStr)
                            PessimisticValues.Append(MajorStr & PeriodStr)
                        End If

                        'Insert Period
                        PeriodStr = Format(JulianToDateTime(CInt(HorizonDates.Item(Idx))), m_ConnObject.DefaultDateFormat)
                        If PeriodStr Is Nothing Then PeriodStr = ""
                        If PeriodStr.Trim = "" Then
                            ForecastValues.Append(MajorStr & "NULL")
                            OptimisticValues.Append(MajorStr & "NULL")
                            PessimisticValues.Append(MajorStr & "NULL")
                        Else
                            ForecastValues.Append(MajorStr & prep(PeriodStr))
                            OptimisticValues.Append(MajorStr & prep(PeriodStr))
                            PessimisticValues.Append(MajorStr & prep(PeriodStr))
                        End If

                        ForecastValues.Append(MajorStr & ForecastData(Idx).ToString(System.Globalization.CultureInfo.InvariantCulture))
                        OptimisticValues.Append(MajorStr & UpperForecastData(Idx).ToString(System.Globalization.CultureInfo.InvariantCulture))
                        PessimisticValues.Append(MajorStr & LowerForecastData(Idx).ToString(System.Globalization.CultureInfo.InvariantCulture))

                        ForecastValues.Append(MajorStr & prep(FORECAST_NAME))
                        OptimisticValues.Append(MajorStr & prep(OPTIMISTIC_NAME))
                        PessimisticValues.Append(MajorStr & prep(PESSIMISTIC_NAME))

                        Counter += 1
                        ForecastValues.Append(MajorStr & Counter.ToString)

                        If Def.CalcOptimisticForecast Then Counter += 1
                        OptimisticValues.Append(MajorStr & Counter.ToString)

                        If Def.CalcPessimisticForecast Then Counter += 1
                        PessimisticValues.Append(MajorStr & Counter.ToString)

                        ForecastValues.Append(MajorStr & prep("System"))
                        OptimisticValues.Append(MajorStr & prep("System"))
                        PessimisticValues.Append(MajorStr & prep("System"))

                        ForecastValues.Append(MajorStr & prep(Format(Now, m_ConnObject.DefaultDateFormat)))
                        OptimisticValues.Append(MajorStr & prep(Format(Now, m_ConnObject.DefaultDateFormat)))
                        PessimisticValues.Append(MajorStr & prep(Format(Now, m_ConnObject.DefaultDateFormat)))

                        'Build the string for writing
                        If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.MySQL Then

                            If Started Then
                                Started = False
                                ForecastInsertTable.Append(WriteQuery & " VALUES(" & ForecastValues.ToString & "),")

                                If Def.CalcOptimisticForecast Then
                                    ForecastInsertTable.Append("(" & OptimisticValues.ToString & "),")
                                End If

                                If Def.CalcPessimisticForecast Then
                                    ForecastInsertTable.Append("(" & PessimisticValues.ToString & "),")
                                End If
                            Else
                                ForecastInsertTable.Append("(" & ForecastValues.ToString & "),")
                                If Def.CalcOptimisticForecast Then
                                    ForecastInsertTable.Append("(" & OptimisticValues.ToString & "),")
                                End If
                                If Def.CalcPessimisticForecast Then
                                    ForecastInsertTable.Append("(" & PessimisticValues.ToString & "),")
                                End If
                            End If
                        Else
                            ForecastInsertTable.Append(WriteQuery & " VALUES(" & ForecastValues.ToString & "); ")
                            If Def.CalcOptimisticForecast Then
                                ForecastInsertTable.Append(WriteQuery & " VALUES(" & OptimisticValues.ToString & "); ")
                            End If
                            If Def.CalcPessimisticForecast Then
                                ForecastInsertTable.Append(WriteQuery & " VALUES(" & PessimisticValues.ToString & "); ")
                            End If
                        End If

                        ' Clear StringBuilders
                        '---------------------
                        ForecastValues.Length = 0
                        OptimisticValues.Length = 0
                        PessimisticValues.Length = 0

                        TransCounter += TablesPerTrans
                        TotalRecordsProcessed += TablesPerTrans

                    Next

                    GroupValues.Length = 0

                    ' Out of the horizon loop, write out the batched inserts once the
                    ' number of inserts has reached the transaction size limit
                    ' --------------------------------------------------------------------------------
                    If TransCounter >= TransPerTable Then
                        TransCounter = 0

                        Started = True

                        ForecastInsertBatchQuery = ForecastInsertTable.ToString
                        ForecastInsertTable.Length = 0

                        ' trim off trailing commas on multi-row inserts
                        If ForecastInsertBatchQuery.Length > 0 Then
                            If ForecastInsertBatchQuery(ForecastInsertBatchQuery.Length - 1) = "," Then
                                ForecastInsertBatchQuery = ForecastInsertBatchQuery.Substring(0, ForecastInsertBatchQuery.Length - 1)
                            End If
                        End If

                        UpdateFlag = True

                        LogInsertBatchQuery = LogInsertTable.ToString
                        LogInsertTable.Length = 0

                        ' trim off trailing commas on multi-row inserts
                        If LogInsertBatchQuery.Length > 0 Then
                            If LogInsertBatchQuery(LogInsertBatchQuery.Length - 1) = "," Then
                                LogInsertBatchQuery = LogInsertBatchQuery.Substring(0, LogInsertBatchQuery.Length - 1)
                            End If
                        End If

                        If RunType <> ForecastGlobals.RunTypes.HistoryOnly Then
                            ' Insert the Data into the Forecast table
                            '--------------------------------------------------------
                            If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.Oracle Then
                                ForecastInsertBatchQuery = ForecastDBI.FormatBatchSQLForOracle(ForecastInsertBatchQuery)
                            End If
                            ReturnId = ForecastDBI.RunNonQuery(ForecastDB, ForecastInsertBatchQuery, 1800, ErrMsg)

                            If ErrMsg IsNot Nothing AndAlso ErrMsg.Trim <> "" Then
                                Log &= LineBreak & "ERROR: Writing Forecast Data:" & LineBreak & ErrMsg
                                Throw New System.Exception(ErrMsg)
                            End If

                            If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.Oracle Then
                                LogInsertBatchQuery = "BEGIN " & LogInsertBatchQuery & " END;"
                            End If
                            'Now Do the LogInsert
                            ReturnId = ForecastDBI.RunNonQuery(ForecastDB, LogInsertBatchQuery, 1800, ErrMsg)
                            If ErrMsg IsNot Nothing AndAlso ErrMsg.Trim <> "" Then
                                Log &= LineBreak & "ERROR: Writing Model Log Data:" & LineBreak & ErrMsg
                                Throw New System.Exception(ErrMsg)
                            End If

                        End If

                        ForecastInsertBatchQuery = ""
                        LogInsertBatchQuery = ""

                        If TotalRowCount > 0 Then
                            PctComplete = CInt(Math.Abs((TotalRecordsProcessed / TotalRowCount) * 100))
                        End If

                        If bw IsNot Nothing Then
                            ' LimitProgress
                            '--------------
                            If PctComplete >= 50 And PctComplete < 70 Then
                                LimitProgress = 60
                            End If
                            If PctComplete >= 70 And PctComplete < 80 Then
                                LimitProgress = 70
                            End If
                            If PctComplete >= 80 And PctComplete < 90 Then
                                LimitProgress = 80
                            End If
                            If PctComplete > 90 Then
                                LimitProgress = 90
                            End If

                            ' Pass out the Integer (%) value to the Progress Bar OnProgress Event
                            '------------------------------------------------
                            bw.ReportProgress(0, New GenerationState("Generating Forecast " & Format(TotalRecordsProcessed, "###,###,###,##0") & " of " & Format(TotalRowCount, "###,###,###,##0"), PctComplete, LimitProgress))

                        Else
                            RaiseEvent ProgressEvent("Generating Forecast " & Format(TotalRecordsProcessed, "###,###,###,##0") & " of " & Format(TotalRowCount, "###,###,###,##0"), PctComplete)

                        End If

                    End If

                End While

                ' Insert any Remaining Forecast Inserts
                '--------------------------------------------------------------------------
                ForecastInsertBatchQuery = ForecastInsertTable.ToString
                LogInsertBatchQuery = LogInsertTable.ToString
                ForecastInsertTable.Length = 0
                LogInsertTable.Length = 0

                If RunType <> ForecastGlobals.RunTypes.HistoryOnly Then
                    If ForecastInsertBatchQuery IsNot Nothing AndAlso ForecastInsertBatchQuery.Trim <> "" Then

                        ' trim off trailing commas on multi-row inserts
                        If ForecastInsertBatchQuery.Length > 0 Then
                            If ForecastInsertBatchQuery(ForecastInsertBatchQuery.Length - 1) = "," Then
                                ForecastInsertBatchQuery = ForecastInsertBatchQuery.Substring(0, ForecastInsertBatchQuery.Length - 1)
                            End If
                        End If

                        If ForecastInsertBatchQuery.Trim <> "" Then
                            If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.Oracle Then
                                ForecastInsertBatchQuery = ForecastDBI.FormatBatchSQLForOracle(ForecastInsertBatchQuery)
                            End If
                            ReturnId = ForecastDBI.RunNonQuery(ForecastDB, ForecastInsertBatchQuery, 1800, ErrMsg)

                            If ErrMsg IsNot Nothing AndAlso ErrMsg.Trim <> "" Then
                                Log &= LineBreak & "ERROR: Writing Forecast Data (final):" & LineBreak & ErrMsg
                                Throw New System.Exception(ErrMsg)
                            End If
                        End If

                        ForecastInsertBatchQuery = ""

                        PctComplete = 95
                        If bw IsNot Nothing Then
                            bw.ReportProgress(0, New GenerationState("Finalizing Forecast...", 100, -1))
                        Else
                            RaiseEvent ProgressEvent("Finalizing Forecast...", 100)
                        End If
                    End If

                    If LogInsertBatchQuery IsNot Nothing AndAlso LogInsertBatchQuery.Trim <> "" Then
                        ' trim off trailing commas on multi-row inserts
                        If LogInsertBatchQuery.Length > 0 Then
                            If LogInsertBatchQuery(LogInsertBatchQuery.Length - 1) = "," Then
                                LogInsertBatchQuery = LogInsertBatchQuery.Substring(0, LogInsertBatchQuery.Length - 1)
                            End If
                        End If

                        If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.Oracle Then
                            LogInsertBatchQuery = "BEGIN " & LogInsertBatchQuery & " END;"
                        End If

                        ReturnId = ForecastDBI.RunNonQuery(ForecastDB, LogInsertBatchQuery, 1800, ErrMsg)
                        If ErrMsg IsNot Nothing AndAlso ErrMsg.Trim <> "" Then
                            Log &= LineBreak & "ERROR: Writing Model Log Data (final):" & LineBreak & ErrMsg
                            Throw New System.Exception(ErrMsg)
                        End If
                        LogInsertBatchQuery = ""
                        PctComplete = 98
                        If bw IsNot Nothing Then
                            bw.ReportProgress(0, New GenerationState("Finalizing Forecast...", 100, -1))
                        Else
                            RaiseEvent ProgressEvent("Finalizing Forecast...", 100)
                        End If
                    End If

                End If

            End If

            SyncronizeAdjustmentRecords(bw, RunType, WHEREClause)

            Return

        Catch exn As NullReferenceException
            Log &= vbNewLine & "Exception in GenerateForecast(): " & vbNewLine & "     " & exn.Message
            Throw New System.Exception(exn.Message)
        Catch ex As System.Exception
            Log &= vbNewLine & "Exception in GenerateForecast(): " & vbNewLine & "     " & ex.Message
            Throw ex
        Finally

            If rs IsNot Nothing Then
                rs.Close()
                rs = Nothing
            End If
            If cmd IsNot Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
            If frcmdl IsNot Nothing Then
                frcmdl.Cleanup()
                frcmdl = Nothing
            End If

            Log &= vbNewLine & "----------------------------------------------------------" & vbNewLine

        End Try

    End Sub

#End Region '"Forecast Generation"


End Class
