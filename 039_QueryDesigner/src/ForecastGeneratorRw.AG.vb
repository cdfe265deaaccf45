' Fills gaps in forecast adjustment data and supplies the SQL, date and connection helpers that
' the rest of ForecastGeneratorRw relies on. SyncronizeAdjustmentRecords reads the distinct group
' keys of the Def.Id & "_FORECAST" table that have adjustment rows. For each (DATA_TYPE, USERNAME)
' pair in a group, it compares the date buckets the pair already has with the buckets the
' FORECAST_NAME rows have, and inserts zero-sales rows for the missing ones. The helpers share
' Def, m_ConnObject and ForecastDBI with that method: prep quotes literals, DateTimeToJulian
' builds the Julian grouping value, and the CALENDAR lookups map a date to the start of its
' bucket. Errors from the sync are gathered into one string and raised as a single exception only
' after every group has been processed.
Imports System.Text
Imports System.Data.SqlTypes
Imports System.Data.Common
Imports BrasaZa
Imports BrasaZa.DatabaseClasses
Imports ForecastGlobals
Imports InfragisticsWrapper
Imports CRDatabaseConnection
Imports System.Text.RegularExpressions
Imports System.Globalization
Imports System.ComponentModel
Imports System.Transactions
Imports System.Math

Partial Public Class ForecastGeneratorRw

#Region "Variable Declaration"


#End Region

#Region "Events"


#End Region

#Region "Synchronize Fields"

       ''' <summary>
       ''' Skips HistoryOnly runs entirely, before any progress is reported. Progress goes to bw
       ''' when it is given, otherwise through ProgressEvent. WHEREClause is ANDed in front of the
       ''' adjustment filter of the first query, so it narrows which groups are synchronized. Errors
       ''' from reading date groups and from the inserts are appended to Errors and thrown together
       ''' at the end, so inserts that already ran for earlier pairs are not undone by this method.
       ''' </summary>
       Public Sub SyncronizeAdjustmentRecords(ByRef bw As BackgroundWorker, ByVal RunType As RunTypes, ByVal WHEREClause As String)
           Dim fss As FileStructureCollection
           Dim fs As New FileStructure
           Dim SQL As String = ""
           Dim AdjAndUserAL As ArrayList
           Dim AdjAndUser As AdjAndUser
           Dim SourceTable As DataTable = Nothing
           Dim SourceRow As DataRow = Nothing
           Dim GroupFields As String = ""
           Dim Errors As String = ""
           Dim GroupArgs2 As String = ""
           Dim AdjAndUserRS As DbDataReader = Nothing
           Dim GroupAdjHT As Hashtable = Nothing
           Dim ForecastGroups As ArrayList = Nothing
           Dim FCGroupDateVal As String = ""
           Dim InsertInto As String = ""
           Dim InsertCommand As String = ""
           Dim InsertString As New StringBuilder
           Dim CommandString As New StringBuilder
           Dim FCGroupDateTime As Date
           Dim dfi As New DateTimeFormatInfo
           Dim Prefix As New StringBuilder
           Dim FirstInsert As Boolean = True
           Dim nl As String = mNL
           Dim ErrDesc As String = ""
           ' The same value is passed as the timeout to every ForecastDBI call made by this
           ' method.
           Const TransTimeout As Integer = 1800
           Dim intAffectedRows As Integer = 0
           Dim RecCount As Integer = 0
           Dim PercentComplete As Integer = 0
           Dim Conversion As Integer = 0
           Dim commaStr As String = ""
           Dim ColName As String = ""

           If RunType = RunTypes.HistoryOnly Then
               Exit Sub
           End If
           Try
               If (bw IsNot Nothing) Then
                   bw.ReportProgress(0, New GenerationState("Synchronizing Adjustments...", 0, 90))
               Else
                   RaiseEvent ProgressEvent("Synchronizing Adjustments...", 0)
               End If
               ' The table schema is used later to find each group column's FileStructure, so that
               ' group values are formatted by PrepForSQL according to that column's datatype.
               fss = ForecastDBI.GetTableSchema(Def.Id & "_FORECAST")

               'SalesUnits Field
               '---------------------------------------
               'Add Group By Fields
               SQL = ""

               SQL &= "SELECT "

               ' commaStr stays "" for the first group column and becomes ", " for all later ones.
               ' The same pattern builds the SELECT list, GroupFields and the INSERT column list
               ' in one pass, so all three keep the same column order.
               Dim First As Boolean = True
               commaStr = ""
               ' The INSERT column order set here must match the order in which values are
               ' appended to InsertString later: group fields, date field, sales units, Julian
               ' grouping, date grouping, DATA_TYPE, RECORD_ID, USERNAME, DATE_MODIFIED.
               InsertInto = "INSERT INTO " & Def.Id & "_FORECAST ("
               For Each ColName In Def.GroupFields
                   If First = True Then
                       First = False
                   Else
                       commaStr = ", "
                   End If
                   SQL &= commaStr & ColName

                   GroupFields &= commaStr & ColName
                   InsertInto &= commaStr & ColName
               Next

               SQL &= " FROM " & Def.Id & "_FORECAST "

               SQL &= "WHERE "

               ' A Nothing clause is normalised so that Trim can be called. For example, "SL_ID =
               ' 1" gives "WHERE SL_ID = 1 AND DATA_TYPE LIKE('   >%') GROUP BY ...", and a blank
               ' clause leaves only the pattern test.
               If WHEREClause Is Nothing Then WHEREClause = ""
               If WHEREClause.Trim <> "" Then
                   SQL &= WHEREClause
                   SQL &= " AND "
                   SQL &= "DATA_TYPE LIKE('   >%') "
               Else
                   SQL &= "DATA_TYPE LIKE('   >%') "
               End If

               ' Grouping by exactly the selected columns returns one row per distinct group-key
               ' combination that has at least one adjustment row.
               SQL &= "GROUP BY " & GroupFields

               'Add on Date Field (Start/End Date) and have it be first in the sort order
               commaStr = ", "
               InsertInto &= commaStr & Def.DateField
               'Add on SalesUnits Field
               InsertInto &= commaStr & Def.SalesUnitsField
               'Add on BSDP_DATE_GRouping
               InsertInto &= commaStr & "BSDP_JUL_DATE_GROUPING"
               InsertInto &= commaStr & "BSDP_DATE_GROUPING"
               InsertInto &= commaStr & "DATA_TYPE"
               InsertInto &= commaStr & "RECORD_ID"
               InsertInto &= commaStr & "USERNAME"
               InsertInto &= commaStr & "DATE_MODIFIED"
               InsertInto &= ") "

               ' A Nothing or empty result skips all synchronisation work. In that case Errors
               ' stays empty and nothing is thrown.
               SourceTable = ForecastDBI.RunQuery(SQL, TransTimeout, ErrDesc)

               If SourceTable IsNot Nothing Then
                   If SourceTable.Rows.Count > 0 Then
                       ' The group count is the denominator for the percent complete. This branch
                       ' is reached only when the count is above zero, so the division cannot be
                       ' by zero. With 4 groups, the report after the third group is 75.
                       Conversion = SourceTable.Rows.Count
                       For Each SourceRow In SourceTable.Rows
                           ' GroupArgs2 is rebuilt for each group. It holds the group-key values
                           ' in GroupFields order and becomes the leading part of every VALUES
                           ' list inserted for this group.
                           GroupArgs2 = ""

                           'Get the adjustment types and users for this group.
                           SQL = ""

                           '  SELECT DATA_TYPE, USERNAME
                           '  FROM FORECAST
                           '  WHERE SL_ID = 1 AND REC_TYPE = 1 AND DATA_SRLZTN = 0 AND LOCN = 1 AND ITEM = 1 AND SIZE = 12 AND DATA_TYPE LIKE('   >%')
                           '  GROUP BY DATA_TYPE, USERNAME
                           SQL &= "SELECT DATA_TYPE, USERNAME "
                           SQL &= "FROM " & Def.Id & "_FORECAST "
                           SQL &= "WHERE "

                           First = True
                           commaStr = ""
                           ' Prefix is reset and rebuilt as the parenthesised group-key predicate.
                           ' Both later queries for each pair of this group reuse it. For group
                           ' fields SL_ID and LOCN with values 1 and NULL, it becomes "(SL_ID = 1
                           ' AND LOCN IS NULL) ".
                           Prefix.Length = 0
                           Prefix.Append("(")
                           For Each ColName In Def.GroupFields
                               If First = True Then
                                   First = False
                               Else
                                   commaStr = ", "
                                   Prefix.Append(" AND ")
                               End If
                               ' Both the schema entry and the row value are looked up by the
                               ' upper-cased column name.
                               fs = fss.GetBySimpleColumnName(ColName.ToUpper)
                               ' A NULL key must be matched with IS NULL, because "= NULL" never
                               ' matches in SQL. The inserted row gets a literal NULL for that
                               ' column.
                               If Not IsDBNull(SourceRow.Item(ColName.ToUpper)) Then
                                   Prefix.Append(ColName)
                                   Prefix.Append(" = ")
                                   Prefix.Append(fs.PrepForSQL(SourceRow.Item(ColName.ToUpper), m_ConnObject.ConnectionType, m_ConnObject.DefaultDateFormat))
                                   GroupArgs2 &= commaStr & fs.PrepForSQL(SourceRow.Item(ColName.ToUpper), m_ConnObject.ConnectionType, m_ConnObject.DefaultDateFormat)
                               Else
                                   Prefix.Append(ColName & " IS NULL")
                                   GroupArgs2 &= commaStr & "NULL"
                               End If
                           Next
                           Prefix.Append(") ")
                           SQL &= Prefix.ToString
                           SQL &= "AND DATA_TYPE LIKE('   >%') "
                           SQL &= "GROUP BY DATA_TYPE, USERNAME"

                           ' This bare VARCHAR FileStructure is only used to quote the DATA_TYPE
                           ' and USERNAME literals of each pair.
                           fs = New FileStructure
                           fs.Datatype = "VARCHAR"

                           AdjAndUserAL = New ArrayList

                           ' If this query throws, the empty Catch keeps whatever pairs were read
                           ' before the failure. The group then gets fewer or no inserts, and no
                           ' error is recorded. Finally closes the reader in every case.
                           Try
                               AdjAndUserRS = ForecastDBI.RunQueryGetReader(SQL, TransTimeout, ErrDesc)
                               If AdjAndUserRS IsNot Nothing Then
                                   While AdjAndUserRS.Read()
                                       AdjAndUser = New AdjAndUser
                                       ' Rows with a NULL DATA_TYPE are skipped. A NULL, missing
                                       ' or blank USERNAME becomes "System", and that defaulted
                                       ' name is used both in the pair's WHERE and in the rows
                                       ' inserted for it.
                                       If Not IsDBNull(AdjAndUserRS("DATA_TYPE")) Then
                                           AdjAndUser.Adjustment = CStr(AdjAndUserRS("DATA_TYPE"))
                                           If Not IsDBNull(AdjAndUserRS("USERNAME")) Then
                                               AdjAndUser.Username = CStr(AdjAndUserRS("USERNAME"))
                                           End If
                                           If AdjAndUser.Username Is Nothing Then AdjAndUser.Username = "System"
                                           If AdjAndUser.Username.Trim = "" Then AdjAndUser.Username = "System"

                                           ' The pair's own predicate is appended after Prefix in
                                           ' the date-group query, so that query only sees this
                                           ' adjustment type and user inside the current group.
                                           AdjAndUser.WHERE = ""
                                           AdjAndUser.WHERE &= " (DATA_TYPE = " & fs.PrepForSQL(AdjAndUser.Adjustment, m_ConnObject.ConnectionType)
                                           AdjAndUser.WHERE &= " AND "
                                           AdjAndUser.WHERE &= " USERNAME = " & fs.PrepForSQL(AdjAndUser.Username, m_ConnObject.ConnectionType)
                                           AdjAndUser.WHERE &= " ) "

                                           AdjAndUserAL.Add(AdjAndUser)

                                       End If
                                   End While
                               End If
                           Catch ex As Exception

                           Finally
                               If AdjAndUserRS IsNot Nothing Then
                                   AdjAndUserRS.Close()
                                   AdjAndUserRS = Nothing
                               End If
                           End Try

                           ' For each pair, three steps run in order: collect the buckets the pair
                           ' already has into GroupAdjHT, collect the buckets of the FORECAST_NAME
                           ' rows into ForecastGroups, then insert one row for every forecast
                           ' bucket that the pair lacks.
                           If Not AdjAndUserAL Is Nothing AndAlso AdjAndUserAL.Count > 0 Then
                               For Each AdjAndUser In AdjAndUserAL
                                   ' A new table per pair keeps one pair's buckets from hiding
                                   ' missing buckets of the next pair.
                                   GroupAdjHT = New Hashtable

                                   SQL = ""

                                   '  SELECT BSDP_DATE_GROUPING
                                   '  FROM FORECAST
                                   '  WHERE SL_ID = 1 AND REC_TYPE = 1 AND DATA_SRLZTN = 0 AND LOCN = 1 AND ITEM = 1 AND SIZE = 12 
                                   '  AND (DATA_TYPE = <adjustment> AND USERNAME = <user>)
                                   '  GROUP BY BSDP_DATE_GROUPING

                                   SQL &= "SELECT BSDP_DATE_GROUPING "
                                   SQL &= "FROM " & Def.Id & "_FORECAST "
                                   SQL &= "WHERE "
                                   SQL &= Prefix.ToString
                                   SQL &= " AND "
                                   SQL &= AdjAndUser.WHERE

                                   SQL &= "GROUP BY BSDP_DATE_GROUPING"

                                   Try

                                       AdjAndUserRS = ForecastDBI.RunQueryGetReader(SQL, TransTimeout, ErrDesc)
                                       ' Unlike the other two reads, a reported ErrDesc here is
                                       ' turned into an exception. The catch below records it, and
                                       ' Continue For moves to the next pair with no inserts for
                                       ' this one.
                                       If Not String.IsNullOrEmpty(ErrDesc) Then Throw New Exception(ErrDesc)
                                       If AdjAndUserRS IsNot Nothing Then
                                           While AdjAndUserRS.Read()
                                               If Not IsDBNull(AdjAndUserRS("BSDP_DATE_GROUPING")) Then
                                                   ' The key is the bucket date as yyyyMMdd, so any
                                                   ' time part is ignored and duplicates collapse. The
                                                   ' Hashtable indexer returns Nothing for a missing
                                                   ' key, which is the duplicate test. For example,
                                                   ' 2024-03-04 gives the key "20240304".
                                                   If GroupAdjHT(Format(AdjAndUserRS("BSDP_DATE_GROUPING"), "yyyyMMdd")) Is Nothing Then
                                                       GroupAdjHT.Add(Format(AdjAndUserRS("BSDP_DATE_GROUPING"), "yyyyMMdd"), AdjAndUserRS("BSDP_DATE_GROUPING"))
                                                   End If
                                               End If
                                           End While
                                       End If

                                   Catch ex As Exception
                                       Errors &= nl & "ERROR: Reading Adjustment Date Groups:" & nl & ex.Message
                                       ' Finally still runs on Continue For, so the reader is
                                       ' closed before the next pair starts.
                                       Continue For

                                   Finally
                                       If AdjAndUserRS IsNot Nothing Then
                                           AdjAndUserRS.Close()
                                           AdjAndUserRS = Nothing
                                       End If
                                   End Try

                                   fs = New FileStructure
                                   fs.Datatype = "VARCHAR"
                                   ' The query below depends only on Prefix, so every pair in the
                                   ' same group is compared against the same list of forecast
                                   ' buckets.
                                   ForecastGroups = New ArrayList

                                   SQL = ""

                                   SQL &= "SELECT BSDP_DATE_GROUPING "
                                   SQL &= "FROM " & Def.Id & "_FORECAST "
                                   SQL &= "WHERE "
                                   SQL &= Prefix.ToString
                                   SQL &= " AND "
                                   SQL &= "(DATA_TYPE = " & fs.PrepForSQL(FORECAST_NAME, m_ConnObject.ConnectionType) & ") "

                                   SQL &= "GROUP BY BSDP_DATE_GROUPING"
                                   ' A failure here records no error and leaves ForecastGroups
                                   ' empty or partial, so fewer or no rows are inserted for this
                                   ' pair.
                                   Try

                                       AdjAndUserRS = ForecastDBI.RunQueryGetReader(SQL, TransTimeout, ErrDesc)
                                       If AdjAndUserRS IsNot Nothing Then
                                           While AdjAndUserRS.Read()
                                               If Not IsDBNull(AdjAndUserRS("BSDP_DATE_GROUPING")) Then
                                                   ForecastGroups.Add(Format(AdjAndUserRS("BSDP_DATE_GROUPING"), "yyyyMMdd"))
                                               End If
                                           End While
                                       End If

                                   Catch ex As Exception

                                   Finally
                                       If AdjAndUserRS IsNot Nothing Then
                                           AdjAndUserRS.Close()
                                           AdjAndUserRS = Nothing
                                       End If
                                   End Try

                                   fs = New FileStructure

                                   ' Only forecast buckets missing from GroupAdjHT produce rows.
                                   ' For example, with forecast buckets 20240101, 20240108 and
                                   ' 20240115 and an adjustment having only 20240108, rows are
                                   ' built for 20240101 and 20240115.
                                   For Each FCGroupDateVal In ForecastGroups
                                       If GroupAdjHT(FCGroupDateVal) Is Nothing Then
                                           commaStr = ", "
                                           InsertString.Length = 0
                                           ' Values are appended in the exact column order of
                                           ' InsertInto, starting with the group-key values.
                                           InsertString.Append(GroupArgs2)

                                           'date variable
                                           fs.Datatype = "DATETIME"
                                           ' A new DateTimeFormatInfo is culture-independent. The
                                           ' yyyyMMdd keys were produced by Format with the same
                                           ' pattern, so ParseExact reads them back.
                                           FCGroupDateTime = Date.ParseExact(FCGroupDateVal, "yyyyMMdd", dfi)
                                           InsertString.Append(commaStr)
                                           ' The same bucket date fills both Def.DateField and
                                           ' BSDP_DATE_GROUPING.
                                           InsertString.Append(fs.PrepForSQL(FCGroupDateTime, m_ConnObject.ConnectionType, m_ConnObject.DefaultDateFormat))

                                           'SalesUnits
                                           InsertString.Append(commaStr)
                                           ' The filled-in row carries zero sales units.
                                           InsertString.Append("0")

                                           'BSDP_JUL_DATE_GROUPING
                                           fs.Datatype = "INTEGER"
                                           InsertString.Append(commaStr)
                                           ' DateTimeToJulian returns text such as "2024064",
                                           ' which is written as an INTEGER value.
                                           InsertString.Append(fs.PrepForSQL(DateTimeToJulian(FCGroupDateTime), m_ConnObject.ConnectionType))

                                           'BSDP_DATE_GROUPING
                                           fs.Datatype = "DATETIME"
                                           InsertString.Append(commaStr)
                                           InsertString.Append(fs.PrepForSQL(FCGroupDateTime, m_ConnObject.ConnectionType, m_ConnObject.DefaultDateFormat))

                                           'DATA_TYPE
                                           fs.Datatype = "VARCHAR"
                                           InsertString.Append(commaStr)
                                           InsertString.Append(fs.PrepForSQL(AdjAndUser.Adjustment, m_ConnObject.ConnectionType))

                                           'Record ID
                                           InsertString.Append(commaStr)
                                           ' Each inserted row takes the next sequence value for
                                           ' RECORD_ID.
                                           InsertString.Append(Sequence.NextVal(1).ToString)

                                           'USERNAME
                                           fs.Datatype = "VARCHAR"
                                           InsertString.Append(commaStr)
                                           InsertString.Append(fs.PrepForSQL(AdjAndUser.Username, m_ConnObject.ConnectionType))

                                           'DATE_MODIFIED
                                           fs.Datatype = "DATETIME"
                                           InsertString.Append(commaStr)
                                           ' DATE_MODIFIED is today's date without a time part.
                                           InsertString.Append(fs.PrepForSQL(Now.Date, m_ConnObject.ConnectionType, m_ConnObject.DefaultDateFormat))

                                           InsertCommand = InsertString.ToString

                                           ' For SQLite, all rows of the pair are gathered into
                                           ' one INSERT with a multi-row VALUES list, each row
                                           ' followed by a comma, for example "INSERT INTO ...
                                           ' VALUES(a),(b),". Every other engine gets one INSERT
                                           ' statement per row, each ending in "; ".
                                           If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.SqlLite Then
                                               'Building an insert statement for SQLite that takes advantage of a multi-row VALUES clause

                                               If FirstInsert Then
                                                   FirstInsert = False
                                                   CommandString.Append(InsertInto & " VALUES(" & InsertCommand & "),")
                                               Else
                                                   CommandString.Append("(" & InsertCommand & "),")
                                               End If
                                           Else
                                               'Build a Insert statement for All Other Database Engines
                                               CommandString.Append(InsertInto & " VALUES(" & InsertCommand & "); ")
                                           End If

                                       End If
                                   Next
                                   ' FirstInsert is reset so that the next pair's SQLite batch
                                   ' starts again with the INSERT INTO header. The builder is
                                   ' emptied after its text is copied out.
                                   FirstInsert = True
                                   InsertCommand = ""
                                   InsertCommand = CommandString.ToString
                                   CommandString.Length = 0
                                   If Not InsertCommand Is Nothing AndAlso InsertCommand.Trim <> "" Then
                                       ' Only the SQLite form ends with a comma. The other engines
                                       ' end with "; ", whose last character is a space, so they
                                       ' are left unchanged.
                                       If InsertCommand.Length > 0 AndAlso InsertCommand(InsertCommand.Length - 1) = "," Then
                                           InsertCommand = InsertCommand.Substring(0, InsertCommand.Length - 1)
                                       End If
                                       If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.DB2 Then
                                           ' For DB2, the separate INSERT statements are wrapped
                                           ' in one BEGIN ... END; block so they run as a single
                                           ' command.
                                           InsertCommand = "BEGIN " & InsertCommand & " END;"
                                       End If

                                       ' Each pair issues one command. A reported error is
                                       ' appended to Errors, and processing continues with the
                                       ' next pair.
                                       intAffectedRows = ForecastDBI.RunNonQuery(ForecastDB, InsertCommand, TransTimeout, ErrDesc)
                                       If Not String.IsNullOrEmpty(ErrDesc) Then
                                           Errors &= nl & "ERROR: Writing Adjustment Records:" & nl & ErrDesc
                                       End If
                                       InsertCommand = ""
                                   End If
                               Next
                           End If 'If Not AdjAndUserAL Is Nothing AndAlso AdjAndUserAL.Count > 0 Then

                           ' Progress is counted per group, whether or not its inserts succeeded.
                           RecCount += 1
                           PercentComplete = CInt((RecCount / Conversion) * 100)
                           If (bw IsNot Nothing) Then
                               bw.ReportProgress(0, New GenerationState("Synchronizing Adjustments...", PercentComplete, 90))
                           Else
                               RaiseEvent ProgressEvent("Synchronizing Adjustments...", PercentComplete)
                           End If
                       Next
                   End If
               End If

           Catch ex As Exception
               ' An exception that escapes the inner handlers stops the remaining groups. Its
               ' message joins any errors already gathered.
               Errors &= "ERROR in SyncronizeAdjustementRecords: " & ex.Message

           End Try
           ' All gathered messages are raised together as one exception once the work has stopped.
           If Errors <> "" Then Throw New Exception(Errors)
       End Sub

#Region "Utilities"

       ''' <summary>
       ''' Quotes each key with prep and joins the results with ", ". For example, {"A", "O'Neil"}
       ''' gives "'A', 'O''Neil'". A Nothing list returns "''", and an empty list returns "".
       ''' Nothing entries are not appended.
       ''' </summary>
       Public Function BuildCSVStringListForSQL(ByVal Keys As ArrayList) As String
           Dim CSVStr As String

           Dim CSVSB As New StringBuilder()
           Dim commaStr As String
           Dim Key As String = ""
           'Build List of keys

           commaStr = ""

           Dim First As Boolean = True

           CSVStr = ""
           If Keys Is Nothing Then
               Return "''"
           End If
           For Each Key In Keys
               If First = True Then
                   First = False
               Else
                   commaStr = ", "
               End If

               If Not Key Is Nothing Then
                   CSVSB.Append(commaStr)
                   CSVSB.Append(prep(Key))
               End If

           Next

           CSVStr = CSVSB.ToString
           CSVSB.Length = 0

           CSVSB = Nothing
           Return CSVStr
       End Function

       ''' <summary>
       ''' Joins Def.GroupFields in order, with each name wrapped for the current connection type.
       ''' The result is "" when Def or its GroupFields is Nothing.
       ''' </summary>
       Public Function GetGroupFieldsForSQL() As String
           Dim GroupField As String = ""
           Dim isFirstCol As Boolean = True
           Dim FirstColumn As String = ""
           Dim GroupFieldsList As String = ""
           Dim fs As New FileStructure

           If Def IsNot Nothing Then
               If Def.GroupFields IsNot Nothing Then
                   For Each GroupField In Def.GroupFields

                       If (isFirstCol) = True Then
                           isFirstCol = False
                           FirstColumn = ""
                       Else
                           FirstColumn = ", "
                       End If

                       GroupFieldsList &= FirstColumn & fs.WrapColumnNameForSQL(GroupField, m_ConnObject.ConnectionType)
                   Next
               End If
           End If
           Return GroupFieldsList
       End Function

       ''' <summary>
       ''' Builds a new list from the last element to the first and leaves the input unchanged. al
       ''' must not be Nothing, because its Count is read first.
       ''' </summary>
       Public Function ReverseArrayListOrder(ByVal al As ArrayList) As ArrayList
           Dim temp As New ArrayList
           Dim i As Integer = 0
           i = al.Count - 1

           Do While i >= 0
               temp.Add(al(i))
               i += -1
           Loop

           Return temp
       End Function
       ''' <summary>
       ''' Expects the YYYYDDD form produced by DateTimeToJulian: the first four digits are the year
       ''' and the rest is the day of the year. For 2024064, Jan 1 2024 plus 63 days gives March 4
       ''' 2024. A value with four or fewer digits fails, because the day part would then be empty.
       ''' </summary>
       Public Function JulianToDateTime(ByVal julianDate As Integer) As DateTime
           Dim yearValue As Integer
           Dim doy As Integer
           Dim dt As Date

           yearValue = Convert.ToInt32(julianDate.ToString.Substring(0, 4))
           doy = Convert.ToInt32(julianDate.ToString.Substring(4))

           dt = New Date(yearValue, 1, 1)
           Return dt.AddDays(doy - 1)

       End Function
       ''' <summary>
       ''' The result is the four-digit year followed by the three-digit day of year. For
       ''' 2024-03-04, 63 days have passed since Jan 1, plus 1 gives 64, so the result is "2024064".
       ''' </summary>
       Public Function DateTimeToJulian(ByVal vDate As Date) As String

           'uses date_diff for calendar day of year
           Dim julianStr As String
           Dim julianLng As Long
           Dim yearValue As String
           Dim doyValue As Long

           'convert the first part of the year
           yearValue = Format(Year(vDate), "0000")

           ' "01/01/yyyy" reads as January 1 whether the culture puts the day or the month first,
           ' so the day count does not depend on the date order of the culture.
           doyValue = DateDiff("d", CDate("01/01/" & Format(Year(vDate), "0000")), vDate) + 1

           'convert the date of the year to three digits
           julianStr = yearValue & Format(doyValue, "000")
           'convert to a Long Integer
           julianLng = julianStr

           'return the string representation of the Julian date
           Return julianLng.ToString
       End Function
   
       ''' <summary>
       ''' Returns False when the interface or its connection is missing, when the state is Broken
       ''' or Closed, or when reading the state throws. Every other connection state counts as open.
       ''' </summary>
       Public Function IsForecastDatabaseOpen() As Boolean

           Try
               If ForecastDBI Is Nothing Then Return False
               If ForecastDBI.DBConnectionObject Is Nothing Then Return False

               If ForecastDBI.DBConnectionObject.State = ConnectionState.Broken Or ForecastDBI.DBConnectionObject.State = ConnectionState.Closed Then
                   'Database Connection Closed
                   Return False
               End If

           Catch ex As Exception
               'Database Connection Closed
               Return False
           End Try

           'Database Connection Open
           Return True

       End Function

       ''' <summary>
       ''' Reads the first table of SourceDS using two table-name conventions. An "ERRORS" table
       ''' whose first row has a non-null ERRORMESSAGE sets Errors and returns Nothing. An
       ''' "EMPTYDATASET" table, or an "ERRORS" table with no rows, sets IsEmpty and returns
       ''' Nothing. Any other first table is returned as is.
       ''' </summary>
       Public Function ExtractDataTable(ByVal SourceDS As DataSet, ByRef Errors As String, ByRef IsEmpty As Boolean) As DataTable

           Dim ResultDT As DataTable = Nothing

           'Check for SqlExec Error
           Errors = ""
           IsEmpty = False

           ' A Nothing data set, or one with no tables, returns Nothing with IsEmpty False and
           ' Errors "".
           If Not SourceDS Is Nothing AndAlso SourceDS.Tables.Count > 0 Then
               If SourceDS.Tables(0).TableName = "ERRORS" Then
                   'Query returned errors
                   If SourceDS.Tables(0).Rows.Count > 0 Then
                       If Not IsDBNull(SourceDS.Tables(0).Rows(0).Item("ERRORMESSAGE")) Then
                           Errors = SourceDS.Tables(0).Rows(0).Item("ERRORMESSAGE")
                           Return ResultDT
                       Else
                           ' An "ERRORS" table whose message is NULL is not treated as an error
                           ' and is handed back as the result.
                           ResultDT = SourceDS.Tables(0)
                       End If
                   Else
                       IsEmpty = True
                   End If
               ElseIf SourceDS.Tables(0).TableName = "EMPTYDATASET" Then
                   'Not really an error, just no records found
                   IsEmpty = True
               Else
                   ResultDT = SourceDS.Tables(0)
               End If
           End If
           If Errors Is Nothing Then Errors = ""

           Return ResultDT

       End Function
       ''' <summary>
       ''' Turns a value into a SQL string literal. Single quotes are doubled, and for SQLite
       ''' backslashes are also doubled, before the text is wrapped in quotes. For example, O'Neil
       ''' becomes 'O''Neil'. A Nothing value appends no text, which gives ''.
       ''' </summary>
       Public Function prep(ByVal val As String) As String
           Dim retVal As String = val
           Dim SB As New StringBuilder
           Dim BuildSB As New StringBuilder

           SB.Append(val)
           SB = SB.Replace("'".ToString, "''".ToString)
           If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.SqlLite Then
               SB = SB.Replace("\", "\\")
           End If

           BuildSB.Append("'".ToString)
           BuildSB.Append(SB.ToString)
           BuildSB.Append("'".ToString)

           retVal = BuildSB.ToString

           Return retVal

       End Function
       ''' <summary>
       ''' Daily buckets need no lookup. For the other groupings, the CALENDAR row for the date
       ''' supplies the start of its week, month, quarter or year. The date is written with the
       ''' connection's default date format and quoted by prep so that it compares as a literal.
       ''' </summary>
       Function GetCorrespondingGroupDate(ByVal BasedOnDate As Date) As Date

           Dim SQL As String = ""
           Dim ErrDesc As String = ""
           Dim FormattedDate As String = ""

           If Def.GroupedIntoType = ForecastDefinition.GroupedIntoTypes.DailyBuckets Then
               Return BasedOnDate
           End If

           FormattedDate = Format(BasedOnDate, m_ConnObject.DefaultDateFormat)
           FormattedDate = prep(FormattedDate)

           'Get corresponding FOrecasting Group Date for CalendarDate
           Select Case Def.GroupedIntoType
               Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                   SQL = "SELECT WEEK_BEGIN_DT As DATE_CODE FROM CALENDAR WHERE CALENDAR_DATE = " & FormattedDate
               Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
                   SQL = "SELECT FIRST_DAY_OF_MONTH As DATE_CODE FROM CALENDAR WHERE CALENDAR_DATE = " & FormattedDate
               Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                   SQL = "SELECT FIRST_DAY_OF_QUARTER As DATE_CODE FROM CALENDAR WHERE CALENDAR_DATE = " & FormattedDate
               Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
                   SQL = "SELECT FIRST_DAY_OF_YEAR As DATE_CODE FROM CALENDAR WHERE CALENDAR_DATE = " & FormattedDate
           End Select

           Dim CorrespondingGroupDate As DateTime

           CorrespondingGroupDate = ForecastDBI.RunQueryGetSingleRowValue(SQL, "DATE_CODE", 240, ErrDesc)

           Return CorrespondingGroupDate
       End Function

       ''' <summary>
       ''' The offsets are longer than any single bucket (8 &gt; 7, 35 &gt; 31, 95 &gt; 92, 370 &gt;
       ''' 366), so starting from the first day of a bucket they land inside the following bucket.
       ''' The CALENDAR lookup then returns that bucket's start. For example, for monthly buckets,
       ''' Jan 1 + 35 days = Feb 5, whose FIRST_DAY_OF_MONTH is Feb 1.
       ''' </summary>
       Function GetNextGroupDate(ByVal BasedOnDate As Date) As Date

           Dim SQL As String = ""
           Dim ErrDesc As String = ""
           Dim FormattedDate As String = ""

           If Def.GroupedIntoType = ForecastDefinition.GroupedIntoTypes.DailyBuckets Then
               Return BasedOnDate
           End If

           'Add the bucket interval to the date
           Select Case Def.GroupedIntoType
               Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                   BasedOnDate = BasedOnDate.AddDays(8)
               Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
                   BasedOnDate = BasedOnDate.AddDays(35)
               Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                   BasedOnDate = BasedOnDate.AddDays(95)
               Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
                   BasedOnDate = BasedOnDate.AddDays(370)
           End Select

           FormattedDate = Format(BasedOnDate, m_ConnObject.DefaultDateFormat)
           FormattedDate = prep(FormattedDate)

           'Get corresponding FOrecasting Group Date for CalendarDate
           Select Case Def.GroupedIntoType
               Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                   SQL = "SELECT WEEK_BEGIN_DT As DATE_CODE FROM CALENDAR WHERE CALENDAR_DATE = " & FormattedDate
               Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
                   SQL = "SELECT FIRST_DAY_OF_MONTH As DATE_CODE FROM CALENDAR WHERE CALENDAR_DATE = " & FormattedDate
               Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                   SQL = "SELECT FIRST_DAY_OF_QUARTER As DATE_CODE FROM CALENDAR WHERE CALENDAR_DATE = " & FormattedDate
               Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
                   SQL = "SELECT FIRST_DAY_OF_YEAR As DATE_CODE FROM CALENDAR WHERE CALENDAR_DATE = " & FormattedDate
           End Select

           Dim CorrespondingGroupDate As Date

           CorrespondingGroupDate = ForecastDBI.RunQueryGetSingleRowValue(SQL, "DATE_CODE", 240, ErrDesc)

           Return CorrespondingGroupDate
       End Function
       ''' <summary>
       ''' Returns the bucket start from GetCorrespondingGroupDate as text in the connection's
       ''' default date format, ready to be embedded in SQL.
       ''' </summary>
       Function GetCorrespondingGroupDateFormatted(ByVal BasedOnDate As Date) As String

           Dim FormattedDate As String = ""
           Dim CorrespondingGroupDate As Date

           CorrespondingGroupDate = GetCorrespondingGroupDate(BasedOnDate)

           FormattedDate = Format(CorrespondingGroupDate, m_ConnObject.DefaultDateFormat)

           Return FormattedDate
       End Function
       ''' <summary>
       ''' The name is Def.Id, then "_RGPVT_", then the user name with special characters stripped,
       ''' upper-cased and trimmed. For example, Id "FC1" and user "j.smith" give
       ''' "FC1_RGPVT_JSMITH". The name is cut to 128 characters for MsSql, 64 for SQLite and
       ''' Informix, and 30 for Oracle, DB2 and Unknown. Any other connection type is not shortened.
       ''' </summary>
       Public Function BuildReGenPivotTableName() As String
           Dim strReturn As String
           Dim UStr As String

           UStr = StripSpecialChars(m_UserName)

           strReturn = Def.Id & "_RGPVT_" & UStr.ToUpper.Trim

           'Check max length for SqlServer
           Select Case m_ConnObject.ConnectionType
               Case DBInstance.DatabaseClasses.ConnectionTypes.MsSql 'SqlServer
                   If strReturn.Length > 128 Then
                       strReturn = strReturn.Substring(0, 128)
                   End If

               Case DBInstance.DatabaseClasses.ConnectionTypes.SqlLite 'SQLite
                   If strReturn.Length > 64 Then
                       strReturn = strReturn.Substring(0, 64)
                   End If

               Case DBInstance.DatabaseClasses.ConnectionTypes.Oracle 'Oracle
                   If strReturn.Length > 30 Then
                       strReturn = strReturn.Substring(0, 30)
                   End If

               Case DBInstance.DatabaseClasses.ConnectionTypes.Unknown 'Unknown
                   If strReturn.Length > 30 Then
                       strReturn = strReturn.Substring(0, 30)
                   End If

               Case DBInstance.DatabaseClasses.ConnectionTypes.DB2 'DB2
                   If strReturn.Length > 30 Then
                       strReturn = strReturn.Substring(0, 30)
                   End If

               Case DBInstance.DatabaseClasses.ConnectionTypes.Informix 'Informix
                   If strReturn.Length > 64 Then
                       strReturn = strReturn.Substring(0, 64)
                   End If
           End Select

           Return strReturn
       End Function

       ''' <summary>
       ''' Removes every listed character, one character after another, including space and
       ''' underscore. Characters that are not in the list, such as letters and digits, are kept.
       ''' For example, "j.smith-2" becomes "jsmith2".
       ''' </summary>
       Private Function StripSpecialChars(ByVal str As String) As String
           Dim delim() As String = {".", ",", "<", ">", ":", "?", Chr(34), "/", _
                                    "{", "[", "}", "]", "`", "~", "!", "@", "#", _
                                    "$", "%", "^", "&", "*", "(", ")", "-", "+", _
                                    "=", "|", " ", "\", "_"}
           Dim i As Integer
           Dim tmp As String

           tmp = str
           For i = 0 To delim.Length - 1
               str = Replace(tmp, delim(i), "")
               tmp = str
           Next
           Return tmp
       End Function


#End Region

#End Region
   End Class
