' Builds and runs the SQL that moves a forecast model's data between its per-model tables, named
' Def.Id plus _HISTORY, _STAGING, _FORECAST or _FORECAST_TEMP. History can be read as a plain
' column list with an optional WHERE clause. GetHistoryData can instead reshape it into one row
' per group and year, with each period column renamed to its date and registered in
' Def.HistoryDates. The forecast side drops and recreates the forecast tables from the staging
' schema and the horizon dates, and builds a matching INSERT column list, so the table layout and
' the INSERT template must keep the same column order. Most methods first require
' IsForecastDatabaseOpen and append the generated SQL and any error text to Log.
Imports System.Data.Common

Imports BrasaZa

Partial Public Class ForecastGenerator


   ''' <summary>
   ''' Lists every column of the &lt;Id&gt;_HISTORY table as the live schema reports it, one per
   ''' line, then appends WHEREClause verbatim after a space, so the caller must include the WHERE
   ''' keyword itself. Only the row-based pivot type gets columns and a FROM. If an exception is
   ''' caught it is logged and shown, and the string built up to that point is returned. Returns an
   ''' empty string when Def is Nothing.
   ''' </summary>
   Public Function BuildHistorySelectStatement(ByVal WHEREClause As String) As String
      '-----------------------------------------------------------------------------------
      ' creates a SELECT statement to be used to pull history from the history table
      '-----------------------------------------------------------------------------------

      Dim sql As String = ""
      Dim fieldname As String = ""
      Dim Counter As Int32 = 0
      Dim Ctr As Int32 = 0
      Dim crlf As String = ControlChars.NewLine
      Dim PeriodDate As String = ""
      Dim MinDateMisc As String = ""
      Dim FirstField As Boolean = True
      Dim commaStr As String = ""
      Dim SelectFieldListArray As New ArrayList
      Dim attrsStr As String = ""                                 'stores additional non-pivot fields
      Dim fld As DBInstance.DatabaseClasses.FileStructure
      Dim Fields As DBInstance.DatabaseClasses.FileStructureCollection

      ' set the object for the current model
      If Def Is Nothing Then
         Return ""
      End If

      ' make sure the forecast database is open
      If Not IsForecastDatabaseOpen() Then
         Log += crlf + "Forecast database is not open in BuildHistoryInsertStatementTemplate()" + crlf
         Throw New Exception("Forecast database is not open")
      End If

      Try
         ' get the select clause first
         '----------------------------
         sql = "SELECT "

         If Def.DataPivotType = ForecastDefinition.DataPivotTypes.RowBased Then

            ' The column list comes from the database schema at run time, not from Def, so it
            ' follows whatever the history table currently holds.
            Fields = ForecastDBI.GetTableSchema(Def.Id + "_HISTORY")
            For Each fld In Fields
               ' The first column gets no leading separator; later ones start with an indented
               ' comma so the logged SQL reads one column per line.
               If FirstField = True Then
                  commaStr = ""
                  FirstField = False
               Else
                  commaStr = "     ,"
               End If
               sql = sql + commaStr + fld.SimpleColumnName + crlf
            Next
            If Def.GroupFields.Count = 1 Then
               commaStr = ","
            End If

            sql = sql + " FROM " + Def.Id + "_HISTORY"

            '--------------------------------------
            ' add the WHERE clause if there is one
            If WHEREClause Is Nothing Then
               ' A Nothing or blank clause leaves the statement unfiltered.
               WHEREClause = ""
            End If
            If Not WHEREClause.Trim = "" Then
               sql = sql + " " + WHEREClause
            End If
            Log += crlf + "Generated in BuildHistoryInsertStatementTemplate()" + crlf + "     " + sql + crlf
         End If

      Catch ex As Exception
         ' Errors are logged and shown to the user rather than rethrown, so the caller receives
         ' whatever had been built before the failure.
         Log += crlf + "Exception in BuildHistoryInsertStatementTemplate()" + crlf + "     " + ex.Message + crlf
         NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
      End Try

      Log += crlf + "----------------------------------------------------------" + crlf
      Return sql

   End Function

   ''' <summary>
   ''' Reshapes the history of Def.LastMeasureSelected into rows of group fields, a HistoryYear and
   ''' one column per period. It cuts the measure's period columns into blocks of Def.PPY and writes
   ''' one SELECT per block, joined with UNION ALL. Each real period column is aliased to its date
   ''' as yyyyMMdd, and every column, real or padding, is registered in Def.HistoryDates with its
   ''' ordinal in the row, so Def.HistoryDates is cleared and refilled on each call. Returns Nothing
   ''' when no SELECT is kept, and rethrows any exception after logging it.
   ''' </summary>
   Public Function GetHistoryData() As DataTable
      '-------------------------------------
      ' runs a modified version of the insert to forecast SQL script to
      ' get the data needed for the history grid.  Returns a dataTable
      ' of data
      '-------------------------------------

      Dim InsertStatement As String = ""
      Dim Sql As String = ""
      Dim Data As DataTable = Nothing
      Dim ReturnStatus As String = ""
      Dim SourcePeriodCols As ArrayList = Nothing
      Dim ReverseSourcePeriodArray As ArrayList = Nothing
      Dim SourcePeriodCount As Int32 = 0
      Dim FirstYearSource As Int32 = 0
      Dim FirstInTimePeriod As Int32 = 0
      Dim FirstPeriod As Int32 = 0
      Dim FieldName As String = ""
      Dim FirstField As Boolean = True
      Dim CommaStr As String = ""
      Dim FirstDate As Date = Now
      Dim PeriodDate As Date = Now
      Dim FirstDateStr As String = ""
      Dim FirstSQLStatement As Boolean = True
      Dim InsertOnlyOne As String = ""
      Dim crlf As String = ControlChars.NewLine
      Dim PeriodDateStr As String = ""
      Dim AddMoreColumns As Int32 = 0
      Dim TotalColumns As Int32 = 0
      Dim LastPeriodColumns As Int32 = 0
      Dim SourceDateCount As Int32 = 0
      Dim DistinctYears As New Hashtable
      Dim DistinctYear As CountDistinct = Nothing
      Dim YearHistoryStr As String = ""
      Dim CountField As Int32 = 0
      Dim LastHash As Hashtable = New Hashtable
      Dim sortStr As String = ""
      Dim ytd As Boolean
      Dim YearDateList As ArrayList
      Dim Strings() As String

      ' make sure the forecast database is open
      If Not IsForecastDatabaseOpen() Then
         Log += crlf + "Forecast database is not open in GetHistoryData()" + crlf
         Throw New Exception("Forecast database is not open")
      End If

      Try
         ' create an empty history if the HistoryDates object is empty
         If Def.HistoryDates Is Nothing Then
            ' A missing bucket collection is created so the Clear and Add calls below always have
            ' an object to work on.
            Def.HistoryDates = New HistoryBuckets
         End If
         Def.HistoryDates.Clear()

         SourcePeriodCols = GetHistoryDataFieldsForSingleMeasure(Def.LastMeasureSelected)
         SourcePeriodCount = SourcePeriodCols.Count
         ' Worked example: 30 source columns with Def.PPY of 12 gives FirstYearSource =
         ' Ceiling(2.5) = 3 blocks, TotalColumns = 36 and AddMoreColumns = 6, the number of
         ' padding columns needed to fill the short block. When the count divides evenly,
         ' AddMoreColumns stays 0.
         FirstYearSource = CInt(Math.Ceiling(SourcePeriodCount / Def.PPY))
         TotalColumns = FirstYearSource * Def.PPY
         If SourcePeriodCount <> TotalColumns Then
            AddMoreColumns = TotalColumns - SourcePeriodCount
         End If

         ' Blocks are walked from the highest column positions down, so the first SELECT in the
         ' UNION covers the last Def.PPY source columns.
         For FirstPeriod = FirstYearSource To 1 Step -1 ' one SELECT per year of history
            CountField = 0
            ytd = False
            ' Every SELECT after the first is prefixed with UNION ALL, which keeps rows even when
            ' different blocks produce identical values.
            If FirstSQLStatement Then
               FirstSQLStatement = False
               InsertOnlyOne = ""
            Else
               InsertOnlyOne = crlf + " UNION ALL " + crlf
            End If
            YearDateList = New ArrayList
            ' Collects the block's 1-based column positions from high to low, shifted down by
            ' AddMoreColumns so the shortfall lands on the lowest block. With the example above,
            ' block 3 takes positions 30 to 19 and block 2 takes 18 to 7. Block 1 runs from 6 to
            ' -5, and only positions 6 to 1 exist, hence the positive check and the -1 when
            ' indexing.
            For FirstInTimePeriod = ((Def.PPY * FirstPeriod) - AddMoreColumns) To (((Def.PPY * FirstPeriod) - Def.PPY) + 1) - AddMoreColumns Step -1
               If (FirstInTimePeriod > 0) Then
                  YearDateList.Add(SourcePeriodCols.Item(FirstInTimePeriod - 1))
               End If
            Next
            SourceDateCount = YearDateList.Count
            FirstField = True
            sortStr = ""
            ' Group fields start each SELECT, and CountField counts them so that it later equals
            ' the zero-based ordinal of each column in the row. The sort list is rebuilt the same
            ' way on every pass, and the last one is used for the outer ORDER BY.
            For Each FieldName In Def.GroupFields
               If FirstField = True Then
                  FirstField = False
                  CommaStr = ""
               Else
                  CommaStr = ","
               End If
               Sql = Sql + CommaStr + FieldName + crlf
               CountField += 1
               sortStr = sortStr + CommaStr + FieldName
            Next
            ' Rows come back newest HistoryYear first, then ordered by the group fields.
            If sortStr = "" Then
               sortStr = "HistoryYear DESC"
            Else
               sortStr = "HistoryYear DESC," + sortStr
            End If

            ' After the loop, CommaStr is already a comma when there are two or more group fields,
            ' but with exactly one it was left empty, so it is forced here to separate that field
            ' from HistoryYear.
            If Def.GroupFields.Count = 1 Then        ' more commas needed when fewer than 2 GroupFields
               CommaStr = ","
            End If
            ' Only the lowest block is padded: in the example it holds 6 real columns plus 6
            ' markers, giving the full 12.
            If FirstPeriod = 1 Then
               For FirstInTimePeriod = 1 To AddMoreColumns   ' add more empty columns
                  YearDateList.Add("*EMPTYBUCKET*")
               Next
            End If
            ' Reversal puts the block in ascending position order, so in the padded block the
            ' markers come first. Example: [6,5,4,3,2,1, marker x6] becomes [marker x6,
            ' 1,2,3,4,5,6].
            ReverseSourcePeriodArray = ReverseArrayListOrder(YearDateList)
            FirstInTimePeriod = 0

            ' get the distinct years in the distinct date source values
            DistinctYear = Nothing
            DistinctYear = New CountDistinct

            ' Each period column name must carry an integer Julian value between its first
            ' character and its first underscore. That value is turned into a date and its year is
            ' counted. A name that does not fit makes the conversion throw, which aborts the whole
            ' call through the rethrowing Catch.
            For FirstInTimePeriod = 0 To ReverseSourcePeriodArray.Count - 1
               If ReverseSourcePeriodArray.Item(FirstInTimePeriod) <> "*EMPTYBUCKET*" Then
                  FirstDateStr = CType(ReverseSourcePeriodArray.Item(FirstInTimePeriod), String)
                  Strings = FirstDateStr.Split("_")
                  FirstDateStr = Strings(0)
                  FirstDateStr = FirstDateStr.Substring(1)
                  FirstDate = JulianToDateTime(CType(FirstDateStr, Int32))
                  DistinctYear.Add((FirstDate.Year).ToString)
               End If
            Next

            ' The block is labelled with the value CountDistinct reports as the maximum of the
            ' years it counted.
            YearHistoryStr = DistinctYear.GetMaxValue

            ' If an earlier block already used that label, this block takes the year before, so
            ' two blocks whose dates reach into the same calendar year still get distinct
            ' HistoryYear values.
            If LastHash.Item(YearHistoryStr) IsNot Nothing Then
               YearHistoryStr = CType(CType(YearHistoryStr, Int32) - 1, String)
            End If

            ' add this year to the list of all years so far
            LastHash.Add(YearHistoryStr, YearHistoryStr)

            ' The year is emitted as a literal column, so every row from this SELECT carries the
            ' same HistoryYear.
            Sql = Sql + CommaStr + YearHistoryStr + " As ""HistoryYear""" + crlf
            CountField += 1

            ' reset the period number back to 1 since we're starting a new month or year
            '----------------------------------------------------------------------------
            FirstInTimePeriod = 1

            ' Real columns are renamed to their yyyyMMdd date, and markers become constant 0
            ' columns named EMPTY1, EMPTY2 and so on, numbered within the block. Both kinds are
            ' registered in Def.HistoryDates under the block's year and row ordinal, markers with
            ' Date.MinValue as their date. Example: with two group fields, HistoryYear sits at
            ' ordinal 2 and the first period column at ordinal 3.
            For Each FieldName In ReverseSourcePeriodArray
               If FieldName <> "*EMPTYBUCKET*" Then
                  FirstDateStr = FieldName
                  Strings = FirstDateStr.Split("_")
                  FirstDateStr = Strings(0)
                  FirstDateStr = FirstDateStr.Substring(1)
                  PeriodDate = JulianToDateTime(CType(FirstDateStr, Int32))
                  PeriodDateStr = Format(PeriodDate, "yyyyMMdd")
                  Sql = Sql + CommaStr + FieldName + " As """ + PeriodDateStr + """" + crlf

                  ' add this bucket to the history dates collection
                  Def.HistoryDates.Add(YearHistoryStr, CountField, PeriodDate)
               Else
                  Sql = Sql + CommaStr + "0 As ""EMPTY" + FirstInTimePeriod.ToString + """" + crlf
                  Def.HistoryDates.Add(YearHistoryStr, CountField, Date.MinValue)

                  FirstInTimePeriod += 1
               End If
               CountField += 1
            Next

            ' set the empty buckets to their proper index
            Def.HistoryDates.GuessEmptyBuckets(Def.GroupedIntoType)

            ' The select list is wrapped with SELECT and FROM only once it is complete, which is
            ' why Sql is reset at the end of each pass.
            Sql = "SELECT " + crlf + Sql + " FROM " + Def.Id + "_HISTORY"

            ' FirstDate holds the last real date parsed in this block. If its calendar year was
            ' already seen in an earlier block, the block is marked ytd and its SELECT is left out
            ' of the UNION.
            If DistinctYears.Item(FirstDate.Year) Is Nothing Then
               DistinctYears.Add(FirstDate.Year, FirstDate.Year)
            Else
               ytd = True
            End If
            If Not ytd Then
               InsertStatement = InsertStatement + InsertOnlyOne + Sql
            End If
            Sql = ""
         Next
         Log += crlf + "Generated in GetHistoryData(): " + crlf + InsertStatement
         If InsertStatement Is Nothing Then
            InsertStatement = ""
         End If
         ' With no SELECT kept there is nothing to run, and Nothing is returned instead of an
         ' empty table.
         If InsertStatement.Trim = "" Then
            Data = Nothing
            Log += crlf + "----------------------------------------------------------" + crlf
            Return Data
         End If
         ' The UNION is wrapped in a derived table aliased a so that one ORDER BY applies across
         ' all blocks, and the HistoryYear alias can be sorted on as a column of that table.
         InsertStatement = "SELECT * FROM (" + crlf + InsertStatement + ") a ORDER BY " + sortStr
         Data = ForecastDBI.RunQuery(InsertStatement, 1800, ReturnStatus)
         If Data IsNot Nothing Then
            ' The result table is given the name HISTORY whenever the query returns one.
            Data.TableName = "HISTORY"
         End If
      Catch ex As Exception
         Log += crlf + "Exception in GetHistoryData(): " + crlf + "     " + ex.Message
         Data = Nothing
         ' Unlike the statement builders, this method logs failures and rethrows them, so the
         ' caller sees the error.
         Throw ex
      End Try

      Log += crlf + "----------------------------------------------------------" + crlf
      Return Data

   End Function

   ''' <summary>
   ''' Selects the Def.GroupFields columns, comma-separated and in their listed order, from the
   ''' &lt;Id&gt;_HISTORY table with no WHERE or ORDER BY, and returns the query result. The
   ''' generated SQL is logged. Exceptions are logged and rethrown, and a closed database throws
   ''' before anything runs.
   ''' </summary>
   Public Function GetHistoryGroupData() As DataTable
      '-----------------------------------------------
      ' brings back the distinct group by values from the history table
      '-----------------------------------------------
      Dim FieldName As String = ""
      Dim Data As DataTable = Nothing
      Dim Sql As String = ""
      Dim bucketNum As Int32 = 0
      Dim ReturnStatus As String = ""
      Dim FirstGroupEntry As Boolean = True
      Dim CommaStr As String = ""

      Dim GroupSelect As String = ""

      If Not IsForecastDatabaseOpen() Then
         Throw New Exception("Forecast database is not open")
      End If

      Try
         Sql = "SELECT "

         For Each FieldName In Def.GroupFields
            If FirstGroupEntry = True Then
               FirstGroupEntry = False
               CommaStr = ""
            Else
               CommaStr = ", "
            End If
            Sql = Sql + CommaStr + FieldName
            GroupSelect = GroupSelect + CommaStr + FieldName
         Next
         If Def.GroupFields.Count = 1 Then
            CommaStr = ","
         End If
         Sql = Sql + " FROM " + Def.Id + "_HISTORY"

         Log += mNL + "Generated in GetHistoryGroupData(): " + mNL + Sql
         Data = ForecastDBI.RunQuery(Sql, 1800, ReturnStatus)

      Catch ex As Exception
         Log += mNL + "Exception in GetHistoryGroupData(): " + mNL + "     " + ex.Message
         Data = Nothing
         Throw ex
      End Try

      Log += mNL + "----------------------------------------------------------" + mNL
      Return Data
   End Function

   ''' <summary>
   ''' Appends WHEREClause verbatim after the table name, so it must start with the WHERE keyword,
   ''' and returns RECORD_ID from the first returned row. If the table is Nothing, has no rows or
   ''' holds DBNull there, the result is 0, so 0 also means nothing was found.
   ''' </summary>
   Public Function GetHistoryRecordId(ByVal WHEREClause As String) As Int32
      '---------------------------------------------------------------------
      ' obtains a RECORD_ID value from the history table given a WHERE clause
      '---------------------------------------------------------------------
      Dim FieldName As String = ""
      Dim Data As DataTable = Nothing
      Dim Sql As String = ""
      Dim ReturnStatus As String = ""
      Dim FirstBucketEntry As Boolean = True
      Dim CommaStr As String = ""

      Dim GroupSelect As String = ""
      Dim RecordId As Int32 = 0

      If Not IsForecastDatabaseOpen() Then
         Throw New Exception("Forecast database is not open")
      End If

      Try
         Sql = "SELECT RECORD_ID FROM " + Def.Id + "_HISTORY "

         Sql += WHEREClause

         Log += mNL + "Generated in GetHistoryRecordId(): " + mNL + Sql
         Data = ForecastDBI.RunQuery(Sql, 1800, ReturnStatus)
         If Data IsNot Nothing Then
            If Data.Rows.Count > 0 Then
               ' Only the first row is read, so when the clause matches several rows the
               ' database's row order decides which id is returned.
               If Not IsDBNull(Data.Rows(0).Item("RECORD_ID")) Then
                  RecordId = Data.Rows(0).Item("RECORD_ID")
               End If
            End If
         End If

      Catch ex As Exception
         Log += mNL + "Exception in GetHistoryRecordId(): " + mNL + "     " + ex.Message
         Data = Nothing
         Throw ex
      End Try

      Log += mNL + "----------------------------------------------------------" + mNL
      Return RecordId

   End Function

   ''' <summary>
   ''' Deletes the &lt;Id&gt;_HISTORY rows matched by HistoryWHERE, which is appended verbatim and
   ''' must carry its own WHERE keyword; an empty string deletes every row. It does not check that
   ''' the forecast database is open first. Errors reported by the database come back in the
   ''' returned status and are shown only when ShowError is True. A thrown exception is caught and
   ''' optionally shown, and the return value is then whatever status had been set before it.
   ''' </summary>
   Public Function ClearHistoryData(ByVal HistoryWHERE As String, ByVal ShowError As Boolean) As String
      '-----------------------------------------------------------------------------------------------
      ' sends a delete statement to delete data from the history table (like records that pass a WHERE clause)
      ' returns an error string if it exists.
      '-----------------------------------------------------------------------------------------------

      Dim ReturnStatus As String = ""
      Dim sql As String = ""
      Dim RowsAffected As Int32 = 0

      Try
         sql = ""
         sql = sql + "DELETE" + " FROM " + Def.Id + "_HISTORY "
         sql = sql + HistoryWHERE
         RowsAffected = ForecastDBI.RunNonQuery(ForecastDbConnectionObject, sql, 1800, ReturnStatus)
         If ReturnStatus Is Nothing Then
            ReturnStatus = ""
         End If

         ' Success is judged only by ReturnStatus being blank after the call.
         If Not ReturnStatus.Trim = "" Then
            If ShowError Then
               NorteVo.Globals.bsMessageBox(ReturnStatus, , , "Error")
            End If
         End If

      Catch ex As Exception
         If ShowError Then
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
         End If
      End Try

      Return ReturnStatus

   End Function

   ''' <summary>
   ''' Drops &lt;Id&gt;_FORECAST if it exists and then recreates it through BuildForecastTable, so
   ''' any forecast rows are lost. A failed drop is logged and shown, but the build is still
   ''' attempted.
   ''' </summary>
   Public Sub RebuildForecastTable()
      '------------------------------------------------------------------------------------
      'drops and re-creates the forecast table
      '------------------------------------------------------------------------------------

      Dim sql As String = ""
      Dim ReturnStatus As String = ""
      Dim ReturnStatus1 As String = ""

      ' With no model loaded there is no table name to build, so the method returns quietly; a
      ' closed database, by contrast, throws to the caller.
      If Def Is Nothing Then
         Return
      End If

      ' make sure the forecast database is open
      If Not IsForecastDatabaseOpen() Then
         Log += mNL + "Forecast database is not open in RebuildForecastTable()" + mNL
         Throw New Exception("Forecast database is not open")
      End If

      Try
         ' Checking for the table first avoids sending a DROP for a table that has never been
         ' built.
         If ForecastDBI.DoesTableExist(Def.Id + "_FORECAST") Then
            ' drop the table
            sql = "DROP TABLE " + Def.Id + "_FORECAST"
            Log += mNL + "Executing in RebuildForecastTable: " + sql + mNL
            ForecastDBI.RunNonQuery(ForecastDB, sql, 30, ReturnStatus)
            If ReturnStatus Is Nothing Then
               ReturnStatus = ""
            End If
            If Not ReturnStatus.Trim = "" Then
               Log += mNL + "Errors: " + ReturnStatus + mNL
               NorteVo.Globals.bsMessageBox(ReturnStatus, , , "Errors")
            End If
         End If

         BuildForecastTable(Def.Id + "_FORECAST")

      Catch ex As Exception
         Log += mNL + "Exception in RebuildForecastTable()" + mNL + "     " + ex.Message
         NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
      End Try

      Log += mNL + "----------------------------------------------------------" + mNL

   End Sub

   ''' <summary>
   ''' Drops both per-model forecast tables when present. An error reported through ReturnStatus for
   ''' the main table does not stop the temp table being checked and dropped. Database errors are
   ''' logged and shown; exceptions are shown and not rethrown.
   ''' </summary>
   Public Sub DropForecastTables()
      '--------------------------------------------------------------------
      ' drops the forecast table and the forecast temp table if they exist
      '--------------------------------------------------------------------

      Dim sql As String = ""
      Dim ReturnStatus As String = ""

      If Def Is Nothing Then
         Return
      End If

      ' make sure the forecast database is open
      If Not IsForecastDatabaseOpen() Then
         Log += mNL + "Forecast database is not open in DropForecastTable()" + mNL
         Throw New Exception("Forecast database is not open")
      End If

      Try
         '--------------------
         ' first the main table
         If ForecastDBI.DoesTableExist(Def.Id + "_FORECAST") Then
            ' drop the table
            sql = "DROP TABLE " + Def.Id + "_FORECAST"
            Log += mNL + "Executing: " + sql + " in DropForecastTable()" + mNL
            ForecastDBI.RunNonQuery(ForecastDB, sql, 30, ReturnStatus)
            If ReturnStatus Is Nothing Then
               ReturnStatus = ""
            End If
            If Not ReturnStatus.Trim = "" Then
               Log += mNL + "[DropForecastTables]: " + ReturnStatus
               NorteVo.Globals.bsMessageBox(ReturnStatus, , , "Errors")
            End If
         End If

         '------------------------------
         ' now the temp table
         If ForecastDBI.DoesTableExist(Def.Id + "_FORECAST_TEMP") Then
            ' drop the table
            sql = "DROP TABLE " + Def.Id + "_FORECAST_TEMP"
            Log += mNL + "Executing: " + sql + " in DropForecastTable()" + mNL
            ForecastDBI.RunNonQuery(ForecastDB, sql, 30, ReturnStatus)
            If ReturnStatus Is Nothing Then
               ReturnStatus = ""
            End If
            If Not ReturnStatus.Trim = "" Then
               Log += mNL + "[DropForecastTables TEMP]: " + ReturnStatus
               NorteVo.Globals.bsMessageBox(ReturnStatus, , , "Errors")
            End If
         End If

      Catch ex As Exception
         Log += mNL + "Exception in DropForecastTable: " + mNL + ex.Message + mNL
         NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
      End Try

      Log += mNL + "----------------------------------------------------------" + mNL

   End Sub

   ''' <summary>
   ''' Follows the same steps as RebuildForecastTable on the &lt;Id&gt;_FORECAST_TEMP table, so the
   ''' temp table gets the same column layout as the main one when both are built from the same
   ''' definition and horizon.
   ''' </summary>
   Public Sub RebuildForecastTempTable()
      '------------------------------------------------------------------------------------
      'drops and re-creates the forecast temp table
      'same as RebuildForecastTable, except adds the _FORECAST_TEMP suffix instead of _FORECAST
      '------------------------------------------------------------------------------------

      Dim sql As String = ""
      Dim ReturnStatus As String = ""
      Dim ReturnStatus1 As String = ""

      If Def Is Nothing Then
         Return
      End If

      ' make sure the forecast database is open
      If Not IsForecastDatabaseOpen() Then
         Log += mNL + "Forecast database is not open in RebuildForecastTempTable()" + mNL
         Throw New Exception("Forecast database is not open")
      End If

      Try
         '------------------------------
         ' drop and re-build the table
         If ForecastDBI.DoesTableExist(Def.Id + "_FORECAST_TEMP") Then
            ' drop the table
            sql = "DROP TABLE " + Def.Id + "_FORECAST_TEMP"
            Log += mNL + "Executing in RebuildForecastTempTable: " + sql + mNL
            ForecastDBI.RunNonQuery(ForecastDB, sql, 30, ReturnStatus)
            If ReturnStatus Is Nothing Then
               ReturnStatus = ""
            End If
            If Not ReturnStatus.Trim = "" Then
               Log += mNL + "Errors: " + ReturnStatus + mNL
               NorteVo.Globals.bsMessageBox(ReturnStatus, , , "Errors")
            End If
         End If
         BuildForecastTable(Def.Id + "_FORECAST_TEMP")

      Catch ex As Exception
         Log += mNL + "Exception in RebuildForecastTempTable()" + mNL + "     " + ex.Message
         NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
      End Try

      Log += mNL + "----------------------------------------------------------" + mNL

   End Sub

   ''' <summary>
   ''' Columns are written as the group fields, then the FCST periods, then RECORD_ID and MODEL_LOG,
   ''' matching BuildForecastInsertStatementTemplate, so changing the order in one requires the same
   ''' change in the other.
   ''' </summary>
   Public Sub BuildForecastTable(ByVal TableName As String)
      '----------------------------------------------------------------------------
      ' creates the forecast table with the group fields, one column per forecast
      ' period, RECORD_ID and MODEL_LOG, and adds its indexes
      '----------------------------------------------------------------------------
      Dim cols As Int32 = 0
      Dim sqlCommand As String = ""
      Dim ReturnStatus As String = ""
      Dim cr As String = ControlChars.NewLine
      Dim FieldName As String = ""
      Dim SourceFieldName As String = ""
      Dim FieldList As String = ""
      Dim PeriodList As ArrayList = Nothing
      Dim fld As DBInstance.DatabaseClasses.FileStructure
      Dim Fields As DBInstance.DatabaseClasses.FileStructureCollection

      If Def Is Nothing Then
         Return
      End If

      ' make sure the forecast database is open
      If Not IsForecastDatabaseOpen() Then
         Log += mNL + "Forecast database is not open in BuildForecastTable()" + mNL
         Throw New Exception("Forecast database is not open")
      End If

      Try
         ' Logging the source date groups is best effort: any exception is ignored so it can never
         ' stop the table from being built.
         LogSourceDateGroups()
      Catch ex As Exception
      End Try

      Try
         sqlCommand = "CREATE TABLE " + TableName + " (" + cr

         ' Only the row-based pivot type builds a table; for other types the method just logs the
         ' separator line.
         If Def.DataPivotType = ForecastDefinition.DataPivotTypes.RowBased Then

            ' Group column types are copied from the <Id>_STAGING schema and rendered for the
            ' current connection type, so the forecast table's group columns have the same
            ' definitions as the staged data.
            Fields = ForecastDBI.GetTableSchema(Def.Id + "_STAGING")
            'rebuild table here
            '-------------------
            For Each SourceFieldName In Def.GroupFields
               fld = Fields.ItemData(SourceFieldName)
               sqlCommand += "     " + fld.GetCreateTableDefinition(ForecastDbConnectionObject.ConnectionType) + "," + cr
            Next
            ' One DECIMAL(16,4) column is created per horizon date, named FCST followed by the
            ' date string GetHorizonDates returns.
            PeriodList = GetHorizonDates()

            For Each SourceFieldName In PeriodList
               sqlCommand += "     FCST" + SourceFieldName + "   DECIMAL(16,4)," + cr
            Next
            ' MODEL_LOG is written last, outside the loops, because the final column must have no
            ' trailing comma.
            sqlCommand = sqlCommand + "     RECORD_ID      INTEGER," + cr
            ' Oracle takes VARCHAR2 for variable-length text and other connection types get
            ' VARCHAR, both sized by MODEL_LOG_SIZE.
            If ForecastDbConnectionObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.Oracle Then
               sqlCommand = sqlCommand + "     MODEL_LOG   VARCHAR2(" + MODEL_LOG_SIZE.ToString + ")" + cr
            Else
               sqlCommand = sqlCommand + "     MODEL_LOG   VARCHAR(" + MODEL_LOG_SIZE.ToString + ")" + cr
            End If
            sqlCommand = sqlCommand + ")"

            Log += mNL + "Executing in BuildForecastTable: " + mNL + sqlCommand
            ForecastDBI.RunNonQuery(ForecastDB, sqlCommand, 30, ReturnStatus)
            If ReturnStatus Is Nothing Then
               ReturnStatus = ""
            End If
            ' A reported CREATE error is turned into an exception so the outer handler shows it
            ' and the index steps are skipped.
            If Not ReturnStatus.Trim = "" Then
               Log += mNL + "Errors: in BuildForecastTable: " + mNL + "     " + ReturnStatus
               Throw New Exception(ReturnStatus)
            End If

            '--------------------------------------------------------------------------
            ' add indexes to the table
            '--------------------------------------------------------------------------

            'create the group fields index
            Try
               ' Index creation is best effort: each index has its own empty Catch, so failing to
               ' create one neither stops the other nor reaches the user. Index names are prefixed
               ' with TableName, so the main and temp tables get distinct index names.
               sqlCommand = "CREATE INDEX " + TableName + "_GRP_IDX ON " + TableName + "(" + GetGroupFieldsForSQL() + ")"
               ForecastDBI.RunNonQuery(ForecastDB, sqlCommand, 30, ReturnStatus)
            Catch ex As Exception
            End Try

            'create the key index
            Try
               sqlCommand = "CREATE INDEX " + TableName + "_ID_IDX ON " + TableName + "(RECORD_ID)"
               ForecastDBI.RunNonQuery(ForecastDB, sqlCommand, 30, ReturnStatus)
            Catch ex As Exception
            End Try

         End If
      Catch ex As Exception
         Log += mNL + "Exception in BuildForecastTable: " + mNL + ex.Message
         NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
      End Try

      Log += mNL + "----------------------------------------------------------" + mNL

   End Sub

   ''' <summary>
   ''' Builds only the INSERT INTO header with its column list, with no VALUES part, so the caller
   ''' appends the values. The columns follow the same order as BuildForecastTable: the group fields
   ''' as the staging schema names them, one FCST column per horizon date, RECORD_ID and MODEL_LOG.
   ''' Returns an empty string when Def is Nothing.
   ''' </summary>
   Public Function BuildForecastInsertStatementTemplate(ByVal TableName As String) As String

      Dim cols As Int32 = 0
      Dim InsertStatement As String = ""
      Dim FieldName As String = ""
      Dim ReturnStatus As String = ""
      Dim FirstGroupEntry As Boolean = True
      Dim CommaStr As String = ""
      Dim cr As String = ControlChars.NewLine
      Dim FfieldList As String = ""
      Dim FVfieldList As String = ""
      Dim PeriodList As ArrayList = New ArrayList
      Dim fld As DBInstance.DatabaseClasses.FileStructure
      Dim Fields As DBInstance.DatabaseClasses.FileStructureCollection

      ' builds the template INSERT statement for inserting data into the forecast table:
      ' the group fields, one FCST column per forecast period, RECORD_ID and MODEL_LOG

      If Def Is Nothing Then
         Return ""
      End If

      ' make sure the forecast database is open
      If Not IsForecastDatabaseOpen() Then
         Log += mNL + "Forecast database is not open in BuildForecastInsertStatementTemplate()" + mNL
         Throw New Exception("Forecast database is not open")
      End If

      Try
         InsertStatement = "INSERT INTO  " + TableName + " (" + cr

         If Def.DataPivotType = ForecastDefinition.DataPivotTypes.RowBased Then

            Fields = ForecastDBI.GetTableSchema(Def.Id + "_STAGING")
            For Each FieldName In Def.GroupFields
               If FirstGroupEntry = True Then
                  CommaStr = ""
                  FirstGroupEntry = False
               Else
                  'if there's more than one group by item then start a new line before appending a comma 
                  CommaStr = "     ,"
               End If

               ' Column names are taken from the staging schema entry rather than from the raw
               ' group field string.
               fld = Fields.ItemData(FieldName)

               InsertStatement = InsertStatement + CommaStr + fld.SimpleColumnName + cr
            Next
            ' With two or more group fields, CommaStr already holds the indented comma from the
            ' loop; with exactly one it was left empty, so it is set here to separate the FCST
            ' columns from the group field.
            If Def.GroupFields.Count = 1 Then        ' more commas needed when fewer than 2 GroupFields
               CommaStr = "     ,"
            End If

            PeriodList = GetHorizonDates()

            For Each FieldName In PeriodList
               InsertStatement = InsertStatement + CommaStr + "FCST" + FieldName + cr
            Next
            InsertStatement = InsertStatement + CommaStr + "RECORD_ID" + cr
            InsertStatement = InsertStatement + CommaStr + "MODEL_LOG" + cr
            InsertStatement = InsertStatement + ")"

            Log += mNL + "Generated in BuildForecastInsertStatementTemplate()" + mNL + "     " + InsertStatement + mNL

         End If

      Catch ex As Exception
         Log += mNL + "Exception in BuildForecastInsertStatementTemplate()" + mNL + "     " + ex.Message + mNL
         NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
      End Try

      Log += mNL + "----------------------------------------------------------" + mNL
      Return InsertStatement

   End Function

   ''' <summary>
   ''' Returns the FCST-prefixed horizon column names in GetHorizonDates order, the same names
   ''' BuildForecastTable creates. The list is empty for non-row-based pivot types, or when an
   ''' exception is caught, in which case the error is shown to the user.
   ''' </summary>
   Public Function GetForecastFields() As ArrayList
      '-----------------------------------------------
      ' returns the names of the forecast period columns
      '-----------------------------------------------

      Dim cols As Int32 = 0
      Dim InsertStatement As String = ""
      Dim FieldName As String = ""
      Dim ReturnStatus As String = ""
      Dim FirstGroupEntry As Boolean = True
      Dim CommaStr As String = ""
      Dim cr As String = ControlChars.NewLine
      Dim FfieldList As String = ""
      Dim FVfieldList As String = ""
      Dim PeriodList As ArrayList = New ArrayList
      Dim PeriodFieldsList As ArrayList = New ArrayList

      Try
         If Def.DataPivotType = ForecastDefinition.DataPivotTypes.RowBased Then

            PeriodList = GetHorizonDates()
            For Each FieldName In PeriodList
               PeriodFieldsList.Add("FCST" + FieldName)
            Next
         End If
      Catch ex As Exception
         NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
      End Try

      Return PeriodFieldsList

   End Function

End Class
