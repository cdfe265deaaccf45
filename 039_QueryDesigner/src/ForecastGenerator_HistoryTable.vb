' Turns a forecast definition's staging table (Def.Id & "_STAGING"), whose rows carry a Julian
' bucket number in BSDP_JUL_DATE_GROUPING, into a history table (Def.Id & "_HISTORY") with one row
' per group-field combination and four measure columns per bucket. The set of distinct buckets
' read from staging drives every column list here, and BuildHistoryTable,
' BuildHistoryInsertStatementTemplate, GetAllHistoryDataFields and BuildStagingPivotQuery each
' fetch it again, so staging must not change between building the table and filling it. All
' methods share Def, ForecastDB and ForecastDBI, and each appends its progress to the shared Log
' string. RebuildHistoryTable drops the table and then calls BuildHistoryTable, which logs the
' date groupings before creating anything; GetHorizonDates looks past the last staged bucket into
' the calendar table.
Imports BeldeTia
Imports BrasaZa.DatabaseClasses
Imports BrasaZa
Imports System.Data.Common
Imports System.Data.SqlClient

Partial Public Class ForecastGenerator
    ' Forecast definition object


#Region "Methods - History Table ----------------------------------------------------------------------"

    ' Logs a summary of the unique source data dates and corresponding bucket groupings
    Sub LogSourceDateGroups()
        Dim SQL As String = ""
        Dim uniquedates As ArrayList
        Dim rdr As DbDataReader = Nothing
        Dim cmd As DbCommand = Nothing
        Dim errs As String = ""
        Dim DateGroup As Integer = 0
        Dim DateString As String = ""
        Dim sResult As String = ""
        Dim SourceDateString As String = ""
        Dim dupDates As Integer = 0
        Dim SourceDate As Date
        Dim DateGroupHash As New Hashtable
        Dim DateGroupStatus As String = ""

        ' Every exception in this method is swallowed, so it only ever writes to Log and never
        ' stops its caller.
        Log &= vbCrLf & "----------------------------------------------------------" & vbCrLf

        ' Log the unique dates / buckets
        sResult = "DATE GROUPINGS: (by: " & Def.GroupedIntoType.ToString & ")" & vbCrLf & "---------------------------------" & vbCrLf

        Try

            ' Lists each distinct pairing of source date and bucket, ordered by date, so several
            ' source dates that fall into one weekly or monthly bucket show up as consecutive rows
            ' sharing one BSDP_JUL_DATE_GROUPING value.
            SQL = "SELECT " & Def.DateField & ",BSDP_JUL_DATE_GROUPING from " & Def.Id & "_STAGING " & _
                       "GROUP BY " & Def.DateField & ", BSDP_JUL_DATE_GROUPING " & _
                       "ORDER BY " & Def.DateField & ", BSDP_JUL_DATE_GROUPING"

            cmd = ForecastDB.CreateCommand

            rdr = ForecastDBI.RunQuery(ForecastDB, cmd, SQL, 1800, errs)

            If rdr IsNot Nothing Then
                While rdr.Read

                    ' Create a string representation of the date group
                    DateGroup = 0
                    ' Reset for each row so that a NULL column prints as "NULL" instead of the
                    ' previous row's value; DateGroup falls back to 0 for the Julian conversion
                    ' below.
                    DateString = "NULL"
                    SourceDateString = "NULL"

                    If Not IsDBNull(rdr("BSDP_JUL_DATE_GROUPING")) Then
                        DateGroup = CInt(rdr("BSDP_JUL_DATE_GROUPING"))
                        DateString = DateGroup.ToString
                    End If

                    If Not IsDBNull(rdr(Def.DateField)) Then
                        SourceDate = CDate(rdr(Def.DateField))
                        SourceDateString = SourceDate.ToShortDateString
                    End If

                    If DateString Is Nothing Then DateString = ""
                    If SourceDateString Is Nothing Then SourceDateString = ""

                    DateGroupStatus = ""

                    ' The Hashtable indexer returns Nothing for an unseen key, so the first row of
                    ' each bucket registers it and every later row of the same bucket is flagged
                    ' and counted. Example: weekly buckets with source dates on three days of one
                    ' week give one plain line and two "(duplicated)" lines, adding 2 to dupDates.
                    If (DateGroupHash(DateString) Is Nothing) Then
                        DateGroupHash.Add(DateString, DateString)
                        DateGroupStatus = ""
                    Else
                        DateGroupStatus = " (duplicated)"
                        dupDates += 1
                    End If

                    ' Each line shows the source date, the raw bucket number and that bucket
                    ' converted back to a calendar date.
                    sResult &= SourceDateString & vbTab & vbTab & DateString & "  (" & JulianToDateTime(DateGroup).ToShortDateString & ")" & DateGroupStatus & mNL

                End While
            End If

        Catch ex As Exception

        Finally

            ' Runs in Finally so that whatever lines were built before a failure still reach the
            ' log.
            Log &= mNL & sResult & mNL

            If rdr IsNot Nothing Then
                rdr.Close()
                rdr = Nothing
            End If

            If cmd IsNot Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If

        End Try

        ' ALSO log the unique date groups found in the STAGING table
        Try

            ' This is a separate guarded step: if fetching the unique buckets fails, the groupings
            ' above are already logged and only this summary is lost.
            uniquedates = GetUniqueDateGroupsFromStaging()

            If uniquedates IsNot Nothing Then
                Log &= "--------------------------" & vbCrLf
                Log &= "UNIQUE DATE BUCKETS: " & uniquedates.Count.ToString & mNL
                ' dupDates equals the number of listed rows minus the number of distinct buckets
                ' among them, that is, the source dates that merge into an earlier bucket.
                Log &= "Duplicate dates that will be rolled up into one bucket: " & dupDates.ToString
            End If

        Catch ex As Exception

        End Try

        Log &= vbCrLf & "----------------------------------------------------------" & vbCrLf

    End Sub

    ''' <summary>
    ''' Returns up to Def.Horizon future bucket values, as strings, from the calendar table: the
    ''' buckets that come after the latest bucket present in staging. It returns an empty list when
    ''' staging has no bucket or when the first query fails.
    ''' </summary>
    Private Function GetHorizonDates() As ArrayList
        Dim SQL As String = ""
        Dim arr As New ArrayList
        Dim rdr As DbDataReader = Nothing
        Dim cmd As DbCommand = Nothing
        Dim sLog As String = ""
        Dim iDatesFound As Integer = 0
        Dim sResult As String = ""
        Dim MaxDate As String = ""
        Dim sDepDateField As String = ""
        Dim iRecCount As Integer = 0
        Dim DDG As String = ""

        Try

            ' Retrieve the max Date from STAGING - there will be no dates for the Horizon beyond that
            SQL = "select MAX(BSDP_JUL_DATE_GROUPING) AS ""MAXDATE"" from " & Def.Id & "_STAGING"

            cmd = ForecastDB.CreateCommand

            rdr = ForecastDBI.RunQuery(ForecastDB, cmd, SQL, 1800, sLog)

            If rdr IsNot Nothing Then
                While rdr.Read
                    If Not IsDBNull(rdr("MAXDATE")) Then
                        ' Because the query is an aggregate, it yields a single row; MaxDate stays
                        ' empty if the table is empty or the value is NULL.
                        MaxDate = rdr("MAXDATE").ToString
                    End If
                End While
            End If

        Catch ex As Exception

            Log &= vbCrLf & "Exception in GetHorizonDates()" & vbCrLf & "     " & ex.Message & mNL

        Finally

            If rdr IsNot Nothing Then
                rdr.Close()
                rdr = Nothing
            End If

            If cmd IsNot Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If

        End Try

        Try

            ' Picks the calendar column that holds the bucket key for the definition's grouping,
            ' so the results use the same Julian bucket numbering that staging stores in
            ' BSDP_JUL_DATE_GROUPING.
            Select Case Def.GroupedIntoType
                Case ForecastDefinition.GroupedIntoTypes.DailyBuckets
                    sDepDateField = "JULIAN_DATE"
                Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                    sDepDateField = "JUL_WEEK_BEGIN_DT"
                Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
                    sDepDateField = "JUL_FIRST_DAY_OF_MONTH"
                Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                    sDepDateField = "JUL_FIRST_DAY_OF_QUARTER"
                Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
                    sDepDateField = "JUL_FIRST_DAY_OF_YEAR"
            End Select

            ' The reader and command of the first query are already closed by the Finally above,
            ' so the same variables can be reused for the second query.
            If MaxDate.Trim = "" Then
                Log &= vbCrLf & "No maximum date group found in STAGING in GetHorizonDates()" & vbCrLf & "     " & sLog & mNL
                Return arr
            End If

            ' Selects distinct bucket values strictly greater than the staged maximum, in
            ' ascending order. Example: weekly grouping with a maximum of 2454317 gives the
            ' following week-begin Julian values in order. MaxDate is concatenated into the SQL as
            ' a number literal.
            SQL = "select " & sDepDateField & " AS ""DATEGROUP"" from calendar where " & sDepDateField & " > " & MaxDate & " GROUP BY " & sDepDateField & " ORDER BY " & sDepDateField

            cmd = ForecastDB.CreateCommand

            rdr = ForecastDBI.RunQuery(ForecastDB, cmd, SQL, 1800, sLog)

            If rdr IsNot Nothing Then
                iRecCount = 0
                While rdr.Read
                    If Not IsDBNull(rdr("DATEGROUP")) Then
                        DDG = rdr("DATEGROUP").ToString
                    End If
                    ' A NULL DATEGROUP still adds an entry, reusing the previous value, or an
                    ' empty string on the first row.
                    arr.Add(DDG)
                    iRecCount += 1
                    ' The limit is checked after adding, so at least one date is returned whenever
                    ' the calendar has a later bucket, even when Horizon is 0 or negative. With
                    ' Horizon 3 the loop stops after the third row.
                    If iRecCount >= Def.Horizon Then
                        Exit While
                    End If
                End While
            End If

        Catch ex As Exception

        Finally
            If rdr IsNot Nothing Then
                rdr.Close()
                rdr = Nothing
            End If

            If cmd IsNot Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If

        End Try
        Return arr
    End Function

    ''' <summary>
    ''' Builds, but does not run, a SELECT that pivots staging rows into one row per group-field
    ''' combination, with four aggregate columns per bucket. SampleSize is set to the number of
    ''' buckets. If the bucket list cannot be read, the exception is logged and an empty string is
    ''' returned, since sql is still empty at that point.
    ''' </summary>
    Function BuildStagingPivotQuery(ByVal WHEREClause As String, ByRef SampleSize As Integer) As String
        Dim sql As String = ""
        Dim uniquedates As ArrayList = Nothing
        Dim DateGroup As String = ""
        Dim fld As String = ""
        Dim IsFirst As Boolean = True
        Dim Comma As String = ""
        Dim NumGroupFields As Integer = 0
        Dim UOMClause As String = ""
        Dim NL As String = Chr(13) & Chr(10)
        Dim BlockID As Integer = 0
        Dim GroupByClauses As New ArrayList
        Dim Formula As String = ""

        Try

            uniquedates = GetUniqueDateGroupsFromStaging()
            SampleSize = uniquedates.Count

            ' Group fields come first, in Def.GroupFields order, one per line.
            sql = "SELECT "

            ' Add group fields
            For Each fld In Def.GroupFields
                If IsFirst Then
                    IsFirst = False
                    Comma = ""
                Else
                    Comma = ","
                End If

                sql &= Comma & fld & NL
            Next
            ' With a single group field the loop leaves Comma empty, so it is forced to "," here;
            ' with more fields it is already ",". Every measure column below is prefixed with this
            ' separator.
            If Def.GroupFields.Count = 1 Then Comma = ","

            ' Add aggregated measures
            If Def.SalesUnitsField Is Nothing Then Def.SalesUnitsField = ""
            ' Normalises the measure field names on Def itself, so the change persists after this
            ' call. An empty units field means no units, while dollars and cost use the marker
            ' "None" when absent.
            If Def.SalesDollarsField Is Nothing Then Def.SalesDollarsField = "None"
            If Def.SalesCostField Is Nothing Then Def.SalesCostField = "None"
            If Def.SalesDollarsField.Trim = "" Then Def.SalesDollarsField = "None"
            If Def.SalesCostField.Trim = "" Then Def.SalesCostField = "None"

            ' BlockID numbers the buckets 1, 2, 3 and so on, in the order of the unique bucket
            ' list. Each pivot column alias uses that number rather than the bucket value.
            BlockID = 0
            For Each DateGroup In uniquedates
                BlockID += 1

                ' Units
                '       SUM(CASE WHEN DATE_FLD=2454317 THEN SLS_UNITS ELSE 0 END) AS [H2454317_UNITS],
                If Def.SalesUnitsField.Trim <> "" Then
                    ' Example: bucket 2454317 as the first block, with units field SLS_UNITS,
                    ' gives "SUM(CASE WHEN BSDP_JUL_DATE_GROUPING = 2454317 THEN SLS_UNITS ELSE 0
                    ' END) AS h1_Units".
                    sql &= Comma & "SUM(CASE WHEN BSDP_JUL_DATE_GROUPING = " & DateGroup & " THEN " & Def.SalesUnitsField & " ELSE 0 END) AS h" & BlockID.ToString & "_Units" & NL
                Else
                    ' An absent measure still produces a column of zeros, so each bucket always
                    ' contributes exactly four columns, in the order Units, Dollars, Cost, Margin.
                    sql &= Comma & "SUM(CASE WHEN BSDP_JUL_DATE_GROUPING = " & DateGroup & " THEN 0 ELSE 0 END) AS h" & BlockID.ToString & "_Units" & NL
                End If

                ' Dollars
                '       SUM(CASE WHEN DATE_FLD=2454317  THEN TTL_DLRS ELSE 0 END) AS H2454317_Dollars,
                If Def.SalesDollarsField.Trim <> "None" Then
                    sql &= Comma & "SUM(CASE WHEN BSDP_JUL_DATE_GROUPING = " & DateGroup & " THEN " & Def.SalesDollarsField & " ELSE 0 END) AS h" & BlockID.ToString & "_Dollars" & NL
                Else
                    sql &= Comma & "SUM(CASE WHEN BSDP_JUL_DATE_GROUPING = " & DateGroup & " THEN 0 ELSE 0 END) AS h" & BlockID.ToString & "_Dollars" & NL
                End If

                ' Cost
                '       AVG(CASE WHEN DATE_FLD=2454317 THEN TTL_COST ELSE 0 END) AS [H2454317_COST],
                If Def.SalesCostField.Trim <> "None" Then
                    ' Cost is averaged across the rows of the group rather than summed.
                    sql &= Comma & "AVG(CASE WHEN BSDP_JUL_DATE_GROUPING = " & DateGroup & " THEN " & Def.SalesCostField & " ELSE 0 END) AS h" & BlockID.ToString & "_Cost" & NL
                Else
                    sql &= Comma & "AVG(CASE WHEN BSDP_JUL_DATE_GROUPING = " & DateGroup & " THEN 0 ELSE 0 END) AS h" & BlockID.ToString & "_Cost" & NL
                End If

                ' Margin
                '       AVG(CASE WHEN DATE_FLD=2454317 THEN (TTL_DLRS - TTL_COST) / CASE WHEN TTL_DLRS = 0 THEN NULL ELSE TTL_DLRS END ELSE 0 END) AS H13_MARGIN_VALUE
                If Def.SalesCostField.Trim <> "None" And Def.SalesDollarsField.Trim <> "None" Then
                    ' Margin is (dollars - cost) / dollars. The inner CASE turns a zero dollar
                    ' value into NULL, so the division yields NULL instead of a divide-by-zero
                    ' error. Example: dollars 200 and cost 150 give 0.25. This formula is built
                    ' only when both the dollars and cost fields exist.
                    Formula = "(" & Def.SalesDollarsField & " - " & Def.SalesCostField & ") / CASE WHEN " & Def.SalesDollarsField & " = 0 THEN NULL ELSE " & Def.SalesDollarsField & " END "
                    sql &= Comma & "AVG(CASE WHEN BSDP_JUL_DATE_GROUPING = " & DateGroup & " THEN " & Formula & " ELSE 0 END) AS h" & BlockID.ToString & "_Margin" & NL
                Else
                    sql &= Comma & "AVG(CASE WHEN BSDP_JUL_DATE_GROUPING = " & DateGroup & " THEN 0 ELSE 0 END) AS h" & BlockID.ToString & "_Margin" & NL
                End If

            Next

            ' Add the FROM CLAUSE
            sql &= " FROM " & Def.Id & "_STAGING " & NL

            ' Add the WHERE clause - if there is one to add
            If WHEREClause Is Nothing Then WHEREClause = ""
            ' The clause is appended verbatim, so the caller must include the WHERE keyword
            ' itself.
            If WHEREClause.Trim <> "" Then
                sql &= WHEREClause & NL
            End If

            ' Add the GROUP BY
            sql &= " GROUP BY "

            ' GROUP BY repeats the group fields in the same order as the select list, because the
            ' database requires it for the non-aggregated columns.
            IsFirst = True
            Comma = ""

            For Each fld In Def.GroupFields
                If IsFirst Then
                    IsFirst = False
                    Comma = ""
                Else
                    Comma = ","
                End If

                sql &= Comma & fld & NL
            Next
            If Def.GroupFields.Count = 1 Then Comma = ","

            ' The finished statement is only logged here; the caller runs it.
            Log = Log & vbCrLf & "Generated in BuildStagingPivotQuery()" & vbCrLf & sql

        Catch ex As Exception
            Log = Log & vbCrLf & "Exception in BuildStagingPivotQuery()" & vbCrLf & "     " & ex.Message
        Finally

        End Try

        Log &= vbCrLf & "----------------------------------------------------------" & vbCrLf

        Return sql
    End Function

    ' Drops the history table then re-creates it from scratch
    Sub RebuildHistoryTable()

        Dim SQL As String = ""
        Dim errs As String = ""
        Dim rslt As String = ""

        ' A missing definition exits quietly, while a closed database throws to the caller because
        ' this check sits outside the Try.
        If Def Is Nothing Then Exit Sub
        If Not IsForecastDatabaseOpen() Then
            Log &= vbCrLf & "Forecast database is not open in RebuildHistoryTable()" & vbCrLf
            Throw New Exception("Forecast database is not open")
        End If

        Try

            If ForecastDBI.DoesTableExist(Def.Id & "_HISTORY") Then
                SQL = "DROP TABLE " & Def.Id & "_HISTORY"
                Log &= vbCrLf & "Executing in RebuildHistoryTable: " & SQL & mNL
                ' RunNonQuery reports problems through errs; they are shown to the user, but the
                ' rebuild still continues into BuildHistoryTable.
                ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, errs)
                If errs Is Nothing Then errs = ""
                If errs.Trim <> "" Then
                    Log &= vbCrLf & "Errors: " & errs & mNL
                    NorteVo.Globals.bsMessageBox(errs, 0, 0, "Errors")
                End If
            End If

            ' Recreates the table from the current staging buckets, so the column set follows
            ' whatever staging holds at this moment.
            BuildHistoryTable()

        Catch ex As Exception

            ' Failures are logged and shown in a message box, not rethrown, so the caller can only
            ' tell a failed rebuild from a good one through Log.
            Log &= vbCrLf & "Exception in RebuildHistoryTable()" & vbCrLf & "     " & ex.Message
            NorteVo.Globals.bsMessageBox(ex.Message, 0, 0, "Error")

        End Try

        Log &= vbCrLf & "----------------------------------------------------------" & vbCrLf

    End Sub

    Sub DropHistoryTable()

        Dim SQL As String = ""
        Dim errs As String = ""

        ' Uses the same guards as RebuildHistoryTable; dropping a table that does not exist does
        ' nothing.
        If Def Is Nothing Then Exit Sub
        If Not IsForecastDatabaseOpen() Then
            Log &= vbCrLf & "Forecast database is not open in DropHistoryTable()" & vbCrLf
            Throw New Exception("Forecast database is not open")
        End If

        Try

            If ForecastDBI.DoesTableExist(Def.Id & "_HISTORY") Then
                SQL = "DROP TABLE " & Def.Id & "_HISTORY"
                Log &= vbCrLf & "Executing: " & SQL & " in DropHistoryTable()" & vbCrLf
                ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, errs)
                If errs Is Nothing Then errs = ""
                If errs.Trim <> "" Then
                    Log &= vbCrLf & "[DropHistoryTable]: " & errs
                    NorteVo.Globals.bsMessageBox(errs, 0, 0, "Errors")
                End If
            End If

        Catch ex As Exception

            Log &= vbCrLf & "Exception in DropHistoryTable: " & vbCrLf & ex.Message & mNL
            NorteVo.Globals.bsMessageBox(ex.Message, 0, 0, "Error")

        End Try

        Log &= vbCrLf & "----------------------------------------------------------" & vbCrLf

    End Sub

    ' Returns an array list of ALL history data field names, each containing four pieces of data
    ' Units, Dollars, Cost, Margin
    Public Function GetAllHistoryDataFields() As ArrayList
        Dim uniquedates As ArrayList = Nothing
        Dim DateGroup As String = ""
        Dim arr As ArrayList
        Dim BlockID As Integer = 0

        arr = New ArrayList
        ' Names are built from the bucket value itself, four per bucket in the order Units,
        ' Dollars, Cost, Margin. Example: buckets 2454317 and 2454324 give H2454317_Units,
        ' H2454317_Dollars, H2454317_Cost and H2454317_Margin, then the same four for 2454324. A
        ' Nothing bucket list yields an empty list.
        uniquedates = GetUniqueDateGroupsFromStaging()
        If uniquedates IsNot Nothing Then
            BlockID = 0
            For Each DateGroup In uniquedates
                BlockID += 1
                arr.Add("H" & DateGroup & "_Units")
                arr.Add("H" & DateGroup & "_Dollars")
                arr.Add("H" & DateGroup & "_Cost")
                arr.Add("H" & DateGroup & "_Margin")
            Next
        End If

        If arr Is Nothing Then
            arr = New ArrayList
        End If

        Return arr
    End Function

    ' Same as above, but only adds the field names relating to the specific measure indicated by the
    ' MeasureShownIn parameter.
    Public Function GetHistoryDataFieldsForSingleMeasure(ByVal MeasureShownIn As String) As ArrayList
        Dim uniquedates As ArrayList = Nothing
        Dim DateGroup As String = ""
        Dim arr As ArrayList
        Dim BlockID As Integer = 0

        arr = New ArrayList
        uniquedates = GetUniqueDateGroupsFromStaging()
        If uniquedates IsNot Nothing Then
            BlockID = 0
            For Each DateGroup In uniquedates
                BlockID += 1

                ' Only the exact strings "Units", "Dollars" and "Margin %" add a name, and each
                ' bucket adds at most one. "Cost" or any other value leaves the list empty.
                Select Case MeasureShownIn
                    Case "Units"
                        arr.Add("H" & DateGroup & "_Units")
                    Case "Dollars"
                        arr.Add("H" & DateGroup & "_Dollars")
                    Case "Margin %"
                        arr.Add("H" & DateGroup & "_Margin")
                End Select

            Next
        End If

        If arr Is Nothing Then
            arr = New ArrayList
        End If

        Return arr
    End Function

    Sub BuildHistoryTable()

        Dim SQL As String = ""
        Dim fld As String = ""
        Dim fs As DBInstance.DatabaseClasses.FileStructure
        Dim fsc As DBInstance.DatabaseClasses.FileStructureCollection
        Dim BlockID As Integer = 0
        Dim NumGroupFields As Integer = 0

        Dim NL As String = Chr(13) & Chr(10)
        Dim errs As String = ""
        Dim rslt As String = ""
        Dim uniquedates As ArrayList = Nothing
        Dim e As String = ""


        ' Creates the history table for row-based definitions only; for any other pivot type no
        ' table is created.
        If Def Is Nothing Then Exit Sub
        If Not IsForecastDatabaseOpen() Then
            Log &= vbCrLf & "Forecast database is not open in BuildHistoryTable()" & vbCrLf
            Throw New Exception("Forecast database is not open")
        End If

        Try
            ' Logging the groupings is best-effort and cannot stop the build.
            LogSourceDateGroups()
        Catch ex As Exception

        End Try

        Try

            'Begin to create the SQL to create the history table.
            SQL = "CREATE TABLE " & Def.Id & "_HISTORY (" & NL

            If Def.DataPivotType = ForecastDefinition.DataPivotTypes.RowBased Then
                fsc = ForecastDBI.GetTableSchema(Def.Id & "_STAGING")

                ' Create the GROUP/ROLLUP fields for the history table using the actual
                ' structure/description from the STAGING table
                For Each fld In Def.GroupFields
                    ' Each group column copies its definition from the staging schema for the
                    ' current connection type, so its type and size match the staging data being
                    ' rolled up.
                    fs = fsc.ItemData(fld)
                    SQL &= "     " & fs.GetCreateTableDefinition(ForecastDbConnectionObject.ConnectionType) & "," & NL
                Next

                ' Create a separate column for each date rollup, for each measure
                ' Four columns will be added for each date rollup, one with the measure values,
                ' and with naming convention of H[RollupDate]_Units, H[RollupDate]_Dollars,
                ' H[RollupDate]_Cost, H[RollupDate]_Margin

                ' Get the unique dates/rollups found in the STAGING table
                uniquedates = GetUniqueDateGroupsFromStaging()


                ' Data columns are named from bucket values through GetAllHistoryDataFields; the
                ' INSERT template uses the same method, so both list the columns in the same
                ' order.
                Dim arrDataFields As ArrayList = GetAllHistoryDataFields()


                BlockID = 0
                For Each fld In arrDataFields
                    BlockID += 1
                    ' Each measure column is DECIMAL(16,4). The trailing comma is always valid
                    ' because RECORD_ID follows as the last column.
                    SQL &= "      " & fld & "   DECIMAL(16,4)," & NL
                Next


                ' Finallly, the key field
                SQL &= "     RECORD_ID      INTEGER" & NL

                ' Add the closing parentheses
                SQL &= ")"

                Log &= vbCrLf & "Executing in BuildHistoryTable: " & vbCrLf & SQL
                ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, errs)
                If errs Is Nothing Then errs = ""
                If errs.Trim <> "" Then
                    Log &= vbCrLf & "Errors: in BuildHistoryTable: " & vbCrLf & "     " & errs
                    ' A CREATE failure is turned into an exception, so the Catch below reports it
                    ' and the index steps are skipped.
                    Throw New Exception(errs)
                End If


                ' Create some useful indexes
                Try
                    ' Index creation is best-effort: errors in errs are not checked and exceptions
                    ' are ignored, so a table without indexes still counts as built.
                    SQL = "CREATE INDEX " & Def.Id & "_HISTORY_GRP_IDX ON " & Def.Id & "_HISTORY(" & GetGroupFieldsForSQL() & ")"
                    ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, errs)
                Catch ex As Exception

                End Try

                Try
                    SQL = "CREATE INDEX " & Def.Id & "_HISTORY_ID_IDX ON " & Def.Id & "_HISTORY(RECORD_ID)"
                    ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, errs)
                Catch ex As Exception

                End Try

            End If

        Catch ex As Exception

            ' Errors are shown to the user and not rethrown.
            Log &= vbCrLf & "Exception in BuildHistoryTable: " & vbCrLf & ex.Message
            NorteVo.Globals.bsMessageBox(ex.Message, 0, 0, "Error")

        Finally

        End Try

        Log &= vbCrLf & "----------------------------------------------------------" & vbCrLf

    End Sub

    ' Creates a SQL INSERT statement - built with PARAMETERIZED values (e.g. "@p1, @p2, @p3...etc") for the 
    ' forecast history table.
    Function BuildHistoryInsertStatementTemplate() As String
        Dim SQL As String = ""
        Dim fld As String = ""
        Dim fs As DBInstance.DatabaseClasses.FileStructure
        Dim fsc As DBInstance.DatabaseClasses.FileStructureCollection
        Dim BlockID As Integer = 0
        Dim NumGroupFields As Integer = 0

        Dim NL As String = Chr(13) & Chr(10)
        Dim errs As String = ""
        Dim rslt As String = ""
        Dim IsFirst As Boolean = True
        Dim Comma As String = ""
        Dim e As String = ""
        Dim uniquedates As New ArrayList
        Dim arrDataFields As ArrayList

        ' Builds the column list of an INSERT into the history table, in the same order as the
        ' CREATE TABLE in BuildHistoryTable: group fields, then four columns per bucket, then
        ' RECORD_ID. Values must be supplied in that same order.
        If Def Is Nothing Then Return ""
        If Not IsForecastDatabaseOpen() Then
            Log &= vbCrLf & "Forecast database is not open in BuildHistoryInsertStatementTemplate()" & vbCrLf
            Throw New Exception("Forecast database is not open")
        End If

        Try

            'Begin to create the SQL to create the history table.
            SQL = "INSERT INTO  " & Def.Id & "_HISTORY (" & NL

            If Def.DataPivotType = ForecastDefinition.DataPivotTypes.RowBased Then
                fsc = ForecastDBI.GetTableSchema(Def.Id & "_STAGING")

                ' Create the GROUP/ROLLUP fields for the history table using the actual
                ' structure/description from the STAGING table
                For Each fld In Def.GroupFields
                    If IsFirst Then
                        Comma = ""
                        IsFirst = False
                    Else
                        Comma = "     ,"
                    End If
                    fs = fsc.ItemData(fld)
                    ' Uses the plain column name from the staging schema, which matches the name
                    ' the column was given when the table was created.
                    SQL &= Comma & fs.SimpleColumnName & NL
                Next

                ' The data columns reuse whatever separator the group loop left behind: "     ,"
                ' after two or more group fields, or "," when there is exactly one.
                If Def.GroupFields.Count = 1 Then Comma = ","

                ' Create a separate column for each date rollup, for each measure
                ' Four columns will be added for each date rollup, one with the measure values,
                ' and with naming convention of H[RollupDate]_Units, H[RollupDate]_Dollars,
                ' H[RollupDate]_Cost, H[RollupDate]_Margin

                ' Get the unique dates/rollups found in the STAGING table
                arrDataFields = GetAllHistoryDataFields()

                BlockID = 0
                For Each fld In arrDataFields
                    BlockID += 1
                    SQL &= Comma & fld & NL
                Next


                ' Finallly, the key field
                SQL &= Comma & "RECORD_ID" & NL

                ' Add the closing parentheses
                SQL &= ")"

                ' The statement is logged and returned for the caller to complete and run.
                Log &= vbCrLf & "Generated in BuildHistoryInsertStatementTemplate()" & vbCrLf & "     " & SQL & mNL

            End If

        Catch ex As Exception

            Log &= vbCrLf & "Exception in BuildHistoryInsertStatementTemplate()" & vbCrLf & "     " & ex.Message & mNL
            NorteVo.Globals.bsMessageBox(ex.Message, 0, 0, "Error")

        Finally

        End Try

        Log &= vbCrLf & "----------------------------------------------------------" & vbCrLf

        Return SQL

    End Function

#End Region

End Class
