Imports System.Globalization
Imports System.Threading
Imports System.Text
Imports Infragistics.Win.UltraWinGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports BrasaZa
Imports BrasaZa.DatabaseClasses
Imports System.ComponentModel
Imports ICSharpCode.SharpZipLib.Zip


Partial Public Class ForecastGeneratorRw

#Region "New Forecast Data Load Methods"
    Public Sub LoadHistoryFromBlueSky(ByRef bw As System.ComponentModel.BackgroundWorker, ByVal RuntimeParameters As BSParametersCollection, ByVal WHEREClause As String)
        Dim sql As String = "", sql1 As String = "", DeleteSQL As String = ""
        Dim count As Integer = 0, SummaryRowcount As Integer = 0, insertcount As Integer = 0, transcount As Integer = 0, pcntCount As Integer = 0
        Dim SequenceVal As Integer = 0, SequenceAffected As Integer = 0, RowsPerTransaction As Integer = ROWS_PER_TRANS_DEFAULT
        Dim EscapeCharacter As String = "", NonSourceColumnValue As String = "", Value As String = "", msg2 As String = ""
        Dim jul_date As String = "", cal_date As String = "", outputDT As Date, dli As DateLookupInfo, dates As Hashtable = Nothing
        Dim SummaryWorkString As New StringBuilder, QueryWorkString As New StringBuilder, FirstRowPassed As Boolean = True, FirstRowPassed2 As Boolean = True
        Dim fs As New FileStructure, fsc As FileStructureCollection = Nothing
        Dim qdm As QueryDesigner.Documents.QueryDocumentManager = Nothing, dsResults As DataSet = Nothing, dtData As DataTable = Nothing, sr As DataRow = Nothing
        Dim bs_es_services As NorteVo.LanreVex.LanreVexWebServices = Nothing

        Try
            bw.ReportProgress(0, New GenerationState("Validating BlueSky User...", 0, -1))

            Dim GetConnection As NorteVo.ValidateUserHelper
            GetConnection = New NorteVo.ValidateUserHelper
            If Not GetConnection.ValidateBlueSkyUser(Def.WebServiceURL, Def.UserName, Def.GetDecryptedPassword(), EscapeCharacter) Then
                EscapeCharacter = "Error connecting to the BlueSky Enterprise System" & vbCrLf & vbCrLf & EscapeCharacter
                Throw New System.Exception(EscapeCharacter)
            End If
        Catch ex As Exception
            Log = Log & vbCrLf & "Exception in LoadHistoryFromBlueSky(): " & vbCrLf & ex.Message & mNL
            Throw
        End Try

        sql1 = BuildForecastInsertTemplate(fsc)

        RowsPerTransaction = m_ConnObject.DefaultRowsPerTransaction
        If RowsPerTransaction <= 0 Then RowsPerTransaction = ROWS_PER_TRANS_DEFAULT
        Log = Log & vbCrLf & "RowsPerTransaction in LoadForecastFromBlueSky(): " & RowsPerTransaction.ToString & mNL

        bw.ReportProgress(0, New GenerationState("Generating Query Definitions...", 10, -1))
        qdm = New QueryDesigner.Documents.QueryDocumentManager
        sql = qdm.BuildSQL(Def.Dataset.DatasetArray(0).QueryDoc, Def.WebServiceURL, Def.UserId, Def.UserName, Nothing, False)
        If sql.ToUpper.StartsWith("ERROR") Then
            Log = Log & vbCrLf & "qdm.BuildSQL Error in LoadForecastFromBlueSky:" & vbCrLf & sql & mNL
            Throw New System.Exception(sql)
        End If
        If Not sql Is Nothing AndAlso sql.Trim <> "" Then

            'Apply WHERE Clause
            sql = WrappedSQLWHEREClause(WHEREClause, sql)

            If Not RuntimeParameters Is Nothing AndAlso RuntimeParameters.ParameterCount > 0 Then
                sql = RuntimeParameters.ReplaceParameterValues(sql)
            End If

            Dim errors_owrc As Boolean = False, error_orwc As String = ""

            Try
                bw.ReportProgress(0, New GenerationState("Opening BlueSky Enterprise Connection...", 20, -1))
                bs_es_services = New NorteVo.LanreVex.LanreVexWebServices
                bs_es_services.Url = Def.WebServiceURL
                bs_es_services.Timeout = 1800000

                bw.ReportProgress(0, New GenerationState("Running the Query in BlueSky...", 40, -1))
                Log = Log & vbCrLf & "Source query " & "LoadHistoryFromBlueSky(): " & vbCrLf & _
                sql & mNL
                dsResults = bs_es_services.RunQueryViaWorld(Def.Dataset.DatasetArray(0).QueryDoc.SourceId, sql, 7200, NorteVo.Globals.GenCert("RunQueryViaWorld"))
                dtData = ExtractDataTable(dsResults, error_orwc, errors_owrc)
                If error_orwc.Trim <> "" Then
                    Log = Log & vbCrLf & "ERROR: Source query LoadHistoryFromBlueSky(): " & vbCrLf & error_orwc & mNL
                    Throw New System.Exception(error_orwc)
                End If
                If errors_owrc = True Then
                    Log &= vbCrLf & "WARNING: Source query LoadHistoryFromBlueSky(): " & vbCrLf & "Empty Dataset Returned, no source data" & vbCrLf
                    Throw New System.Exception("Empty Dataset returned")
                End If
                Try
                    bw.ReportProgress(0, New GenerationState("Getting Record Counts...", 60, -1))
                    SummaryRowcount = 0
                    If Not dtData Is Nothing Then
                        SummaryRowcount = dtData.Rows.Count
                    End If
                Catch ex As Exception
                    'Do nothing
                End Try
                Log = Log & vbCrLf & "Source record count in LoadHistoryFromBlueSky(): " & SummaryRowcount.ToString & mNL

                Try
                    If Not dtData Is Nothing Then

                        Try
                            bw.ReportProgress(0, New GenerationState("Clearing duplicate data...", 70, -1))
                            DeleteSQL = "DELETE FROM " & Me.Def.Id & "_FORECAST "

                            'Build Where clause
                            DeleteSQL = DeleteSQL & "WHERE (DATA_TYPE = " & prep(HISTORY_NAME) & ")"
                            If WHEREClause Is Nothing Then WHEREClause = ""
                            If WHEREClause.Trim <> "" Then DeleteSQL = DeleteSQL & " AND " & WHEREClause

                            'Delete the old records from the database
                            Me.ForecastDBI.RunNonQuery(Me.ForecastDB, DeleteSQL, 1800, msg2)
                            If msg2 IsNot Nothing AndAlso msg2.Trim <> "" Then Throw New System.Exception(msg2)
                        Catch ex As Exception
                            'Stop here so that old data in Forecast is not duplicated
                            Throw
                        End Try

                        'Build a conversion table from incoming dates to forecast groups if any to support later validation
                        bw.ReportProgress(0, New GenerationState("Loading Data...", 0, -1))
                        dates = BuildDateLookup()
                        If dates Is Nothing Then Throw New System.Exception("Unable to build the calendar date lookup")

                        '... iterate through the rows, inserting as neccesary
                        FirstRowPassed2 = True
                        count = 0
                        Sequence.NextVal(SummaryRowcount + 1, SequenceVal, SequenceAffected)
                        For Each sr In dtData.Rows

                            SequenceVal += 1

                            If bw.CancellationPending Then Exit Sub

                            FirstRowPassed = True
                            For Each fs In fsc
                                If Not fs.SimpleColumnName.ToUpper = "BSDP_JUL_DATE_GROUPING" And _
                                Not fs.SimpleColumnName.ToUpper = "BSDP_DATE_GROUPING" And _
                                Not fs.SimpleColumnName.ToUpper = "RECORD_ID" And _
                                Not fs.SimpleColumnName.ToUpper = "USERNAME" And _
                                Not fs.SimpleColumnName.ToUpper = "DATE_MODIFIED" And _
                                Not fs.SimpleColumnName.ToUpper = "EVENT_ID" And _
                                Not fs.SimpleColumnName.ToUpper = "DATA_TYPE" Then

                                    If IsDBNull(sr(fs.SimpleColumnName)) Then
                                        NonSourceColumnValue = fs.MapToDefaultValue
                                    Else
                                        NonSourceColumnValue = sr(fs.SimpleColumnName).ToString
                                    End If

                                    If fs.IsDateType Then
                                        outputDT = CType(NonSourceColumnValue.Trim, Date)
                                        NonSourceColumnValue = Format(outputDT, m_ConnObject.DefaultDateFormat).ToUpper
                                    End If

                                    If FirstRowPassed = True Then
                                        FirstRowPassed = False
                                        Value = ""
                                    Else
                                        Value = ","
                                        SummaryWorkString.Append(Value)
                                    End If
                                    SummaryWorkString.Append(fs.PrepForSQL(NonSourceColumnValue, m_ConnObject.ConnectionType))
                                End If
                            Next

                            'jul date 
                            jul_date = "0"

                            'DATE_GROUP field integer value
                            If Not IsDBNull(sr(Def.DateField)) Then
                                outputDT = CDate(sr(Def.DateField))
                                dli = CType(dates.Item(Format(outputDT, "yyyyMMdd")), DateLookupInfo)
                                If dli IsNot Nothing Then
                                    jul_date = dli.JUL_DATE
                                End If
                                If jul_date Is Nothing Then
                                    jul_date = ""
                                End If
                            End If
                            SummaryWorkString.Append("," & jul_date)

                            'Cal_date
                            cal_date = ""
                            If Not IsDBNull(sr(Def.DateField)) Then
                                outputDT = CDate(sr(Def.DateField))
                                dli = CType(dates.Item(Format(outputDT, "yyyyMMdd")), DateLookupInfo)
                                If dli IsNot Nothing Then
                                    cal_date = Format(dli.CAL_DATE, m_ConnObject.DefaultDateFormat)
                                End If
                                If cal_date Is Nothing Then
                                    cal_date = ""
                                End If
                            End If
                            If cal_date.Trim = "" Then
                                SummaryWorkString.Append(",NULL")
                            Else
                                SummaryWorkString.Append(",'" & cal_date & "'")
                            End If

                            SummaryWorkString.Append("," & prep(HISTORY_NAME))
                            'NOTE: RECORD_ID
                            SummaryWorkString.Append("," & SequenceVal.ToString)
                            SummaryWorkString.Append("," & prep("System"))
                            SummaryWorkString.Append("," & prep(Format(Now(), m_ConnObject.DefaultDateFormat)))
                            SummaryWorkString.Append(", NULL") 'Event ID

                            If m_ConnObject.ConnectionType = ConnectionTypes.MySQL Then
                                If FirstRowPassed2 = True Then
                                    FirstRowPassed2 = False
                                    QueryWorkString.Append(sql1 & " VALUES(" & SummaryWorkString.ToString & "),")
                                Else
                                    QueryWorkString.Append("(" & SummaryWorkString.ToString & "),")
                                End If
                            Else
                                QueryWorkString.Append(sql1 & " VALUES(" & SummaryWorkString.ToString & "); ")
                            End If

                            SummaryWorkString.Length = 0
                            count += 1
                            insertcount += 1
                            If count >= RowsPerTransaction Then
                                count = 0
                                FirstRowPassed2 = True
                                sql = QueryWorkString.ToString
                                QueryWorkString.Length = 0
                                If sql.Chars(sql.Length - 1) = "," Then sql = sql.Substring(0, sql.Length - 1)
                                If m_ConnObject.ConnectionType = ConnectionTypes.Oracle Then sql = ForecastDBI.FormatBatchSQLForOracle(sql)
                                transcount = ForecastDBI.RunNonQuery(ForecastDB, sql, 1800, msg2)
                                If msg2 Is Nothing Then msg2 = ""
                                If msg2.Trim <> "" Then
                                    Log = Log & vbCrLf & msg2 & vbCrLf & "SQL DUMP: " & vbCrLf & sql
                                    Throw New System.Exception(msg2)
                                Else
                                    Log = Log & vbCrLf & "SQL INSERTED: " & transcount.ToString
                                End If
                                sql = ""
                                If SummaryRowcount > 0 Then
                                    pcntCount = CInt(Math.Abs(insertcount / SummaryRowcount * 100))
                                End If
                                bw.ReportProgress(0, New GenerationState("Loading Rows " & Format(insertcount, "###,###,###,##0") & " of " & Format(SummaryRowcount, "###,###,###,##0"), pcntCount, -1))
                            End If
                        Next

                        '... finish up last segment if neccessary 
                        sql = QueryWorkString.ToString
                        QueryWorkString.Length = 0
                        If Not sql Is Nothing AndAlso sql.Trim <> "" Then
                            If sql.Chars(sql.Length - 1) = "," Then sql = sql.Substring(0, sql.Length - 1)
                            If m_ConnObject.ConnectionType = ConnectionTypes.Oracle Then sql = ForecastDBI.FormatBatchSQLForOracle(sql)
                            transcount = ForecastDBI.RunNonQuery(ForecastDB, sql, 1800, msg2)
                            If msg2 Is Nothing Then msg2 = ""
                            If msg2.Trim <> "" Then
                                Log = Log & vbCrLf & msg2 & vbCrLf & "SQL DUMP: " & vbCrLf & sql
                                Throw New System.Exception(msg2)
                            Else
                                Log = Log & vbCrLf & "SQL INSERTED: " & transcount.ToString
                            End If
                            sql = ""
                            pcntCount = 100
                            bw.ReportProgress(0, New GenerationState("Finalizing Load", pcntCount, -1))
                        End If

                        Dim result As Integer = 0, msg3 As String = ""

                        bw.ReportProgress(0, New GenerationState("Pivoting Source Data...", 90, -1))
                        WriteHistoryPivotData(Me.Def.Id & "_PIVOT", "", Date.MinValue, result, msg3)
                        If msg3 Is Nothing Then msg3 = ""
                        If msg3.Trim <> "" Then
                            Throw New System.Exception(msg3)
                        End If

                        bw.ReportProgress(0, New GenerationState("Load complete...", 100, -1))
                    End If

                Catch ex As Exception
                    Log = Log & vbCrLf & "Exception in LoadForecastFromBlueSky(): " & vbCrLf & ex.Message & mNL
                    Throw ex
                Finally
                    If bs_es_services IsNot Nothing Then
                        bs_es_services.Dispose()
                        bs_es_services = Nothing
                    End If

                    If Not qdm Is Nothing Then
                        qdm.Cleanup()
                        qdm = Nothing
                    End If
                    If Not dsResults Is Nothing Then
                        dsResults.Dispose()
                        dsResults = Nothing
                    End If
                    If Not dtData Is Nothing Then
                        dtData.Dispose()
                        dtData = Nothing
                    End If
                    sr = Nothing
                End Try
            Catch ex As Exception
                Log = Log & vbCrLf & "Exception in LoadForecastFromBlueSky(): " & vbCrLf & ex.Message & mNL
                Dim tv As TextViewer = Nothing
                Try
                    tv = New TextViewer
                    tv.Text = "Error"
                    tv.SetText("ERROR: " & vbCrLf & vbCrLf & ex.Message)
                    tv.ShowDialog()
                Catch ex2 As Exception
                Finally
                    tv = Nothing
                End Try
                Exit Sub
            Finally
            End Try
        End If

    End Sub

    Public Function InjectWHEREClause(ByVal WHEREClause As String, ByVal sql As String) As String

        Dim workString1 As String = "", workString2 As String = "", result As String = ""
        Dim lenString1 As Integer = 0, whereIndex As Integer = 0
        Try
            result = sql
            If sql Is Nothing Then Return Nothing
            If sql.Trim = "" Then Return sql

            If WHEREClause Is Nothing Then WHEREClause = ""
            If WHEREClause.Trim <> "" Then
                If WHEREClause.Trim.ToUpper.StartsWith("WHERE") Then WHEREClause = WHEREClause.Trim.Substring(5)
                whereIndex = InStr(sql.ToUpper, "WHERE ")
                lenString1 = InStr(sql.ToUpper, "GROUP BY ")
                If whereIndex <= 0 Then WHEREClause = " WHERE " & WHEREClause Else WHEREClause = " AND " & WHEREClause
                If lenString1 > 0 Then
                    workString1 = sql.Substring(0, lenString1 - 1)
                    workString2 = sql.Substring(lenString1 - 1)
                    result = workString1 & WHEREClause & " " & workString2
                Else
                    result = sql & WHEREClause
                End If
            End If
        Catch ex As Exception
            result = sql
        End Try
        Return result
    End Function

    Public Function WrappedSQLWHEREClause(ByVal WHEREClause As String, ByVal sql As String) As String

        Dim result As String = ""

        Try
            result = sql
            If sql Is Nothing Then Return Nothing
            If sql.Trim = "" Then Return sql

            If WHEREClause Is Nothing Then WHEREClause = ""
            If WHEREClause.Trim <> "" Then
                If WHEREClause.Trim.ToUpper.StartsWith("WHERE") Then WHEREClause = WHEREClause.Trim.Substring(5)

                WHEREClause = " WHERE " & WHEREClause

                result = "SELECT * FROM (" & sql & ") a "

                result = result & WHEREClause

            End If
        Catch ex As Exception
            result = sql
        End Try
        Return result
    End Function

    Public Function BuildDateLookup() As Hashtable
        'this builds a lookup table for date->group (both additive and 1-for-1) to validate for collisions in the source data
        Dim result As Hashtable = Nothing
        Dim cd As Date
        Dim DateGroup As Integer
        Dim cmd As System.Data.Common.DbCommand = Nothing, rs As System.Data.Common.DbDataReader = Nothing, jul_date As String = ""
        Dim errStr1 As String = "", sql1 As String = ""

        Dim dli As DateLookupInfo, caldate_for_group_date As Date

        Try
            If Not IsForecastDatabaseOpen() Then
                Throw New System.Exception("Forecast database is not open")
            End If

            Select Case Def.GroupedIntoType
                Case ForecastDefinition.GroupedIntoTypes.DailyBuckets
                    sql1 = "SELECT CALENDAR_DATE, JULIAN_DATE AS DATE_GROUP, CALENDAR_DATE AS CAL_DATE_GROUP FROM CALENDAR"
                Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                    sql1 = "SELECT CALENDAR_DATE, JUL_WEEK_BEGIN_DT AS DATE_GROUP, WEEK_BEGIN_DT AS CAL_DATE_GROUP FROM CALENDAR"
                Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
                    sql1 = "SELECT CALENDAR_DATE, JUL_FIRST_DAY_OF_MONTH AS DATE_GROUP, FIRST_DAY_OF_MONTH AS CAL_DATE_GROUP FROM CALENDAR"
                Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                    sql1 = "SELECT CALENDAR_DATE, JUL_FIRST_DAY_OF_QUARTER AS DATE_GROUP, FIRST_DAY_OF_QUARTER AS CAL_DATE_GROUP FROM CALENDAR"
                Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
                    sql1 = "SELECT CALENDAR_DATE, JUL_FIRST_DAY_OF_YEAR AS DATE_GROUP, FIRST_DAY_OF_YEAR AS CAL_DATE_GROUP FROM CALENDAR"
            End Select

            cmd = Me.ForecastDB.CreateCommand
            rs = ForecastDBI.RunQuery(Me.ForecastDB, cmd, sql1, 1800, errStr1)
            If Not rs Is Nothing Then
                result = New Hashtable
                While rs.Read
                    cd = Nothing
                    caldate_for_group_date = Nothing

                    If Not IsDBNull(rs("CALENDAR_DATE")) Then
                        cd = CType(rs("CALENDAR_DATE"), Date)
                    End If
                    If Not IsDBNull(rs("CAL_DATE_GROUP")) Then
                        caldate_for_group_date = CType(rs("CAL_DATE_GROUP"), Date)
                    End If
                    DateGroup = 0
                    jul_date = "0"
                    If Not IsDBNull(rs("DATE_GROUP")) Then
                        DateGroup = CType(rs("DATE_GROUP"), Integer)
                        jul_date = DateGroup.ToString
                    End If

                    If Not result.Item(Format(cd, "yyyyMMdd")) Is Nothing Then
                        'Skip for now - get the first one
                    Else
                        'We allow the user to pick the day they want in weekly or yearly calculations
                        'So we need to add a cal date to represent the actual date of the week chosen
                        dli = New DateLookupInfo
                        dli.CAL_DATE = caldate_for_group_date
                        dli.JUL_DATE = jul_date

                        result.Add(Format(cd, "yyyyMMdd"), dli)
                    End If
                End While
            End If

        Catch ex As Exception
        Finally
            If Not rs Is Nothing Then
                rs.Close()
                rs = Nothing
            End If
            If Not cmd Is Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
        End Try
        Return result
    End Function

    Public Function GetJulianDateArrayBasedOnDateGroup(ByVal FromDate As Date, ByVal ToDate As Date) As ArrayList
        Dim result As ArrayList = New ArrayList
        Dim cd As Date, DateGroup As Integer
        Dim cmd As System.Data.Common.DbCommand = Nothing, rs As System.Data.Common.DbDataReader = Nothing
        Dim errStr1 As String = "", sql1 As String = "", normalizedString As String = ""
        Dim fromdate_string As String = "", todate_string As String = ""

        Try
            If Not IsForecastDatabaseOpen() Then
                Throw New System.Exception("Forecast database is not open")
            End If

            fromdate_string = GetCorrespondingGroupDateFormatted(FromDate)
            todate_string = GetCorrespondingGroupDateFormatted(ToDate)

            Select Case Def.GroupedIntoType
                Case ForecastDefinition.GroupedIntoTypes.DailyBuckets
                    sql1 = "SELECT JULIAN_DATE AS DATE_GROUP FROM CALENDAR"
                    sql1 = sql1 & " WHERE (CALENDAR_DATE >= " & prep(fromdate_string) & " AND CALENDAR_DATE <= " & prep(todate_string) & ")"
                    sql1 = sql1 & " GROUP BY JULIAN_DATE"
                    sql1 = sql1 & " ORDER BY JULIAN_DATE"
                Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                    sql1 = "SELECT JUL_WEEK_BEGIN_DT AS DATE_GROUP FROM CALENDAR"
                    sql1 = sql1 & " WHERE (CALENDAR_DATE >= " & prep(fromdate_string) & " AND CALENDAR_DATE <= " & prep(todate_string) & ")"
                    sql1 = sql1 & " GROUP BY JUL_WEEK_BEGIN_DT"
                    sql1 = sql1 & " ORDER BY JUL_WEEK_BEGIN_DT"
                Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
                    sql1 = "SELECT JUL_FIRST_DAY_OF_MONTH AS DATE_GROUP FROM CALENDAR"
                    sql1 = sql1 & " WHERE (CALENDAR_DATE >= " & prep(fromdate_string) & " AND CALENDAR_DATE <= " & prep(todate_string) & ")"
                    sql1 = sql1 & " GROUP BY JUL_FIRST_DAY_OF_MONTH"
                    sql1 = sql1 & " ORDER BY JUL_FIRST_DAY_OF_MONTH"
                Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                    sql1 = "SELECT JUL_FIRST_DAY_OF_QUARTER AS DATE_GROUP FROM CALENDAR"
                    sql1 = sql1 & " WHERE (CALENDAR_DATE >= " & prep(fromdate_string) & " AND CALENDAR_DATE <= " & prep(todate_string) & ")"
                    sql1 = sql1 & " GROUP BY JUL_FIRST_DAY_OF_QUARTER"
                    sql1 = sql1 & " ORDER BY JUL_FIRST_DAY_OF_QUARTER"
                Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
                    sql1 = "SELECT JUL_FIRST_DAY_OF_YEAR AS DATE_GROUP FROM CALENDAR"
                    sql1 = sql1 & " WHERE (CALENDAR_DATE >= " & prep(fromdate_string) & " AND CALENDAR_DATE <= " & prep(todate_string) & ")"
                    sql1 = sql1 & " GROUP BY JUL_FIRST_DAY_OF_YEAR"
                    sql1 = sql1 & " ORDER BY JUL_FIRST_DAY_OF_YEAR"
            End Select

            cmd = Me.ForecastDB.CreateCommand
            rs = ForecastDBI.RunQuery(Me.ForecastDB, cmd, sql1, 1800, errStr1)
            If Not rs Is Nothing Then
                While rs.Read
                    cd = Nothing

                    DateGroup = 0
                    normalizedString = "0"
                    If Not IsDBNull(rs("DATE_GROUP")) Then
                        DateGroup = CType(rs("DATE_GROUP"), Integer)
                        normalizedString = DateGroup.ToString
                    End If

                    result.Add(normalizedString)

                End While
            End If

        Catch ex As Exception
        Finally
            If Not rs Is Nothing Then
                rs.Close()
                rs = Nothing
            End If
            If Not cmd Is Nothing Then
                cmd.Dispose()
                cmd = Nothing
            End If
        End Try
        Return result
    End Function

#End Region


End Class
