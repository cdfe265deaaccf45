' Loads a forecast's <Id>_STAGING table from one of two sources: a SQL statement run against a
' local database connection, or a query built from a query document and run through the BlueSky
' web service. Both loaders follow the same path. They validate or prepare the source, count its
' rows for progress, empty staging, and turn each source row into INSERT text. They append a
' date-group key from BuildDateLookup and send the rows in batches of RowsPerTransaction through
' ForecastDBI.RunNonQuery. GetUniqueDateGroupsFromStaging reads back the distinct group keys that
' a load wrote.
Imports System.Text

Partial Public Class ForecastGenerator

#Region "Declares"

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Runs Def.LDS.SQLStatement on the connection described by Def.LDS.ConnObject and streams the
    ''' rows into staging, reporting progress through bw. Errors are logged, then shown in a message
    ''' box rather than raised to the caller.
    ''' </summary>
    Public Sub LoadStagingFromLocal(ByRef bw As System.ComponentModel.BackgroundWorker)

        Dim dbi As BrasaZa.DatabaseClasses.DBInstance = Nothing
        Dim src_db As Common.DbConnection = Nothing
        Dim src_cmd As Common.DbCommand = Nothing
        Dim src_r As Common.DbDataReader = Nothing
        Dim Sql As String = ""
        Dim CS As String = ""

        Dim InsertTemplate As String = ""

        Dim Err As String = ""
        Dim SourceCount As Integer = 0
        Dim ProcessCount As Integer = 0

        Dim PercentDone As Integer = 0
        Dim ErrorString As String = ""

        Dim FS As DBInstance.DatabaseClasses.FileStructure = Nothing
        Dim FSC As DBInstance.DatabaseClasses.FileStructureCollection = Nothing
        Dim FieldValue As String = ""
        Dim DateValue As Date = Nothing
        Dim SourceRowCount As Integer = 0
        Dim T_Sql As New StringBuilder
        Dim RowBuilder As New StringBuilder
        Dim FirstRow, FirstTime As Boolean
        Dim u As String = ""
        Dim RowsPerTransaction As Integer = ROWS_PER_TRANS_DEFAULT
        Dim Records As Integer = 0
        Dim InsertCount As Integer = 0
        Dim DateLookup As Hashtable = Nothing
        Dim Key As String = ""
        Dim AC As ForecastAppConfig = Nothing

        ' Built once per load. Each non-SQLite INSERT, and the first row of each SQLite batch,
        ' starts with this template, so its column order must match the order of FSC plus the
        ' trailing date-group value.
        InsertTemplate = BuildStagingInsertTemplate(FSC)

        ' A connection setting of zero or less falls back to ROWS_PER_TRANS_DEFAULT, so the batch
        ' test below never compares against a non-positive size.
        RowsPerTransaction = Me.ForecastDbConnectionObject.DefaultRowsPerTransaction
        If RowsPerTransaction <= 0 Then RowsPerTransaction = ROWS_PER_TRANS_DEFAULT


        Log = Log & vbNewLine & "RowsPerTransaction in LoadStagingFromLocal(): " & RowsPerTransaction.ToString & vbNewLine


        'here - get info from arjdef/ldsdef
        Sql = Def.LDS.SQLStatement


        ' With no source statement the method returns before any connection is opened, and staging
        ' is left untouched.
        If Sql Is Nothing OrElse Sql.Trim = "" Then Exit Sub

        CS = Def.LDS.ConnObject.BuildConnectString()


        ' The outer Try shows any failure to the user and always closes dbi. The inner Try blocks
        ' below handle the reader and command for each query.
        Try
            'Opens the source database
            bw.ReportProgress(0, New GenerationState("Opening the Source Database...", 30, -1))
            dbi = New BrasaZa.DatabaseClasses.DBInstance(CS, Def.LDS.ConnObject.ConnectionType)
            dbi.Connect()
            src_db = dbi.DBConnectionObject

            'run the record count query
            Try
                ' The count is used only for progress text and percentages. A failure here is
                ' swallowed and SourceRowCount stays 0, which turns off the percentage calculation
                ' but not the load.
                bw.ReportProgress(0, New GenerationState("Getting Record Counts...", 70, -1))
                src_cmd = src_db.CreateCommand
                ' The source statement is wrapped as a derived table aliased "a", so any SELECT
                ' can be counted without being parsed. The count query gets 1800 seconds, and the
                ' main read below gets 7200.
                src_cmd.CommandText = "SELECT COUNT(*) as ROWCOUNTER FROM (" & Sql & ") a"
                src_cmd.CommandTimeout = 1800
                src_r = src_cmd.ExecuteReader
                ' A null count is treated as zero rows.
                If src_r.Read Then
                    If Not IsDBNull(src_r("ROWCOUNTER")) Then
                        SourceRowCount = CInt(src_r("ROWCOUNTER"))
                    Else
                        SourceRowCount = 0
                    End If
                End If
            Catch ex As Exception


            Finally
                If src_r IsNot Nothing Then
                    src_r.Close()
                    src_r = Nothing
                End If
                If src_cmd IsNot Nothing Then
                    src_cmd.Dispose()
                    src_cmd = Nothing
                End If


            End Try

            'Loads Staging from the Source database
            Log = Log & vbNewLine & "Source record count in LoadStagingFromLocal(): " & SourceRowCount.ToString & vbNewLine


            Try
                bw.ReportProgress(0, New GenerationState("Loading Data...", 0, -1))

                src_cmd = src_db.CreateCommand
                src_cmd.CommandText = Sql
                src_cmd.CommandTimeout = 7200
                src_r = src_cmd.ExecuteReader

                If Not src_r Is Nothing Then
                    Try
                        ' Staging is emptied only after the source query has returned a reader, so
                        ' a source query that fails leaves the previous staging rows in place.
                        ' A failed delete aborts the load.
                        ForecastDBI.RunNonQuery(ForecastDB, "DELETE FROM " & Def.Id & "_STAGING", 1800, ErrorString)
                        If ErrorString IsNot Nothing AndAlso ErrorString.Trim <> "" Then Throw New Exception(ErrorString)
                    Catch ex As Exception
                        Throw

                    End Try


                    ' Maps yyyyMMdd date text to the group key for Def.GroupedIntoType. It is
                    ' built once, so each row costs only a hash lookup and no CALENDAR query.
                    DateLookup = Me.BuildDateLookup()

                    FirstTime = True 'first time of entrance
                    InsertCount = 0
                    While src_r.Read
                        ' On cancel, control jumps past the loop and the final flush. Batches
                        ' already sent stay in staging, and unsent rows in T_Sql are dropped.
                        If bw.CancellationPending Then GoTo far2

                        FirstRow = True 'first record on line
                        For Each FS In FSC
                            ' The grouping column is part of FSC but is not read from the source.
                            ' Its value is appended after the loop from DateLookup, as the last
                            ' value in the row.
                            If FS.SimpleColumnName.ToUpper = "BSDP_JUL_DATE_GROUPING" Then Continue For

                            ' A null source value is replaced by the column's mapped default
                            ' before any date conversion or quoting.
                            If IsDBNull(src_r(FS.SimpleColumnName)) Then
                                FieldValue = FS.MapToDefaultValue
                            Else
                                FieldValue = src_r(FS.SimpleColumnName).ToString()
                            End If


                            ' Date columns are parsed from their text and rewritten in the
                            ' forecast database's DefaultDateFormat, upper-cased. A format with
                            ' month names therefore yields upper-case month abbreviations.
                            If FS.IsDateType = True Then
                                DateValue = CDate(FieldValue.Trim)
                                FieldValue = Format$(DateValue, ForecastDbConnectionObject.DefaultDateFormat).ToUpper
                            End If

                            ' FirstRow keeps commas between values only. For three columns the
                            ' builder holds v1,v2,v3 with no leading or trailing comma.
                            If FirstRow Then
                                FirstRow = False
                                u = ""
                            Else
                                u = ","
                                RowBuilder.Append(u)
                            End If

                            ' Each value is quoted or escaped by PrepForSQL for the forecast
                            ' connection type, not the source type.
                            RowBuilder.Append(FS.PrepForSQL(FieldValue, Me.ForecastDbConnectionObject.ConnectionType))
                        Next


                        'add the date grouping
                        Key = "0"
                        ' A null date field gives group "0". Otherwise the date's yyyyMMdd text is
                        ' looked up, and a date missing from the lookup leaves Key empty.
                        If Not IsDBNull(src_r(Def.DateField)) Then
                            DateValue = CDate(src_r(Def.DateField))
                            Key = Format$(DateValue, "yyyyMMdd")
                            Key = DateLookup(Key)
                            If Key Is Nothing Then Key = ""
                        End If
                        RowBuilder.Append("," & Key)

                        ' SQLite gets one multi-row INSERT per batch: "template
                        ' VALUES(r1),(r2),(r3),". Other databases get one statement per row:
                        ' "template VALUES(r1);template VALUES(r2);".
                        If Me.ForecastDbConnectionObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.SqlLite Then
                            If FirstTime Then
                                FirstTime = False

                                T_Sql.Append(InsertTemplate & " VALUES(" & RowBuilder.ToString & "),")

                            Else
                                T_Sql.Append("(" & RowBuilder.ToString & "),")

                            End If
                        Else
                            T_Sql.Append(InsertTemplate & " VALUES(" & RowBuilder.ToString & ");")

                        End If
                        ' The row buffer is cleared for the next source row, while T_Sql keeps
                        ' building the batch.
                        RowBuilder.Length = 0

                        InsertCount = InsertCount + 1
                        ProcessCount = ProcessCount + 1
                        ' With RowsPerTransaction 4 and 10 source rows, batches are sent after
                        ' rows 4 and 8, and the final flush sends rows 9 and 10.
                        If InsertCount >= RowsPerTransaction Then
                            InsertCount = 0

                            ' The next SQLite batch must start again with the INSERT template,
                            ' since the previous one ends here.
                            FirstTime = True

                            Sql = T_Sql.ToString
                            T_Sql.Length = 0

                            'handle the scenario where its SQLite
                            If Sql(Sql.Length - 1) = "," Then
                                ' Only SQLite batches end in a comma, which would leave a dangling
                                ' empty tuple. Non-SQLite batches end in ";" and are sent as
                                ' built.
                                Sql = Sql.Substring(0, Sql.Length - 1)
                            End If


                            ' A non-empty ErrorString counts as failure even if rows were
                            ' reported. The whole batch SQL is written to Log before the exception
                            ' is raised.
                            Records = ForecastDBI.RunNonQuery(ForecastDB, Sql, 1800, ErrorString)

                            If ErrorString Is Nothing Then ErrorString = ""
                            If ErrorString.Trim <> "" Then
                                Log &= vbNewLine & ErrorString & vbNewLine & "SQL DUMP: " & vbNewLine & Sql
                                Throw New Exception(ErrorString)
                            End If

                            Log &= vbNewLine & "SQL INSERTED: " & Records.ToString


                            Sql = ""
                            ' For example, 2,500 of 10,000 rows gives 25. When the count query
                            ' failed, PercentDone keeps its last value and only the row numbers
                            ' change.
                            If SourceRowCount > 0 Then PercentDone = CInt(System.Math.Abs((ProcessCount / SourceRowCount) * 100))
                            bw.ReportProgress(0, New GenerationState("Loading Rows " & Format$(ProcessCount, "###,###,###,##0") & " of " & Format$(SourceRowCount, "###,###,###,##0"), PercentDone, -1))
                        End If


                    End While

                    'finishes with anything that is left
                    Sql = T_Sql.ToString
                    T_Sql.Length = 0

                    ' Nothing remains when the row count is an exact multiple of the batch size,
                    ' or when the source returned no rows. In the no-rows case staging ends up
                    ' empty.
                    If Sql IsNot Nothing AndAlso Sql.Trim <> "" Then
                        'handle the scenario where its SQLite
                        If Sql(Sql.Length - 1) = "," Then
                            Sql = Sql.Substring(0, Sql.Length - 1)
                        End If


                        Records = ForecastDBI.RunNonQuery(ForecastDB, Sql, 1800, ErrorString)

                        If ErrorString Is Nothing Then ErrorString = ""
                        If ErrorString.Trim <> "" Then
                            Log &= vbNewLine & ErrorString & vbNewLine & "SQL DUMP: " & vbNewLine & Sql
                            Throw New Exception(ErrorString)
                        End If

                        Log &= vbNewLine & "SQL INSERTED: " & Records.ToString


                        Sql = ""
                        PercentDone = 100
                        ' "Finalizing Load" is reported only when a partial batch was sent.
                        bw.ReportProgress(0, New GenerationState("Finalizing Load", 100, -1))

                    End If


                End If

' Cancellation lands here, so the reader and command are still closed by the Finally below.
far2:

            Catch ex As Exception
                Log &= vbNewLine & "Exception in LoadStagingFromLocal(): " & vbNewLine & ex.Message & vbNewLine
                ' The inner handler logs and rethrows, and the outer handler logs the same message
                ' again before showing it.
                Throw ex
            Finally
                If src_r IsNot Nothing Then
                    src_r.Close()
                    src_r = Nothing
                End If
                If src_cmd IsNot Nothing Then
                    src_cmd.Dispose()
                    src_cmd = Nothing
                End If

            End Try
        Catch ex As Exception
            Log &= vbNewLine & "Exception in LoadStagingFromLocal(): " & vbNewLine & ex.Message & vbNewLine

            ' The exception ends here, so a failed load returns normally to the caller, and
            ' staging may hold a partial load.
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")


        Finally
            ' Closes the source connection on success, failure or cancellation.
            If dbi IsNot Nothing Then
                dbi.Close()
                dbi = Nothing
            End If

        End Try


    End Sub


    ''' <summary>
    ''' Builds SQL from the first dataset's query document and runs it through the BlueSky web
    ''' service. It then loads the returned table into staging with the same row, batch and
    ''' date-group logic as LoadStagingFromLocal.
    ''' </summary>
    Public Sub LoadStagingFromBlueSky(ByRef bw As System.ComponentModel.BackgroundWorker)

        Dim ws As LanreVex.LanreVexWebServices

        Dim Sql As String = ""
        Dim CS As String = ""

        Dim InsertTemplate As String = ""

        Dim Err As String = ""
        Dim SourceCount As Integer = 0
        Dim ProcessCount As Integer = 0

        Dim PercentDone As Integer = 0
        Dim ErrorString As String = ""

        Dim FS As DBInstance.DatabaseClasses.FileStructure = Nothing
        Dim FSC As DBInstance.DatabaseClasses.FileStructureCollection = Nothing
        Dim FieldValue As String = ""
        Dim DateValue As Date = Nothing
        Dim SourceRowCount As Integer = 0
        Dim T_Sql As New StringBuilder
        Dim RowBuilder As New StringBuilder
        Dim FirstRow, FirstTime As Boolean
        Dim u As String = ""
        Dim RowsPerTransaction As Integer = ROWS_PER_TRANS_DEFAULT
        Dim Records As Integer = 0
        Dim InsertCount As Integer = 0
        Dim DateLookup As Hashtable = Nothing
        Dim Key As String = ""

        Dim qdm As QueryDesigner.Documents.QueryDocumentManager = Nothing

        Dim ds As DataSet = Nothing
        Dim dt As DataTable = Nothing
        Dim dr As DataRow = Nothing
        Dim AC As ForecastAppConfig = Nothing

        '****************************WebService validations *****************************
        Try
            bw.ReportProgress(0, New GenerationState("Validating BlueSky User...", 0, -1))
            Dim ValidateUser As New NorteVo.ValidateUserHelper()
            Dim errorMessage As String = ""
            ' The user is validated against Def.WebServiceURL with the decrypted password before
            ' any SQL is generated.
            Dim success As Boolean = ValidateUser.ValidateBlueSkyUser(Def.WebServiceURL, Def.UserName, Def.GetDecryptedPassword, errorMessage)
            ' A failed validation returns at once: no query is built, staging is untouched, and no
            ' message is shown or logged. An exception during validation is swallowed and the load
            ' goes on.
            If Not success Then
                errorMessage = "Error connecting to the BlueSky Enterprise System" + vbNewLine + vbNewLine + errorMessage
                Return
            End If

        Catch ex As Exception

        End Try

        '************************************************************************

        InsertTemplate = BuildStagingInsertTemplate(FSC)

        ' Falls back to ROWS_PER_TRANS_DEFAULT for a non-positive setting, as in
        ' LoadStagingFromLocal.
        RowsPerTransaction = Me.ForecastDbConnectionObject.DefaultRowsPerTransaction
        If RowsPerTransaction <= 0 Then RowsPerTransaction = ROWS_PER_TRANS_DEFAULT


        Log = Log & vbNewLine & "RowsPerTransaction in LoadStagingFromBlueSky(): " & RowsPerTransaction.ToString & vbNewLine

        'generate the query def/sql here
        bw.ReportProgress(0, New GenerationState("Generating Query Definitions...", 10, -1))
        qdm = New QueryDesigner.Documents.QueryDocumentManager()
        ' The built SQL is run remotely by the web service, not against a local connection.
        Sql = qdm.BuildSQL(Def.Dataset.DatasetArray(0).QueryDoc, Def.WebServiceURL, Def.UserId, Def.UserName, Nothing, False)

        ' This check runs outside the Try blocks, so an "ERROR..." result from BuildSQL propagates
        ' to the caller instead of being shown in a dialog.
        If Sql.ToUpper.StartsWith("ERROR") Then

            Log = Log & vbNewLine & "qdm.BuildSQL Error in LoadStagingFromBlueSky:" & vbNewLine & Sql & vbNewLine
            Throw New Exception(Sql)
        End If

        ' Empty SQL returns without contacting the service or changing staging.
        If Sql Is Nothing OrElse Sql.Trim = "" Then Exit Sub


        Dim frmtxt As BrasaZa.TextViewer = Nothing

        Try

            'Opens the source database
            bw.ReportProgress(0, New GenerationState("Opening BlueSky Enterprise Connection...", 20, -1))
            ' The proxy points at the definition's URL and gets a long timeout, since the whole
            ' result set comes back in one call.
            ws = New LanreVex.LanreVexWebServices
            ws.Url = Def.WebServiceURL
            ws.Timeout = 1800000

            bw.ReportProgress(0, New GenerationState("Running the Query in BlueSky...", 30, -1))


            ' The query runs remotely against the query document's SourceId, and the entire result
            ' arrives as one DataSet held in memory.
            ds = ws.RunQueryViaWorld(Def.Dataset.DatasetArray(0).QueryDoc.SourceId, _
                                                    Sql, 7200, NorteVo.Globals.GenCert("RunQueryViaWorld"))

            ' A null DataSet or one with no tables leaves dt as Nothing, so staging is neither
            ' cleared nor loaded.
            If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then


                ' The service reports failures as a first table named ERRORS, with the text in the
                ' ERRORMESSAGE column of its first row.
                If ds.Tables(0).TableName = "ERRORS" Then
                    If ds.Tables(0).Rows.Count > 0 Then

                        If Not IsDBNull(ds.Tables(0).Rows(0)("ERRORMESSAGE")) Then
                            Throw New Exception(CStr(ds.Tables(0).Rows(0)("ERRORMESSAGE")))
                        End If

                        ' If that first message is null, the ERRORS table itself is treated as the
                        ' data table.
                        dt = ds.Tables(0)


                    Else
                        ' An ERRORS table with no rows is reported as an empty result.
                        Throw New Exception("Empty Dataset returned")
                    End If

                Else

                    dt = ds.Tables(0)

                End If

            End If


            'run the record count query
            Try
                bw.ReportProgress(0, New GenerationState("Getting Record Counts...", 70, -1))

                ' The count is exact here because the rows are already in memory, so the progress
                ' percentage reaches 100 on the last full batch.
                SourceRowCount = 0

                If Not dt Is Nothing Then
                    SourceRowCount = dt.Rows.Count
                End If

            Catch ex As Exception

            End Try

            'Loads Staging from the Source database

            Log = Log & vbNewLine & "Source record count in LoadStagingFromBlueSky(): " & SourceRowCount.ToString & vbNewLine


            Try
                bw.ReportProgress(0, New GenerationState("Loading Data...", 0, -1))

                ' Staging is cleared only once a data table exists, so a failed or empty service
                ' call keeps the previous staging rows.
                If Not dt Is Nothing Then

                    Try
                        ' A failed delete raises and aborts the load before any insert.
                        ForecastDBI.RunNonQuery(ForecastDB, "DELETE FROM " & Def.Id & "_STAGING", 1800, ErrorString)
                        If ErrorString IsNot Nothing AndAlso ErrorString.Trim <> "" Then Throw New Exception(ErrorString)
                    Catch ex As Exception
                        Throw

                    End Try


                    'with a Hashtable for datelooks to make speed for cubing
                    DateLookup = Me.BuildDateLookup()

                    FirstTime = True 'first time of entrance

                    InsertCount = 0  ' reset it here


                    ' Same per-row build as LoadStagingFromLocal, reading values from the DataRow
                    ' instead of a DbDataReader.
                    For Each dr In dt.Rows

                        If bw.CancellationPending Then GoTo far2

                        FirstRow = True 'first record on line
                        For Each FS In FSC

                            If FS.SimpleColumnName.ToUpper = "BSDP_JUL_DATE_GROUPING" Then Continue For

                            ' Each non-grouping column in FSC must exist in the returned table, or
                            ' the DataRow indexer raises and the load aborts.
                            If IsDBNull(dr(FS.SimpleColumnName)) Then
                                FieldValue = FS.MapToDefaultValue
                            Else
                                FieldValue = dr(FS.SimpleColumnName).ToString()
                            End If


                            If FS.IsDateType = True Then
                                DateValue = CDate(FieldValue.Trim)
                                FieldValue = Format$(DateValue, ForecastDbConnectionObject.DefaultDateFormat).ToUpper
                            End If

                            If FirstRow Then
                                FirstRow = False
                                u = ""
                            Else
                                u = ","
                                RowBuilder.Append(u)
                            End If

                            RowBuilder.Append(FS.PrepForSQL(FieldValue, Me.ForecastDbConnectionObject.ConnectionType))
                        Next

                        'add the date grouping
                        Key = "0"
                        ' A null date gives group "0". Otherwise the yyyyMMdd text is mapped
                        ' through DateLookup, and an unmapped date leaves Key empty.
                        If Not IsDBNull(dr(Def.DateField)) Then
                            DateValue = CDate(dr(Def.DateField))
                            Key = Format$(DateValue, "yyyyMMdd")
                            Key = DateLookup(Key)
                            If Key Is Nothing Then Key = ""
                        End If
                        RowBuilder.Append("," & Key)


                        ' SQLite batches are one multi-row INSERT, and other databases get one
                        ' semicolon-terminated INSERT per row.
                        If Me.ForecastDbConnectionObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.SqlLite Then
                            If FirstTime Then
                                FirstTime = False

                                T_Sql.Append(InsertTemplate & " VALUES(" & RowBuilder.ToString & "),")

                            Else
                                T_Sql.Append("(" & RowBuilder.ToString & "),")

                            End If
                        Else
                            T_Sql.Append(InsertTemplate & " VALUES(" & RowBuilder.ToString & ");")

                        End If

                        RowBuilder.Length = 0


                        InsertCount = InsertCount + 1
                        ProcessCount = ProcessCount + 1
                        ' A batch is sent once RowsPerTransaction rows are buffered, and FirstTime
                        ' is reset so the next SQLite batch restarts with the template.
                        If InsertCount >= RowsPerTransaction Then
                            InsertCount = 0

                            FirstTime = True
                            Sql = T_Sql.ToString
                            T_Sql.Length = 0


                            'handle the scenario where its SQLite
                            If Sql(Sql.Length - 1) = "," Then
                                ' Removes the trailing comma from a SQLite batch, and non-SQLite
                                ' batches are left as they are.
                                Sql = Sql.Substring(0, Sql.Length - 1)
                            End If

                            Records = ForecastDBI.RunNonQuery(ForecastDB, Sql, 1800, ErrorString)

                            If ErrorString Is Nothing Then ErrorString = ""
                            If ErrorString.Trim <> "" Then
                                Log &= vbNewLine & ErrorString & vbNewLine & "SQL DUMP: " & vbNewLine & Sql
                                Throw New Exception(ErrorString)
                            End If

                            Log &= vbNewLine & "SQL INSERTED: " & Records.ToString


                            Sql = ""
                            ' ProcessCount over the exact row count; with 1,000 of 4,000 rows this
                            ' gives 25.
                            If SourceRowCount > 0 Then PercentDone = CInt(System.Math.Abs((ProcessCount / SourceRowCount) * 100))
                            bw.ReportProgress(0, New GenerationState("Loading Rows " & Format$(ProcessCount, "###,###,###,##0") & " of " & Format$(SourceRowCount, "###,###,###,##0"), PercentDone, -1))
                        End If


                    Next



                    'finishes with anything that is left
                    Sql = T_Sql.ToString
                    T_Sql.Length = 0

                    ' Sends any partial batch, and none remains when the row count divides evenly
                    ' by the batch size.
                    If Sql IsNot Nothing AndAlso Sql.Trim <> "" Then
                        'handle the scenario where its SQLite
                        If Sql(Sql.Length - 1) = "," Then
                            Sql = Sql.Substring(0, Sql.Length - 1)
                        End If

                        Records = ForecastDBI.RunNonQuery(ForecastDB, Sql, 1800, ErrorString)

                        If ErrorString Is Nothing Then ErrorString = ""
                        If ErrorString.Trim <> "" Then
                            Log &= vbNewLine & ErrorString & vbNewLine & "SQL DUMP: " & vbNewLine & Sql
                            Throw New Exception(ErrorString)
                        End If

                        Log &= vbNewLine & "SQL INSERTED: " & Records.ToString


                        Sql = ""
                        PercentDone = 100
                        bw.ReportProgress(0, New GenerationState("Finalizing Load", 100, -1))


                    End If

                End If

' Cancellation jumps here and skips the final flush, but the Finally below still releases the
' service objects.
far2:


            Catch ex As Exception
                Log &= vbNewLine & "Exception in LoadStagingFromBlueSky(): " & vbNewLine & ex.Message & vbNewLine
                Throw ex
            Finally


                ' Releases the proxy, the query document manager and the in-memory result,
                ' whatever way the load ended.
                If Not ws Is Nothing Then
                    ws.Dispose()
                    ws = Nothing
                End If

                If Not qdm Is Nothing Then
                    qdm.Cleanup()
                    qdm = Nothing
                End If

                If Not ds Is Nothing Then
                    ds.Dispose()
                    ds = Nothing
                End If

                If Not dt Is Nothing Then
                    dt.Dispose()
                    dt = Nothing
                End If

                dr = Nothing

            End Try


        Catch ex As Exception
            ' The error is logged and shown in a text dialog and not raised. A failure while
            ' showing the dialog is ignored.
            Log &= vbNewLine & "Exception in LoadStagingFromBlueSky(): " & vbNewLine & ex.Message & vbNewLine
            Try
                frmtxt = New BrasaZa.TextViewer
                frmtxt.Text = "Error"
                frmtxt.SetText("ERROR: " & vbNewLine & vbNewLine & ex.Message)
                frmtxt.ShowDialog()
            Catch
            Finally
                frmtxt = Nothing
            End Try

        Finally


        End Try
    End Sub

    ''' <summary>
    ''' Maps each CALENDAR date, as yyyyMMdd text, to the string form of its group column for
    ''' Def.GroupedIntoType. Any failure is swallowed, so the result can be Nothing or only partly
    ''' filled.
    ''' </summary>
    Public Function BuildDateLookup() As Hashtable


        Dim DateValue As Date
        Dim h As Hashtable = Nothing
        Dim v As Integer
        Dim Sql As String = ""
        Dim Cmd As Data.Common.DbCommand = Nothing
        Dim r As Data.Common.DbDataReader = Nothing
        Dim Key As String
        Dim ErrorString As String

        ErrorString = ""

        Try

            ' A closed forecast database raises here, the handler below swallows it, and Nothing
            ' is returned.
            If Not IsForecastDatabaseOpen() Then Throw New Exception("Forecast database is not open")

            ' Each bucket type selects a different CALENDAR column as DATE_GROUP. A value matching
            ' no case leaves Sql empty.
            Select Case Me.Def.GroupedIntoType


                Case ForecastDefinition.GroupedIntoTypes.DailyBuckets

                    Sql = "SELECT CALENDAR_DATE, JULIAN_DATE AS DATE_GROUP FROM CALENDAR"


                Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets

                    Sql = "SELECT CALENDAR_DATE, JUL_WEEK_BEGIN_DT AS DATE_GROUP FROM CALENDAR"


                Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets

                    Sql = "SELECT CALENDAR_DATE, JUL_FIRST_DAY_OF_MONTH AS DATE_GROUP FROM CALENDAR"


                Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets

                    Sql = "SELECT CALENDAR_DATE, JUL_FIRST_DAY_OF_QUARTER AS DATE_GROUP FROM CALENDAR"

                Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets

                    Sql = "SELECT CALENDAR_DATE, JUL_FIRST_DAY_OF_YEAR AS DATE_GROUP FROM CALENDAR"

            End Select

            ' The reader comes from the forecast database, not the source, so CALENDAR must exist
            ' there.
            Cmd = ForecastDB.CreateCommand
            r = ForecastDBI.RunQuery(ForecastDB, Cmd, Sql, 1800, ErrorString)


            If Not r Is Nothing Then
                h = New Hashtable

                While r.Read
                    ' A null CALENDAR_DATE keeps the previous row's date, so that row's group is
                    ' dropped by the duplicate check below when the date is already stored.
                    If Not IsDBNull(r("CALENDAR_DATE")) Then
                        DateValue = CDate(r("CALENDAR_DATE"))
                    End If

                    v = 0
                    Key = "0"
                    ' A null group is stored as "0", the same default the loaders use for a null
                    ' source date.
                    If Not IsDBNull(r("DATE_GROUP")) Then
                        v = CInt(r("DATE_GROUP"))
                        Key = v.ToString
                    End If

                    ' The first group seen for a date is kept and later duplicates are ignored, so
                    ' Add never raises on a repeated key.
                    If h(Format$(DateValue, "yyyyMMdd")) Is Nothing Then
                        h.Add(Format$(DateValue, "yyyyMMdd"), Key)
                    End If

                End While
            End If

        Catch ex As Exception

        Finally
            If r IsNot Nothing Then
                r.Close()
                r = Nothing
            End If

            If Cmd IsNot Nothing Then
                Cmd.Dispose()
                Cmd = Nothing
            End If

        End Try

        ' Callers index this table directly, so a Nothing result makes their first lookup fail.
        Return h

    End Function


#End Region

    ''' <summary>
    ''' Returns the distinct non-null BSDP_JUL_DATE_GROUPING values in staging as strings, ordered
    ''' by the database's sort of that column.
    ''' </summary>
    Public Function GetUniqueDateGroupsFromStaging() As ArrayList
        Dim Sql As String = ""
        Dim L As New ArrayList
        Dim r As Common.DbDataReader = Nothing
        Dim Cmd As Common.DbCommand = Nothing
        Dim ErrString As String = ""
        Dim X As Integer = 0
        Dim f As String = ""

        Try

            ' GROUP BY yields one row per group value, and the ORDER BY gives the list its order.
            Sql = "select BSDP_JUL_DATE_GROUPING from " & Def.Id & "_" & "STAGING" & " GROUP BY BSDP_JUL_DATE_GROUPING ORDER BY BSDP_JUL_DATE_GROUPING"
            Cmd = ForecastDB.CreateCommand
            r = ForecastDBI.RunQuery(ForecastDB, Cmd, Sql, 1800, ErrString)

            If Not r Is Nothing Then
                While r.Read

                    ' Null groups are skipped. Each value goes through CInt, so the strings hold
                    ' integer text.
                    If Not IsDBNull(r("BSDP_JUL_DATE_GROUPING")) Then
                        X = CInt(r("BSDP_JUL_DATE_GROUPING"))
                        f = X.ToString
                        L.Add(f)
                    End If

                End While
            End If


        Catch ex As Exception


        Finally


            If Not r Is Nothing Then
                r.Close()
                r = Nothing
            End If
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
                Cmd = Nothing
            End If

        End Try

        ' L is never Nothing. A query failure is swallowed and returns whatever was read, possibly
        ' an empty list.
        Return L

    End Function


End Class
