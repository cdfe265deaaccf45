Imports System.Text
Imports System.Data.Common
Imports System.Data.OleDb
Imports System.ComponentModel
Imports BrasaZa

Partial Public Class ForecastGeneratorRw

#Region "Members"

    'The 'Log' member accumulates SQL debugging info as the Generator executes its functions


#End Region

#Region "Constants"

    'The default 'rows-per-transaction'

    'The name of the "history" records

#End Region

#Region "Space Inventory Functions"

    Public Sub LoadHistoryFromLocal(ByRef bw As BackgroundWorker, ByVal RuntimeParameters As BSParametersCollection, ByVal WHEREClause As String)
        'inits
        Dim DB As DbConnection = Nothing
        Dim DBI As DatabaseClasses.DBInstance = Nothing
        Dim cmd As DbCommand = Nothing
        Dim RS As DbDataReader = Nothing
        Dim ConnString As String = ""
        Dim SQL As String = ""
        Dim InsertSQLTemplate As String = ""
        Dim Attributes As DBInstance.DatabaseClasses.FileStructureCollection = Nothing
        Dim FS As New DBInstance.DatabaseClasses.FileStructure
        Dim PercentDone As Integer = 0
        Dim rowcounter As Integer = 0
        Dim SQLString As New StringBuilder
        Dim sbRecord As New StringBuilder
        Dim WRITE_SQL As String = ""
        Dim FirstColumn As Boolean = True
        Dim FirstRecord As Boolean = True
        Dim Columns As String = ""
        Dim RowsPerTransaction As Integer = ROWS_PER_TRANS_DEFAULT
        Dim TotalRecordsInserted As Integer
        Dim RecordCount As Integer
        Dim RowsInserted As Integer = 0
        Dim ErrorString As String = ""
        Dim JulDateString As String = ""
        Dim JulLookup As Hashtable = Nothing
        Dim WRITE_DATE As Date
        Dim dli As DateLookupInfo = Nothing
        Dim CalDate As String = ""
        Dim SrcMinDate As String = ""
        Dim SrcMaxDate As String = ""
        Dim RecSeq As Integer = 0
        Dim EndSeq As Integer

        'Setup the insert template and the columns it covers
        InsertSQLTemplate = BuildForecastInsertTemplate(Attributes)

        'Get our RowsPerInsert
        RowsPerTransaction = m_ConnObject.DefaultRowsPerTransaction
        If RowsPerTransaction <= 0 Then RowsPerTransaction = ROWS_PER_TRANS_DEFAULT

        Log &= mNL & "RowsPerTransaction in LoadForecastFromLocal(): " & RowsPerTransaction.ToString & mNL

        'Render the SQL
        SQL = Def.LDS.SQLStatement
        If SQL IsNot Nothing AndAlso SQL.Trim <> "" Then

            'Make sure consuming task WHERE is wrapped
            SQL = WrappedSQLWHEREClause(WHEREClause, SQL)

            'Replace any runtime parameters
            If RuntimeParameters IsNot Nothing Then
                If RuntimeParameters.ParameterCount > 0 Then
                    SQL = RuntimeParameters.ReplaceParameterValues(SQL)
                End If
            End If

            'Build the connect string
            ConnString = Def.LDS.ConnObject.BuildConnectString()

            Try
                'Create and open a connection
                bw.ReportProgress(0, New GenerationState("Opening the Source Database...", 30, -1))
                DBI = New DatabaseClasses.DBInstance(ConnString, Def.LDS.ConnObject.ConnectionType)
                DBI.Connect()
                DB = DBI.DBConnectionObject

                'Create the command
                Try
                    'Build the query to get the count
                    bw.ReportProgress(0, New GenerationState("Getting Record Counts and Date Ranges...", 30, -1))
                    cmd = DB.CreateCommand
                    cmd.CommandText = "SELECT COUNT(*) as ROWCOUNTER, MIN(" & FS.WrapColumnNameForSQL(Def.DateField, Def.LDS.ConnObject.ConnectionType) & ") As MINDATE, MAX(" & FS.WrapColumnNameForSQL(Def.DateField, Def.LDS.ConnObject.ConnectionType) & ") AS MAXDATE FROM (" & SQL & ") a"
                    cmd.CommandTimeout = 1800
                    RS = cmd.ExecuteReader
                    If RS.Read Then
                        If Not IsDBNull(RS("ROWCOUNTER")) Then
                            RecordCount = RS("ROWCOUNTER")
                        Else
                            RecordCount = 0
                        End If
                        If Not IsDBNull(RS("MINDATE")) Then SrcMinDate = Format(RS("MINDATE"), m_ConnObject.DefaultDateFormat)
                        If Not IsDBNull(RS("MAXDATE")) Then SrcMaxDate = Format(RS("MAXDATE"), m_ConnObject.DefaultDateFormat)
                    End If
                Catch ex As Exception
                    Log &= mNL & "!! EXCEPTION LoadHistoryFromLocal() getting record counts and ranges: " & mNL
                    Log &= ex.Message & mNL
                    If cmd IsNot Nothing Then
                        Log &= "SQL: " & cmd.CommandText & mNL
                    End If
                Finally
                    If RS IsNot Nothing Then
                        RS.Close()
                        RS = Nothing
                    End If
                    If cmd IsNot Nothing Then
                        cmd.Dispose()
                        cmd = Nothing
                    End If
                End Try

                'fix nulls
                If SrcMinDate Is Nothing Then SrcMinDate = ""
                If SrcMaxDate Is Nothing Then SrcMaxDate = ""
                Log &= mNL & "Source min/max date in LoadStagingFromLocal(): " & _
                       "[" & SrcMinDate & "]->" & _
                       "[" & SrcMaxDate & "]" & mNL
                Log &= mNL & "Source record count in LoadStagingFromLocal(): " & RecordCount.ToString & mNL

                'Get records
                Try
                    'Execute the source query
                    bw.ReportProgress(0, New GenerationState("Executing Source Query...", 50, -1))
                    cmd = DB.CreateCommand
                    cmd.CommandText = SQL
                    cmd.CommandTimeout = 7200
                    RS = cmd.ExecuteReader
                    If RS IsNot Nothing Then

                        'First, clear out any already existing data in the SQLite table
                        Try
                            bw.ReportProgress(0, New GenerationState("Clearing Duplicate Data...", 60, -1))
                            SQL = "DELETE FROM " & Def.Id & "_FORECAST "
                            SQL &= "WHERE (DATA_TYPE = " & prep(HISTORY_NAME) & ")"
                            If WHEREClause Is Nothing Then WHEREClause = ""
                            If WHEREClause.Trim <> "" Then
                                SQL &= " AND " & WHEREClause
                            End If
                            ForecastDBI.RunNonQuery(ForecastDB, SQL, 1800, ErrorString)
                            If ErrorString IsNot Nothing AndAlso ErrorString.Trim <> "" Then
                                Throw New Exception(ErrorString)
                            End If
                        Catch ex As Exception
                            Log &= mNL & "!! EXCEPTION LoadHistoryFromLocal() clearing existing history: " & mNL & ex.Message & mNL & "SQL: " & SQL & mNL
                            Throw
                        End Try

                        'Report that we are loading data
                        bw.ReportProgress(0, New GenerationState("Loading Data...", 0, -1))

                        'Get the julian/date lookup
                        JulLookup = BuildDateLookup()

                        'Loop through records and stuff the Query
                        FirstRecord = True
                        rowcounter = 0

                        'Reserve a block of record sequence numbers
                        Sequence.NextVal(RecordCount + 1, RecSeq, EndSeq)

                        'Read through rows
                        While RS.Read()

                            'Next record sequence
                            RecSeq += 1

                            'Handle cancel
                            If bw.CancellationPending Then Exit Sub

                            FirstColumn = True

                            For Each FS In Attributes

                                If FS.SimpleColumnName.ToUpper <> "BSDP_JUL_DATE_GROUPING" And _
                                   FS.SimpleColumnName.ToUpper <> "BSDP_DATE_GROUPING" And _
                                   FS.SimpleColumnName.ToUpper <> "RECORD_ID" And _
                                   FS.SimpleColumnName.ToUpper <> "USERNAME" And _
                                   FS.SimpleColumnName.ToUpper <> "DATE_MODIFIED" And _
                                   FS.SimpleColumnName.ToUpper <> "EVENT_ID" And _
                                   FS.SimpleColumnName.ToUpper <> "DATA_TYPE" Then
                                    If IsDBNull(RS(FS.SimpleColumnName)) Then
                                        Columns = FS.MapToDefaultValue()
                                    Else
                                        Columns = RS(FS.SimpleColumnName).ToString
                                    End If

                                    If FS.IsDateType Then
                                        WRITE_DATE = CDate(Columns.Trim)
                                        Columns = Format(WRITE_DATE, m_ConnObject.DefaultDateFormat).ToUpper
                                    End If

                                    If FirstColumn Then
                                        FirstColumn = False
                                        WRITE_SQL = ""
                                    Else
                                        WRITE_SQL = ","
                                        sbRecord.Append(WRITE_SQL)
                                    End If
                                    sbRecord.Append(FS.PrepForSQL(Columns, m_ConnObject.ConnectionType))

                                End If

                            Next ' Each FS In Attributes
                            JulDateString = "0"
                            If Not IsDBNull(RS(Def.DateField)) Then
                                WRITE_DATE = RS(Def.DateField)
                                dli = CType(JulLookup(Format(WRITE_DATE, "yyyyMMdd")), DateLookupInfo)
                                If dli IsNot Nothing Then
                                    JulDateString = dli.JUL_DATE
                                End If
                                If JulDateString Is Nothing Then JulDateString = ""
                            End If
                            sbRecord.Append("," & JulDateString)
                            CalDate = ""
                            If Not IsDBNull(RS(Def.DateField)) Then
                                WRITE_DATE = RS(Def.DateField)
                                dli = CType(JulLookup(Format(WRITE_DATE, "yyyyMMdd")), DateLookupInfo)
                                If dli IsNot Nothing Then
                                    CalDate = Format(dli.CAL_DATE, m_ConnObject.DefaultDateFormat)
                                End If
                                If CalDate Is Nothing Then CalDate = ""
                            End If
                            If CalDate.Trim = "" Then
                                sbRecord.Append(",NULL")
                            Else
                                sbRecord.Append(",'" & CalDate & "'")
                            End If

                            'now add the Data Type of "History" Column (Identifies Historical Data, for which Pivot was run on...in Write...() command below
                            sbRecord.Append("," & prep(HISTORY_NAME))

                            'Finally, add the record sequence
                            sbRecord.Append("," & RecSeq.ToString)

                            sbRecord.Append("," & prep("System"))
                            sbRecord.Append("," & prep(Format(Now, m_ConnObject.DefaultDateFormat)))
                            sbRecord.Append(", NULL")

                            'Add the values to the overall insert string
                            If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.MYSQL Then
                                If FirstRecord Then
                                    FirstRecord = False
                                    SQLString.Append(InsertSQLTemplate & " VALUES(" & sbRecord.ToString & "),")
                                Else
                                    SQLString.Append("(" & sbRecord.ToString & "),")
                                End If
                            Else
                                SQLString.Append(InsertSQLTemplate & " VALUES(" & sbRecord.ToString & "); ")
                            End If
                            sbRecord.Length = 0

                            'Increment the cycle count
                            rowcounter += 1

                            'Increment the tran total
                            TotalRecordsInserted += 1

                            If rowcounter >= RowsPerTransaction Then

                                rowcounter = 0
                                FirstRecord = True
                                SQL = SQLString.ToString
                                SQLString.Length = 0

                                If SQL(SQL.Length - 1) = "," Then
                                    SQL = SQL.Substring(0, SQL.Length - 1)
                                End If

                                If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.ORACLE Then
                                    SQL = ForecastDBI.FormatBatchSQLForOracle(SQL)
                                End If
                                RowsInserted = ForecastDBI.RunNonQuery(ForecastDB, SQL, 1800, ErrorString)
                                If ErrorString Is Nothing Then ErrorString = ""
                                If ErrorString.Trim <> "" Then
                                    Log &= mNL & ErrorString & mNL & "SQL DUMP: " & mNL & SQL
                                    Throw New Exception(ErrorString)
                                End If
                                Log &= mNL & "SQL INSERTED: " & RowsInserted.ToString

                                SQL = ""
                                If RecordCount > 0 Then
                                    PercentDone = Math.Abs((TotalRecordsInserted / RecordCount) * 100)
                                End If
                                bw.ReportProgress(0, New GenerationState("Loading Rows " & Format(TotalRecordsInserted, "###,###,###,##0") & " of " & Format(RecordCount, "###,###,###,##0"), PercentDone, -1))
                            End If

                        End While

                        'Now insert final square of rows
                        SQL = SQLString.ToString
                        SQLString.Length = 0
                        If SQL IsNot Nothing AndAlso SQL.Trim <> "" Then

                            If SQL(SQL.Length - 1) = "," Then
                                SQL = SQL.Substring(0, SQL.Length - 1)
                            End If

                            If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.ORACLE Then
                                SQL = ForecastDBI.FormatBatchSQLForOracle(SQL)
                            End If
                            RowsInserted = ForecastDBI.RunNonQuery(ForecastDB, SQL, 1800, ErrorString)
                            If ErrorString Is Nothing Then ErrorString = ""
                            If ErrorString.Trim <> "" Then
                                Log &= mNL & ErrorString & mNL & "SQL DUMP: " & mNL & SQL
                                Throw New Exception(ErrorString)
                            End If
                            Log &= mNL & "SQL INSERTED: " & RowsInserted.ToString

                            SQL = ""
                            PercentDone = 100
                            bw.ReportProgress(0, New GenerationState("Finalizing Load", 100, -1))
                        End If

                        'After all records are in the table, call WriteHistoryPivotData() to pivot the history records
                        Dim DynamicRecCount As Integer = 0                 'We will use this as a return value
                        Dim ErrMsg As String = ""                          'We will use this as a return value from the WriteHistoryPivotData() call
                        bw.ReportProgress(0, New GenerationState("Pivoting Source Data...", 90, -1))
                        WriteHistoryPivotData(Def.Id & "_PIVOT", "", Date.MinValue, DynamicRecCount, ErrMsg)
                        If ErrMsg Is Nothing Then ErrMsg = ""
                        If ErrMsg.Trim <> "" Then
                            Throw New Exception(ErrMsg)
                        End If

                        bw.ReportProgress(0, New GenerationState("Load complete...", 100, -1))

                    End If
                Catch ex As Exception
                    Log &= vbNewLine & "Exception in LoadForecastFromLocal(): " & vbNewLine & ex.Message & mNL
                    Throw ex
                Finally
                    If RS IsNot Nothing Then
                        RS.Close()
                        RS = Nothing
                    End If
                    If cmd IsNot Nothing Then
                        cmd.Dispose()
                        cmd = Nothing
                    End If
                End Try

            Catch ex As Exception
                Log &= vbNewLine & "Exception in LoadForecastFromLocal(): " & vbNewLine & ex.Message & mNL
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
            Finally
                If DBI IsNot Nothing Then
                    DBI.Close()
                    DBI = Nothing
                End If
            End Try
        End If

    End Sub

#End Region

End Class
