' Reads and edits the per-period event assignments stored in a forecast's "_FORECAST" table and
' maintains the FCST_EVENTS lookup table that gives each event ID its name and description.
' GetEventsPivotDataForGeneration pivots one group's event IDs into an array that is aligned with
' the generator's sample and horizon. GetEventsDataForEditor joins forecast rows to event names
' for editing, and UpdateEventData writes edited EVENT_ID values back by RECORD_ID. The
' table-maintenance methods create, drop and seed FCST_EVENTS with a blank event 0 plus one
' starter event. GetEventTypesDataForEditor and SaveEventTypes load and fully rewrite the event
' list, with no row 0.
Imports BrasaZa.DatabaseClasses
Imports NorteVo

Partial Public Class ForecastGeneratorRw

#Region "Variables - Classwide"



#End Region

#Region "Events Editor Related..."

#Region "Generator REL"


    ''' <summary>
    ''' Returns an array of doubles representing "pivot" data to be used by the generator
    ''' </summary>
    ''' <remarks>
    ''' Notes on array index zero based...:  If the sample is 36 months, the array is 36 elements plus (Horizon) extra elements
    ''' for the projection months.
    ''' 
    ''' The WhereClause should contain the necessary statement (if any)
    ''' to narrow down the data for the group.
    '''
    ''' NOTE: If every value in the returned array is 0, then the array is nulled out and the function returns null.
    ''' </remarks>
    Public Function GetEventsPivotDataForGeneration(ByVal WHEREClause As String, _
                                                    ByVal FromDate As Date, ByVal ToDate As Date, _
                                                    ByVal PaddedSampleSize As Integer, ByRef Errors As String) As Double()

        Dim SQL As String = ""
        Dim JulianDates As ArrayList = Nothing
        Dim SJDate As String = ""
        Dim SimpleColumnName As String = ""
        Dim SelectColumns As String = ""
        Dim sWrapChar As String = ""
        Dim idx As Integer = 0
        Dim NL As String = mNL
        Dim Loop1 As Integer = 0
        Dim AllGroupFields As ArrayList = New ArrayList
        Dim ColumnName As String = ""
        Dim FirstLoop As Boolean = True
        Dim VarName As String = ""
        Dim WrapChar As String = ""
        Dim dt As DataTable = Nothing
        Dim ret As Double() = Nothing
        Dim dr As DataRow = Nothing
        Dim dc As DataColumn = Nothing
        Dim dVal As Double = 0.0R
        Dim IsAllZeroes As Boolean = True
        Dim ShortJulianDateStr As String = ""
        Dim retSetSubscript As Integer = 0
        Dim CurrentJulianDateIdx As Integer = 0
        Dim RecordsRead As Integer = 0

        Dim fs As DBInstance.DatabaseClasses.FileStructure = New DBInstance.DatabaseClasses.FileStructure()

        Try
            ' Each entry becomes one pivot column, so RecordsRead is the number of values the
            ' query can return, not a count of database rows.
            JulianDates = GetJulianDateArrayBasedOnDateGroup(FromDate, ToDate)
            RecordsRead = JulianDates.Count
            ' The array covers the padded sample plus the projection months. For example,
            ' PaddedSampleSize 36 and Horizon 6 give indexes 0 to 41, all starting at 0.
            ReDim ret(PaddedSampleSize + Def.Horizon - 1)

            'We need to know where the real data starts...
            'and therefore where the projection data starts
            retSetSubscript = PaddedSampleSize - (RecordsRead - Def.Horizon)
            ' Right-aligns the returned periods. For example, PaddedSampleSize 36, RecordsRead 30
            ' and Horizon 6 give 36 - 24 = 12, so the 30 values fill indexes 12 to 41. A negative
            ' result is clamped so filling starts at index 0.
            If retSetSubscript < 0 Then retSetSubscript = 0
            CurrentJulianDateIdx = retSetSubscript

            'Build the SELECT statement...
            SQL = "SELECT " & NL
            FirstLoop = True
            VarName = ""
            ColumnName = ""

            ' Each group field goes both into the SELECT list and into ColumnName, which becomes
            ' the GROUP BY list. VarName stays empty for the first field only, so the separators
            ' come out right.
            For Each SimpleColumnName In Def.GroupFields
                If (FirstLoop) Then
                    FirstLoop = False
                Else
                    VarName = ", "
                End If
                SQL = SQL & VarName & fs.WrapColumnNameForSQL(SimpleColumnName, m_ConnObject.ConnectionType) & NL
                ColumnName = ColumnName & VarName & fs.WrapColumnNameForSQL(SimpleColumnName, m_ConnObject.ConnectionType)
            Next

            For Each SJDate In JulianDates
                ' Pivots one row per period into one column per Julian date. A period without an
                ' event row yields 0, otherwise its EVENT_ID. A ", " separator goes before each
                ' column, so at least one group field is required.
                SQL = SQL & ", MAX(CASE WHEN BSDP_JUL_DATE_GROUPING = " & SJDate & " THEN EVENT_ID ELSE 0 END) AS " & _
                        "evt_" & SJDate & NL
            Next

            SQL = SQL & " FROM " & Def.Id & "_FORECAST " & NL
            ' Only rows whose DATA_TYPE matches the EVENT_NAME constant are pivoted. The caller's
            ' WHERE clause is ANDed on afterwards, in its own parentheses.
            SQL = SQL & "WHERE (DATA_TYPE = " & prep(EVENT_NAME) & ")"
            If WHEREClause Is Nothing Then WHEREClause = ""
            If WHEREClause.Trim <> "" Then
                SQL = SQL & " AND " & NL
                SQL = SQL & "(" & WHEREClause & ")" & NL
            End If
            ' Grouping by every group field yields one row per group. Only the first row is read
            ' below, so the caller's WHERE clause is what picks the group.
            SQL = SQL & " GROUP BY " & ColumnName

            dt = Me.ForecastDBI.RunQuery(SQL, m_ConnObject.ConnectionType, Errors)

            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then

                dr = dt.Rows(0)
                If Not dr Is Nothing Then

                    ' The evt_ columns come back in the order they were appended, which is
                    ' JulianDates order. That lets CurrentJulianDateIdx step through the array one
                    ' column at a time.
                    For Each dc In dt.Columns
                        If dc.ColumnName.StartsWith("evt_") Then
                            ' A DBNull value leaves that slot at 0, but the index still advances,
                            ' so later periods keep their positions.
                            If Not IsDBNull(dr(dc.ColumnName)) Then
                                dVal = dr(dc.ColumnName)
                                ret(CurrentJulianDateIdx) = dVal
                                If dVal <> 0.0R Then IsAllZeroes = False
                            End If
                            CurrentJulianDateIdx += 1
                        End If
                    Next

                End If

            End If

        Catch ex As Exception
            ' Failures are reported only through Errors. Any slots filled before the exception
            ' stay in ret.
            Errors = ex.Message

        Finally
            dt = Nothing

        End Try

        ' A group with no events, no returned row, or a failure before any nonzero value yields
        ' Nothing instead of an array of zeros.
        If IsAllZeroes Then ret = Nothing

        Return ret

    End Function

#End Region


    Public Function GetEventsDataForEditor(ByVal WHEREClause As String, _
                                ByVal FromDate As Date, ByVal ToDate As Date, _
    ByRef Errors As String) As DataTable

        Dim SQL As String = ""
        Dim SimpleColumnName As String = ""
        Dim SelectColumns As String = ""
        Dim sWrapChar As String = ""
        Dim idx As Integer = 0
        Dim NL As String = mNL
        Dim Loop1 As Integer = 0
        Dim AllGroupFields As ArrayList = New ArrayList
        Dim ColumnName As String = ""
        Dim FirstLoop As Boolean = True
        Dim VarName As String = ""
        Dim CleanupErrors As String = ""
        Dim ret As DataTable = Nothing
        Dim CurrentRowCount As Integer = 0

        Dim fs As DBInstance.DatabaseClasses.FileStructure = New DBInstance.DatabaseClasses.FileStructure()

        Try
            'Fix for the TOTALLY unforgivable situation we've got where there are multiple
            'event 0's in the event table.
            SQL = "SELECT COUNT(*) AS XXROWCOUNT FROM FCST_EVENTS WHERE EVENT_ID = 0"
            ' Forecast rows with no event carry EVENT_ID 0. They only survive the INNER JOIN below
            ' if FCST_EVENTS holds exactly one row 0, and duplicates would repeat each joined row.
            ' Cleanup errors go to CleanupErrors so they never reach the caller's Errors.
            CurrentRowCount = Me.ForecastDBI.RunQueryGetSingleRowValue(SQL, "XXROWCOUNT", 30, CleanupErrors)

            ' When there are duplicates, every row 0 is deleted and a single blank one is
            ' inserted.
            If CurrentRowCount > 1 Then
                SQL = "DELETE FROM FCST_EVENTS WHERE EVENT_ID = 0"
                Me.ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, CleanupErrors)

                SQL = "INSERT INTO FCST_EVENTS(EVENT_ID, EVENT_NAME, EVENT_DESC) VALUES(0, '', '')"
                Me.ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, CleanupErrors)
            End If

            ' A missing row 0 is added back, for example after SaveEventTypes has emptied and
            ' rewritten the table.
            If CurrentRowCount = 0 Then
                SQL = "INSERT INTO FCST_EVENTS(EVENT_ID, EVENT_NAME, EVENT_DESC) VALUES(0, '', '')"
                Me.ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, CleanupErrors)
            End If

            'Build query statement
            SQL = ""
            ' RECORD_ID comes first so that ColumnName can be a constant ", " placed before each
            ' later column. Group fields are uppercased and aliased to themselves, so the editor
            ' sees stable column names.
            SQL = SQL & "SELECT a.RECORD_ID As RECORD_ID " & NL
            ColumnName = ", "

            For Each SimpleColumnName In Def.GroupFields
                SimpleColumnName = SimpleColumnName.ToUpper
                SQL = SQL & ColumnName & "a." & fs.WrapColumnNameForSQL(SimpleColumnName, m_ConnObject.ConnectionType) & " As " & _
                        fs.WrapColumnNameForSQL(SimpleColumnName, m_ConnObject.ConnectionType) & NL
            Next
            SQL = SQL & ColumnName
            SQL = SQL & "a.BSDP_DATE_GROUPING As BSDP_DATE_GROUPING,  " & NL
            SQL = SQL & "a.EVENT_ID AS EVENT_ID, b.EVENT_NAME As EVENT_NAME " & NL

            SQL = SQL & "FROM " & Def.Id & "_FORECAST a " & NL
            SQL = SQL & vbTab & "INNER JOIN FCST_EVENTS b ON b.EVENT_ID = a.EVENT_ID " & NL
            ' This uses the literal 'Event' rather than the EVENT_NAME constant used in the pivot
            ' query.
            SQL = SQL & "WHERE (a.DATA_TYPE = 'Event') " & NL

            If WHEREClause Is Nothing Then WHEREClause = ""
            If WHEREClause.Trim <> "" Then
                SQL = SQL & " AND " & NL
                SQL = SQL & "(" & WHEREClause & ")" & NL
            End If

            ' The returned table holds RECORD_ID and EVENT_ID, which UpdateEventData later uses as
            ' its key and its updated value.
            ret = Me.ForecastDBI.RunQuery(SQL, m_ConnObject.ConnectionType, Errors)

        Catch ex As Exception
            Errors = ex.Message
            Log = Log & mNL & "Exception in WriteEventsPivotData()" & mNL & _
                        "     " & ex.Message

        Finally

        End Try

		' Errors is normalised before Trim. Anything reported, from the query or an exception, is
		' appended to Log along with a separator line.
		If Errors Is Nothing Then Errors = ""
        If Errors.Trim <> "" Then
            Log = Log & mNL & "Errors in WriteEventsPivotData()" & mNL & _
                        "     " & Errors
        End If
        Log = Log & mNL & "----------------------------------------------------------" & mNL

        Return ret

    End Function


    Public Function UpdateEventData(ByVal dt As DataTable, ByRef Errors As String) As Boolean

        Dim ret As Boolean = True
        Dim SQL As String = ""
        Dim dr As DataRow = Nothing
        Dim dc As DataColumn = Nothing
        Dim Results As String = ""
        Dim fsC As FileStructureCollection = Nothing
        Dim fs As FileStructure = Nothing
        Dim rows As Integer = 0
        Dim Ctr As Integer = 0
        Dim RowsPerTrans As Integer = ROWS_PER_TRANS_DEFAULT
        Dim TotalRows As Integer = 0
        Dim Loop1 As Integer = 0
        Dim Perc As Integer = 0

        Try

            ' The table's schema supplies the FileStructure entries that turn each row's values
            ' into SQL literals. RemoveUnmatchedFields is handed the edited DataTable.
            fsC = Me.ForecastDBI.GetTableSchema(Def.Id & "_FORECAST")
            fsC.RemoveUnmatchedFields(dt)
            Errors = ""

            TotalRows = dt.Rows.Count
            For Each dr In dt.Rows

                ' Only modified rows produce an UPDATE. Unchanged rows still count toward the
                ' progress percentage.
                If dr.RowState = DataRowState.Modified Then
                    For Each fs In fsC
                        ' Clearing every value first keeps the previous row's values from leaking
                        ' into this row when a column is DBNull here.
                        fs.Value = Nothing
                    Next

                    For Each dc In dt.Columns
                        If Not IsDBNull(dr(dc.ColumnName)) Then
                            fsC.UpdateValue(dc.ColumnName, dr(dc.ColumnName))
                        End If
                    Next

                    ' Only EVENT_ID is written, keyed by RECORD_ID, so the other edited columns in
                    ' the row never reach the database.
                    SQL = "UPDATE " & Def.Id & "_FORECAST SET " & mNL

                    'Because we might be doing a resave, the event ID
                    fs = fsC.GetBySimpleColumnName("EVENT_ID")
                    SQL = SQL & _
                        fs.SimpleColumnName & " = " & _
                        fs.PrepForSQL(fs.Value, m_ConnObject.ConnectionType, m_ConnObject.DefaultDateFormat) & _
                        mNL

                    fs = fsC.GetBySimpleColumnName("RECORD_ID")
                    SQL = SQL & " WHERE RECORD_ID = " & _
                        fs.PrepForSQL(fs.Value, m_ConnObject.ConnectionType, m_ConnObject.DefaultDateFormat) & _
                        mNL

                    rows = 0
                    rows = Me.ForecastDBI.RunNonQuery(ForecastDB, SQL, 240, Results)

                    If Results Is Nothing Then Results = ""
                    ' A failed row's error is recorded together with its SQL, and the loop goes on
                    ' to the remaining rows instead of stopping.
                    If Results.Trim <> "" Then
                        Errors = Errors & Results & mNL & "[" & SQL & "]" & mNL
                    End If

                    SQL = ""

                End If

                Loop1 += 1
                ' For example, the 3rd of 12 rows gives 3 / 12 * 100 = 25. An empty table never
                ' enters the loop, so no division by zero happens.
                Perc = Math.Abs(Loop1 / TotalRows * 100)
                RaiseEvent ProgressEvent("Saving Event data...", Perc)

            Next

        Catch ex As Exception
            ret = False
            Errors = Errors & mNL & ex.Message & mNL

        Finally

            fsC = Nothing
            fs = Nothing
            ' Always sends a final empty, zero progress event, so listeners reset even after an
            ' exception.
            RaiseEvent ProgressEvent("", 0)

        End Try

        If ret = False Then
            If Errors.Trim <> "" Then
                ret = False
            End If
        End If

        ' False means an exception stopped the loop. Per-row SQL failures leave the result True,
        ' but they appear in Errors, so callers should check both.
        Return ret

    End Function


    Public Function DoesEventTypesTableExist() As Boolean

        Dim SQL As String = ""
        Dim sTemp As String = ""
        Dim ret As Boolean = False
        Dim Errors As String = ""

        ' This check sits outside the Try, so a closed database raises to the caller instead of
        ' being shown in a message box.
        If IsForecastDatabaseOpen() = False Then
            Log = Log & mNL & "Forecast database is not open in " & _
                    "DoesEventTypesTableExist()" & mNL
            Throw New System.Exception("Forecast database is not open")
        End If


        Try
            ' Any exception is logged and shown, and the method then reports False as if the table
            ' did not exist.
            If Me.ForecastDBI.DoesTableExist("FCST_EVENTS") = True Then
                ret = True
            End If


        Catch ex As Exception
            Log = Log & mNL & "Exception in DoesEventTypesTableExist()" & mNL & _
                        "     " & ex.Message
            bsMessageBox(ex.Message, , , "Error")

        Finally

        End Try

		Log = Log & mNL & "----------------------------------------------------------" & mNL

        Return ret

    End Function

    Public Sub DropEventTypesTable()

        Dim SQL As String = ""
        Dim Errors As String = ""

        If IsForecastDatabaseOpen() = False Then
            Log = Log & mNL & "Forecast database is not open in " & _
                    "DropEventTypesTable()" & mNL
            Throw New System.Exception("Forecast database is not open")
        End If


        Try
            ' Dropping only happens when the table exists, so calling this on a database without
            ' FCST_EVENTS just logs the separator.
            If Me.ForecastDBI.DoesTableExist("FCST_EVENTS") = True Then
                SQL = "DROP TABLE FCST_EVENTS"
                Log = Log & mNL & "Executing: " & SQL & " in DropEventTypesTable()" & mNL

                Me.ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, Errors)
                If Errors Is Nothing Then Errors = ""
                If Errors.Trim <> "" Then
                    bsMessageBox(Errors, , , "Errors")
                End If
            End If


        Catch ex As Exception
            Log = Log & mNL & "Exception in DropEventTypesTable: " & mNL & ex.Message & mNL
            bsMessageBox(ex.Message, , , "Error")

        Finally

        End Try

		Log = Log & mNL & "----------------------------------------------------------" & mNL

    End Sub

    Public Sub DropAndRecreateEventTypesTable()

        Dim SQL As String = ""
        Dim Errors As String = ""
        Dim ProgramErrors As String = ""

        If IsForecastDatabaseOpen() = False Then
            Log = Log & mNL & "Forecast database is not open in " & _
                    "DropAndRecreateEventTypesTable()" & mNL
            Throw New System.Exception("Forecast database is not open")
        End If


        Try
            ' A drop error is shown but does not stop the rebuild. BuildEventTypesTable runs
            ' whether or not the table existed or the drop succeeded.
            If Me.ForecastDBI.DoesTableExist("FCST_EVENTS") = True Then
                SQL = "DROP TABLE FCST_EVENTS"

                Log = Log & mNL & "Executing in DropAndRecreateEventTypesTable: " & SQL & mNL
                Me.ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, Errors)
                If Errors Is Nothing Then Errors = ""
                If Errors.Trim <> "" Then
                    Log = Log & mNL & "Errors: " & Errors & mNL
                    bsMessageBox(Errors, , , "Errors")
                End If
            End If

            BuildEventTypesTable()

        Catch ex As Exception
            Log = Log & mNL & "Exception in DropAndRecreateEventTypesTable()" & mNL & _
                        "     " & ex.Message
            bsMessageBox(ex.Message, , , "Error")

        Finally

        End Try

		Log = Log & mNL & "----------------------------------------------------------" & mNL

    End Sub

    Public Sub RebuildEventTypesTable(ByVal ForceRebuild As Boolean)

        Dim SQL As String = ""
        Dim Errors As String = ""
        Dim ProgramErrors As String = ""

        If IsForecastDatabaseOpen() = False Then
            Log = Log & mNL & "Forecast database is not open in " & _
            "RebuildEventTypesTable()" & mNL
            Throw New System.Exception("Forecast database is not open")
        End If

        Try
            ' There are three outcomes. If the table exists and ForceRebuild is set, it is dropped
            ' and recreated. If it exists and ForceRebuild is not set, nothing changes. If it is
            ' missing, it is built.
            If Me.ForecastDBI.DoesTableExist("FCST_EVENTS") = True Then
                'Ok now just drop it and add it back...
                If ForceRebuild = True Then
                    DropAndRecreateEventTypesTable()
                End If
            Else
                BuildEventTypesTable()

            End If

        Catch ex As Exception
            Log = Log & mNL & "Exception in RebuildEventTypesTable()" & mNL & _
                        "     " & ex.Message
            bsMessageBox(ex.Message, , , "Error")

        Finally

        End Try

		Log = Log & mNL & "----------------------------------------------------------" & mNL

    End Sub

    Public Sub BuildEventTypesTable()

        Dim SQL As String = ""
        Dim Errors As String = ""
        Dim ProgramErrors As String = ""
        Dim fs As DBInstance.DatabaseClasses.FileStructure = Nothing
        Dim fsC As DBInstance.DatabaseClasses.FileStructureCollection = Nothing

        If IsForecastDatabaseOpen() = False Then
            Log = Log & mNL & "Forecast database is not open in " & _
                    "BuildEventTypesTable()" & mNL
            Throw New System.Exception("Forecast database is not open")
        End If

        Try

            ' Defines EVENT_ID as an integer and EVENT_NAME and EVENT_DESC as VARCHAR(30) and
            ' VARCHAR(300). BuildCreateTableStatement turns these into the connection-specific
            ' CREATE TABLE.
            fsC = New DBInstance.DatabaseClasses.FileStructureCollection

            fs = New DBInstance.DatabaseClasses.FileStructure
            fs.ActualColumnName = "EVENT_ID"
            fs.AliasColumnName = "EVENT_ID"
            fs.SimpleColumnName = "EVENT_ID"
            fs.IncludeDecimals = False
            fs.ColumnSize = 10
            fs.Datatype = "INTEGER"
            fsC.Add(fs)

            fs = New DBInstance.DatabaseClasses.FileStructure
            fs.ActualColumnName = "EVENT_NAME"
            fs.AliasColumnName = "EVENT_NAME"
            fs.SimpleColumnName = "EVENT_NAME"
            fs.ColumnSize = 30
            fs.Datatype = "VARCHAR"
            fsC.Add(fs)

            fs = New DBInstance.DatabaseClasses.FileStructure
            fs.ActualColumnName = "EVENT_DESC"
            fs.AliasColumnName = "EVENT_DESC"
            fs.SimpleColumnName = "EVENT_DESC"
            fs.ColumnSize = 300
            fs.Datatype = "VARCHAR"
            fsC.Add(fs)

            If fsC Is Nothing = False Then
                SQL = fsC.BuildCreateTableStatement("FCST_EVENTS", m_ConnObject.ConnectionType)
            End If
            Log = Log & mNL & "Generated in BuildEventTypesTable: " & mNL & SQL & mNL
            ' Errors is shared by every statement here, and a failed CREATE TABLE is only shown.
            ' Index creation and seeding are still attempted afterwards.
            Me.ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, Errors)
            If Errors Is Nothing Then Errors = ""
            If Errors.Trim <> "" Then
                Log = Log & mNL & "Errors: " & mNL & Errors & mNL
                bsMessageBox(Errors, , , "Errors")
            End If
            ' EVENT_ID is indexed because the editor query joins on it. EVENT_NAME gets its own
            ' index as well.
            SQL = "CREATE INDEX FCST_EVENTS_EVID_IDX ON FCST_EVENTS(EVENT_ID)"
            Log = Log & mNL & "Create Index: " & mNL & SQL & mNL
            Me.ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, Errors)
            If Errors Is Nothing Then Errors = ""
            If Errors.Trim <> "" Then
                Log = Log & mNL & "Errors: " & mNL & Errors & mNL
                bsMessageBox(Errors, , , "Errors")
            End If
            SQL = "CREATE INDEX FCST_EVENTS_EVNAME_IDX ON FCST_EVENTS(EVENT_NAME)"
            Log = Log & mNL & "Create Index: " & mNL & SQL & mNL
            Me.ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, Errors)
            If Errors Is Nothing Then Errors = ""
            If Errors.Trim <> "" Then
                Log = Log & mNL & "Errors: " & mNL & Errors & mNL
                bsMessageBox(Errors, , , "Errors")
            End If

            ' Row 0 is the blank "no event" entry that GetEventsDataForEditor's join depends on.
            ' Errors from these two seed inserts are not checked.
            SQL = "INSERT INTO FCST_EVENTS(EVENT_ID, EVENT_NAME, EVENT_DESC) VALUES(0, '', '')"
            Me.ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, Errors)

            SQL = "INSERT INTO FCST_EVENTS(EVENT_ID, EVENT_NAME, EVENT_DESC) VALUES(1, 'Easter', 'Easter Sunday can fall in different months, assigning this event to a particular month in a year tells the system when Easter will fall')"
            Me.ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, Errors)

        Catch ex As Exception
            Log = Log & mNL & "Exception in BuildEventTypesTable: " & mNL & ex.Message
            bsMessageBox(ex.Message, , , "Error")

        Finally

        End Try

		Log = Log & mNL & "----------------------------------------------------------" & mNL

    End Sub

    Public Overloads Function BuildEventTypesInsertStatementTemplate() As String

        Dim ret As String = ""

        ' Only the column list is returned. SaveEventTypes appends a VALUES clause per row, so the
        ' column order here must match the order of the values built there.
        ret = "INSERT INTO FCST_EVENTS(EVENT_ID, EVENT_NAME, EVENT_DESC) "


        Return ret

    End Function

    Public Function GetEventTypesDataForEditor() As DataTable

        Dim SQL As String = ""
        Dim Errors As String = ""
        Dim ret As DataTable = Nothing

        If IsForecastDatabaseOpen() = False Then
            Log = Log & mNL & "Forecast database is not open in " & _
                    "GetEventTypesData()" & mNL
            Throw New System.Exception("Forecast database is not open")
        End If

        ' The EVENT_ID > 0 filter hides the blank row 0 from the editor. EVENT_ID is selected a
        ' second time as PK__EVENT_ID.
        SQL = "SELECT EVENT_ID As EVENT_ID, " & _
                "EVENT_ID As PK__EVENT_ID, " & _
                "EVENT_NAME As EVENT_NAME, " & _
                "EVENT_DESC As EVENT_DESC " & _
                "FROM FCST_EVENTS " & _
                "WHERE EVENT_ID > 0"
        ' Errors are logged and shown in a message box. The returned table may be Nothing when the
        ' query fails.
        ret = Me.ForecastDBI.RunQuery(SQL, 240, Errors)
        If Errors Is Nothing Then Errors = ""
        If Errors.Trim <> "" Then
            Log = Log & mNL & "Errors in GetEventTypesDataForEditor()" & mNL & _
                        "     " & Errors
            bsMessageBox(Errors, , , "Errors")
        End If

        Return ret

    End Function

    Public Function SaveEventTypes(ByVal dt As DataTable) As String

        Dim dr As DataRow = Nothing
        Dim Errors As String = ""
        Dim EventID As Integer = 0
        Dim EventName As String = ""
        Dim EventDesc As String = ""
        Dim SQL As String = ""
        Dim Template As String = ""
        Dim NewEventID As Integer
        Dim NumRecords As Integer = 0
        Dim ret As String = ""

        ' With no table, nothing is deleted or written and no errors are reported.
        If dt Is Nothing Then
            Return ""
        End If

        Template = BuildEventTypesInsertStatementTemplate()

        'Need to get a "next event ID" here so that we can use it on blank event insert/addition
        For Each dr In dt.Rows
            ' The first pass finds the highest existing ID among rows that are not deleted.
            ' Because NewEventID starts at 0, a list of only new rows numbers them from 1.
            If dr.RowState <> DataRowState.Deleted Then
                If IsDBNull(dr("EVENT_ID")) = False Then
                    If dr("EVENT_ID") > NewEventID Then
                        NewEventID = dr("EVENT_ID")
                    End If
                End If
            End If
        Next

        ' New or blank IDs continue after that maximum. For example, existing IDs 1, 2 and 5 plus
        ' two new rows with DBNull and 0 give the new rows 6 and 7. The IDs are written back into
        ' the caller's DataTable.
        For Each dr In dt.Rows
            If dr.RowState <> DataRowState.Deleted Then
                If IsDBNull(dr("EVENT_ID")) Then dr("EVENT_ID") = 0
                If IsDBNull(dr("EVENT_ID")) = False Then
                    ' Only rows with an ID of 0 or less are renumbered. A row whose EVENT_ID is
                    ' DBNull is set to 0 first, so it is renumbered as well.
                    If dr("EVENT_ID") <= 0 Then
                        NewEventID += 1
                        dr("EVENT_ID") = NewEventID
                    End If
                End If
            End If
        Next

        ' The whole table is emptied, including row 0, and then rewritten from dt. Deleted rows
        ' disappear simply by not being reinserted, and row 0 only comes back through
        ' GetEventsDataForEditor's repair.
        SQL = "DELETE FROM FCST_EVENTS"
        NumRecords = Me.ForecastDBI.RunNonQuery(ForecastDB, SQL, 240, Errors)
        If Errors Is Nothing Then Errors = ""
        If Errors.Trim <> "" Then
            ret = ret & mNL & "SQL: " & SQL & mNL
            ret = ret & mNL & "ERROR: " & Errors & mNL
        End If


        For Each dr In dt.Rows
            If dr.RowState <> DataRowState.Deleted Then
                EventID = 0
                EventName = ""
                EventDesc = ""

                If IsDBNull(dr("EVENT_ID")) = False Then
                    EventID = dr("EVENT_ID")
                End If

                If IsDBNull(dr("EVENT_NAME")) = False Then
                    EventName = dr("EVENT_NAME")
                End If

                If IsDBNull(dr("EVENT_DESC")) = False Then
                    EventDesc = dr("EVENT_DESC")
                End If

                ' Rows with a blank name are dropped from the table even though they may have
                ' received a new ID above.
                If EventName.Trim <> "" Then

                    'Create a new SQL statement template for the insert
                    'Build the VALUES(xx, yy, zz) clause
                    'Append the VALUES clause to the statement

                    SQL = Template & " VALUES(" & _
                            EventID.ToString & ", " & _
                            prep(EventName) & ", " & _
                            prep(EventDesc) & ")"
                    NumRecords = Me.ForecastDBI.RunNonQuery(ForecastDB, SQL, 240, Errors)

                    If Errors Is Nothing Then Errors = ""
                    If Errors.Trim <> "" Then
                        ret = ret & mNL & "SQL: " & SQL & mNL
                        ret = ret & mNL & "ERROR: " & Errors & mNL
                    End If

                End If
            End If
        Next

        ' An empty string means no statement reported an error. Otherwise each failing SQL
        ' statement is listed with its error text.
        Return ret

    End Function

#End Region

End Class
