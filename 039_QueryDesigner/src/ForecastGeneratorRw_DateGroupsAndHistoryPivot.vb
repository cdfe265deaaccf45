Imports System.Data.Common

Partial Public Class ForecastGeneratorRw

	'--------------------------------------------------------------------------------------------
	' Gets a collection of Date Buckets up to and including the ThroughDate parameter.
	' The buckets returned will usually be (depending on type selected by user):
	' Dailies: Julian dates
	' Weeklies: Week-ending dates
	' Months: first day of the month
	' Quarters: first day of the quarter
	' Years: first day of the year
	'--------------------------------------------------------------------------------------------
	Public Function GetUniqueDateGroupsFromHistory(ByVal ThroughDate As DateTime) As ArrayList
		Dim SQL As String = ""
		Dim Results As ArrayList = New ArrayList
		Dim Reader As DbDataReader = Nothing
		Dim Command As DbCommand = Nothing
		Dim resp As String = ""
		Dim Idx As Integer = 0
		Dim str As String = ""
		Dim WHERE As String = ""

		Try
			If ThroughDate <> Nothing Then
				WHERE = "WHERE BSDP_DATE_GROUPING <= " & prep(Format(ThroughDate, m_ConnObject.DefaultDateFormat))
			End If

			''''''''''''''''''''''''''''''''''''''''
			' build the SQL statement
			SQL = "select BSDP_JUL_DATE_GROUPING from " & Def.Id & "_FORECAST "
			If WHERE Is Nothing Then
				WHERE = ""
			End If
			If WHERE.Trim <> "" Then
				SQL &= WHERE
				SQL &= " AND DATA_TYPE = " & prep(HISTORY_NAME) & " "
			Else
				SQL &= "WHERE DATA_TYPE = " & prep(HISTORY_NAME) & " "
			End If
			SQL &= "GROUP BY BSDP_JUL_DATE_GROUPING ORDER BY BSDP_JUL_DATE_GROUPING"

			Command = ForecastDB.CreateCommand
			Reader = ForecastDBI.RunQuery(ForecastDB, Command, SQL, 1800, resp)
			If resp IsNot Nothing AndAlso resp.Trim <> "" Then Throw New Exception(resp)
			If Not Reader Is Nothing Then
				Do While Reader.Read
					If Not IsDBNull(Reader("BSDP_JUL_DATE_GROUPING")) Then
						Idx = CType(Reader("BSDP_JUL_DATE_GROUPING"), Integer)
						str = Idx.ToString
						Results.Add(str)
					End If
				Loop
			End If
		Catch ex As Exception
			Throw
		Finally
			If Not Reader Is Nothing Then
				Reader.Close()
				Reader = Nothing
			End If
			If Not Command Is Nothing Then
				Command.Dispose()
				Command = Nothing
			End If
		End Try
		Return Results
	End Function
	'--------------------------------------------------------------------------------------------
	' Gets a collection of Date Buckets up to and including the ThroughDate parameter,
	' plus the date buckets that make up the Horizon.
	' The buckets returned will usually be (depending on type selected by user):
	' Dailies: Julian dates
	' Weeklies: Week-ending dates
	' Months: first day of the month
	' Quarters: first day of the quarter
	' Years: first day of the year
	'--------------------------------------------------------------------------------------------
	Public Function GetUniqueDateGroupsFromHistoryPlusHorizon(ByVal ThroughDate As DateTime) As ArrayList
		Dim SQL As String = ""
		Dim Results As ArrayList = New ArrayList
		Dim Reader As DbDataReader = Nothing
		Dim Command As DbCommand = Nothing
		Dim resp As String = ""
		Dim Idx As Integer = 0
		Dim Horizons As ArrayList
		Dim FromDate As DateTime
		Dim str As String = ""

		'---- get unique date groups from history first ----
		Dim WHERE As String = ""
		Try
			If ThroughDate <> Nothing Then
				WHERE = "WHERE BSDP_DATE_GROUPING <= " & prep(Format(ThroughDate, m_ConnObject.DefaultDateFormat))
			End If

			''''''''''''''''''''''''''''''''''''''''
			' build the SQL statement
			SQL = "select BSDP_JUL_DATE_GROUPING from " & Def.Id & "_FORECAST "
			If WHERE Is Nothing Then
				WHERE = ""
			End If
			If WHERE.Trim <> "" Then
				SQL &= WHERE
				SQL &= " AND DATA_TYPE = " & prep(HISTORY_NAME) & " "
			Else
				SQL &= "WHERE DATA_TYPE = " & prep(HISTORY_NAME) & " "
			End If
			SQL &= "GROUP BY BSDP_JUL_DATE_GROUPING ORDER BY BSDP_JUL_DATE_GROUPING"

			Command = ForecastDB.CreateCommand
			Reader = ForecastDBI.RunQuery(ForecastDB, Command, SQL, 1800, resp)
			If resp IsNot Nothing AndAlso resp.Trim <> "" Then Throw New Exception(resp)
			If Not Reader Is Nothing Then
				Do While Reader.Read
					If Not IsDBNull(Reader("BSDP_JUL_DATE_GROUPING")) Then
						Idx = CType(Reader("BSDP_JUL_DATE_GROUPING"), Integer)
						str = Idx.ToString
						Results.Add(str)
					End If
				Loop
			End If

			' ---- now add horizon dates to the result collection ----
			FromDate = ThroughDate.AddDays(1)
			Horizons = GetHorizonDates(FromDate)
			For Each Idx In Horizons
				str = Idx.ToString
				Results.Add(str)
			Next
		Catch ex As Exception
			Throw
		Finally
			If Not Reader Is Nothing Then
				Reader.Close()
				Reader = Nothing
			End If
			If Not Command Is Nothing Then
				Command.Dispose()
				Command = Nothing
			End If
		End Try
		Return Results
	End Function

	Public Function GetUniqueDateGroupsFromForecast() As ArrayList
		Dim SQL As String = ""
		Dim Results As ArrayList = New ArrayList
		Dim Reader As DbDataReader = Nothing
		Dim Command As DbCommand = Nothing
		Dim resp As String = ""
		Dim ForecastDate As DateTime

		Try
			''''''''''''''''''''''''''''''''''''''''
			' build the SQL statement
			SQL = "select BSDP_DATE_GROUPING from " & Def.Id & "_FORECAST "
			SQL &= "WHERE DATA_TYPE = " & prep(FORECAST_NAME) & " "
			SQL &= "GROUP BY BSDP_DATE_GROUPING ORDER BY BSDP_DATE_GROUPING"

			Command = ForecastDB.CreateCommand
			Reader = ForecastDBI.RunQuery(ForecastDB, Command, SQL, 1800, resp)
			If Not Reader Is Nothing Then
				Do While Reader.Read
					If Not IsDBNull(Reader("BSDP_DATE_GROUPING")) Then
						ForecastDate = CType(Reader("BSDP_DATE_GROUPING"), DateTime)
						Results.Add(ForecastDate)
					End If
				Loop
			End If
		Catch ex As Exception
		Finally
			If Not Reader Is Nothing Then
				Reader.Close()
				Reader = Nothing
			End If
			If Not Command Is Nothing Then
				Command.Dispose()
				Command = Nothing
			End If
		End Try
		Return Results
	End Function

	Public Function GetNextRecordIdFromForecast() As Integer
		Dim SQL As String = ""
		Dim Results As ArrayList = New ArrayList
		Dim Reader As DbDataReader = Nothing
		Dim Command As DbCommand = Nothing
		Dim resp As String = ""
		Dim RecordId As Integer = 0

		Try
			''''''''''''''''''''''''''''''''''''''''
			' build the SQL statement
			SQL = "select MAX(RECORD_ID) As RECORD_ID FROM " & Def.Id & "_FORECAST"

			Command = ForecastDB.CreateCommand
			Reader = ForecastDBI.RunQuery(ForecastDB, Command, SQL, 1800, resp)
			If Not Reader Is Nothing Then
				Do While Reader.Read
					If Not IsDBNull(Reader("RECORD_ID")) Then
						RecordId = CType(Reader("RECORD_ID"), Integer)
						RecordId += 1
					End If
				Loop
			End If
		Catch ex As Exception
			Throw
		Finally
			If Not Reader Is Nothing Then
				Reader.Close()
				Reader = Nothing
			End If
			If Not Command Is Nothing Then
				Command.Dispose()
				Command = Nothing
			End If
		End Try
		Return RecordId
	End Function

	'------------------------------------------------
	' Log all the source date groups we get from history
	'------------------------------------------------
	Public Sub LogSourceDateGroups(ByVal ThroughDate As DateTime)
		Dim SQL As String = ""
		Dim Results As ArrayList
		Dim Reader As DbDataReader = Nothing
		Dim Command As DbCommand = Nothing
		Dim resp As String = ""
		Dim Idx As Integer = 0
		Dim Idx2 As String = ""
		Dim str As String = ""
		Dim ThisElement As String = ""
		Dim DateValue As DateTime

		Dim DupeCount As Integer = 0
		Dim DupeCheckTable As Hashtable = New Hashtable
		Dim DupeString As String = ""
		Dim Fields As DBInstance.DatabaseClasses.FileStructure = New DBInstance.DatabaseClasses.FileStructure()

		Log = Log & mNL & "----------------------------------------------------------" & mNL

		str = "DATE GROUPINGS: " & _
			"(by: " & Def.GroupedIntoType.ToString & ")" & mNL & _
			"---------------------------------" & mNL

		Try
			SQL = "SELECT " & Fields.WrapColumnNameForSQL(Def.DateField, m_ConnObject.ConnectionType) & _
				",BSDP_JUL_DATE_GROUPING from " & Def.Id & "_FORECAST"

			SQL &= " WHERE DATA_TYPE = " & prep(HISTORY_NAME)
			If ThroughDate <> Nothing Then
				SQL &= " AND (" & Fields.WrapColumnNameForSQL(Def.DateField, m_ConnObject.ConnectionType) & " <= " & prep(Format(ThroughDate, m_ConnObject.DefaultDateFormat)) & ")"
			End If

			SQL &= " GROUP BY " & Fields.WrapColumnNameForSQL(Def.DateField, m_ConnObject.ConnectionType) & ", BSDP_JUL_DATE_GROUPING ORDER BY " & Fields.WrapColumnNameForSQL(Def.DateField, m_ConnObject.ConnectionType) & ", BSDP_JUL_DATE_GROUPING"

			Command = ForecastDB.CreateCommand
			Reader = ForecastDBI.RunQuery(ForecastDB, Command, SQL, 1800, resp)
			If Not Reader Is Nothing Then
				Do While Reader.Read
					Idx = 0
					Idx2 = "NULL"
					ThisElement = "NULL"
					If Not IsDBNull(Reader("BSDP_JUL_DATE_GROUPING")) Then
						Idx = CType(Reader("BSDP_JUL_DATE_GROUPING"), Integer)
						Idx2 = Idx.ToString
					End If
					If Not IsDBNull(Reader(Def.DateField)) Then
						DateValue = CType(Reader(Def.DateField), DateTime)
						ThisElement = DateValue.ToShortDateString
					End If

					If Idx2 Is Nothing Then
						Idx2 = ""
					End If
					If ThisElement Is Nothing Then
						ThisElement = ""
					End If

					DupeString = ""

					If DupeCheckTable.Item(Idx2) Is Nothing Then
						DupeCheckTable.Add(Idx2, Idx2)
						DupeString = ""
					Else
						DupeString = " (duplicated)"
						DupeCount = DupeCount + 1
					End If

					str = str & ThisElement & vbTab & vbTab & Idx2 & _
						"  (" & JulianToDateTime(Idx).ToShortDateString & ")" & _
						DupeString & mNL
				Loop
			End If
		Catch ex As Exception
		Finally
			Log = Log & mNL & str & mNL
			If Not Reader Is Nothing Then
				Reader.Close()
				Reader = Nothing
			End If
			If Not Command Is Nothing Then
				Command.Dispose()
				Command = Nothing
			End If
		End Try

		'----------- Now write total count info ------------
		Try
			Results = GetUniqueDateGroupsFromHistory(ThroughDate)
			If Not Results Is Nothing Then
				Log = Log & "--------------------------" & mNL
				Log = Log & "UNIQUE DATE BUCKETS: " & Results.Count.ToString & mNL
				Log = Log & "Duplicate dates that will be rolled up into one bucket: " & DupeCount.ToString
			End If
		Catch ex As Exception
		End Try

		Log = Log & mNL & "----------------------------------------------------------" & mNL

	End Sub

	'------------------------------------------------------------------------------
	' Gets date buckets from the CALENDAR for the Horizon
	' The Horizon period is added to the max date in the history data,
	' so the date values returned are dates beyond the last history bucket.
	' The buckets returned will usually be from the CALENDAR (with a few exceptions - depends on type selected by user):
	' Dailies: Julian dates (JULIAN_DATE)
	' Weeklies: Week-ending dates (JUL_WEEK_BEGIN_DT)
	' Months: first day of the month (JUL_FIRST_DAY_OF_MONTH)
	' Quarters: first day of the quarter (JUL_FIRST_DAY_OF_QUARTER)
	' Years: first day of the year (JUL_FIRST_DAY_OF_YEAR)
	'------------------------------------------------------------------------------
	Private Function GetHorizonDates() As ArrayList
		Dim SQL As String = ""
		Dim Results As ArrayList = New ArrayList
		Dim Reader As DbDataReader = Nothing
		Dim Command As DbCommand = Nothing
		Dim resp As String = ""
		Dim Idx As Integer = 0
		Dim str As String = ""
		Dim MaxDate As String = ""
		Dim ClnField As String = ""
		Dim ctr As Integer = 0

		Try
			''''''''''''''''''''''''''''''''''''''''
			' build the SQL statement
			' need to get the max possible date from the history table
			SQL = "select MAX(BSDP_JUL_DATE_GROUPING) AS ""MAXDATE"" from " & Def.Id & "_FORECAST "
			SQL &= "WHERE DATA_TYPE = " & prep(HISTORY_NAME)

			Command = ForecastDB.CreateCommand
			Reader = ForecastDBI.RunQuery(ForecastDB, Command, SQL, 1800, resp)
			If Not Reader Is Nothing Then
				Do While Reader.Read
					If Not IsDBNull(Reader("MAXDATE")) Then
						MaxDate = Reader("MAXDATE").ToString
					End If
				Loop
			End If
		Catch ex As Exception
		Finally
			If Not Reader Is Nothing Then
				Reader.Close()
				Reader = Nothing
			End If
			If Not Command Is Nothing Then
				Command.Dispose()
				Command = Nothing
			End If
		End Try

		Try
			Select Case Def.GroupedIntoType
				Case ForecastDefinition.GroupedIntoTypes.DailyBuckets
					ClnField = "JULIAN_DATE"
				Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
					ClnField = "JUL_WEEK_BEGIN_DT"
				Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
					ClnField = "JUL_FIRST_DAY_OF_MONTH"
				Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
					ClnField = "JUL_FIRST_DAY_OF_QUARTER"
				Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
					ClnField = "JUL_FIRST_DAY_OF_YEAR"
			End Select

			SQL = "SELECT " & ClnField & " AS ""DATEGROUP"" FROM CALENDAR " & _
						"WHERE " & ClnField & " > " & MaxDate & " " & _
						"GROUP BY " & ClnField & " " & _
						"ORDER BY " & ClnField

			Command = ForecastDB.CreateCommand
			Reader = ForecastDBI.RunQuery(ForecastDB, Command, SQL, 1800, resp)
			If Not Reader Is Nothing Then
				ctr = 0
				Do While Reader.Read
					If Not IsDBNull(Reader("DATEGROUP")) Then
						Idx = CType(Reader("DATEGROUP"), Integer)
					End If
					Results.Add(Idx)
					ctr = ctr + 1
					If ctr >= Def.Horizon Then
						'reached the selected Horizon - stop requesting data
						Exit Do
					End If
				Loop
			End If
		Catch ex As Exception
		Finally
			If Not Reader Is Nothing Then
				Reader.Close()
				Reader = Nothing
			End If
			If Not Command Is Nothing Then
				Command.Dispose()
				Command = Nothing
			End If
		End Try

		Return Results

	End Function
	''' <summary>
	''' Gets date buckets from the CALENDAR for the Horizon, starting at the given FromDate.
	''' </summary>
	Private Function GetHorizonDates(ByVal FromDate As DateTime) As ArrayList
		Dim SQL As String = ""
		Dim Results As ArrayList = New ArrayList
		Dim Reader As DbDataReader = Nothing
		Dim Command As DbCommand = Nothing
		Dim resp As String = ""
		Dim Idx As Integer = 0
		Dim str As String = ""
		Dim MaxDate As String = ""
		Dim ClnField As String = ""
		Dim ctr As Integer = 0

		Try
			MaxDate = DateTimeToJulian(FromDate)

			Select Case Def.GroupedIntoType
				Case ForecastDefinition.GroupedIntoTypes.DailyBuckets
					ClnField = "JULIAN_DATE"
				Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
					ClnField = "JUL_WEEK_BEGIN_DT"
				Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
					ClnField = "JUL_FIRST_DAY_OF_MONTH"
				Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
					ClnField = "JUL_FIRST_DAY_OF_QUARTER"
				Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
					ClnField = "JUL_FIRST_DAY_OF_YEAR"
			End Select

			SQL = "SELECT " & ClnField & " AS ""DATEGROUP"" FROM CALENDAR " & _
						"WHERE " & ClnField & " >= " & MaxDate & " " & _
						"GROUP BY " & ClnField & " " & _
						"ORDER BY " & ClnField

			Command = ForecastDB.CreateCommand
			Reader = ForecastDBI.RunQuery(ForecastDB, Command, SQL, 1800, resp)
			If Not Reader Is Nothing Then
				ctr = 0
				Do While Reader.Read
					If Not IsDBNull(Reader("DATEGROUP")) Then
						Idx = CType(Reader("DATEGROUP"), Integer)
					End If
					Results.Add(Idx)
					ctr = ctr + 1
					If ctr >= Def.Horizon Then
						'reached the selected Horizon - stop requesting data
						Exit Do
					End If
				Loop
			End If
		Catch ex As Exception
		Finally
			If Not Reader Is Nothing Then
				Reader.Close()
				Reader = Nothing
			End If
			If Not Command Is Nothing Then
				Command.Dispose()
				Command = Nothing
			End If
		End Try

		Return Results

	End Function

	'------------------------------------------------------------------------------------------------------
	' Writes out a data set providing pivot-table results (DATE_GROUPING will pivot to horizontal columns)
	' Parameters:
	'	 TableName = Table name to write the pivoted data to.
	'	 WHEREClause = WHEREClause if necessary (null if not)
	'	 ThroughDate = the selected start date to generate the pivot-table of History DateGroupings to. 
	'	 SampleSize = returns number of columns created in Pivot table
	'	 Errors = passes back any Errors encountered here
	'----------------------------------------------------
	Public Function WriteHistoryPivotData(ByVal TableName As String, ByVal WHEREClause As String, ByVal ThroughDate As DateTime, ByRef SampleSize As Integer, ByRef Errors As String) As Integer
		Dim str As String = ""
		Dim ColumnAlias As String
		Dim FieldName As String
		Dim DateGroupFieldName As String
		Dim IsFirstField As Boolean = True
		Dim CommaChar As String = ""
		Dim Results As ArrayList = Nothing
		Dim CreateTable As String
		Dim StmtSelect As String
		Dim StmtInsert As String
		Dim StmtDropTable As String
		Dim m As String = ""
		Dim GroupByFields As String
		Dim GroupByFieldsArr As ArrayList = New ArrayList
		Dim DateGroupField As String
		Dim DateGroupFieldArr As ArrayList
		Dim ctr As Integer = 0
		Dim SalesUnitsString As String
		Dim SalesDollarsString As String
		Dim SalesCostString As String
		Dim Fields As DBInstance.DatabaseClasses.FileStructure = New DBInstance.DatabaseClasses.FileStructure
		Dim NL As String = mNL
		Dim GroupFieldsList As String
		Dim RecordCount As Integer = 0

		Try
			If TableName = Nothing Then
				TableName = Def.Id & "_PIVOT"
			End If
			If TableName.Trim = "" Then
				TableName = Def.Id & "_PIVOT"
			End If

			''''''''''''''''''''''''''''''''''''''''
			' build the SQL statement
			' This will force a WHERE clause because it needs to get only those 
			' dates that are less than or equal to the start date specified.
			Results = GetUniqueDateGroupsFromHistory(ThroughDate)
			''''''''''''''''''''''''''''''''''''''''

			SampleSize = Results.Count

			If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.MsSql Then
				NL = " "
			End If

			str = "SELECT "
			For Each FieldName In Def.GroupFields
				If IsFirstField Then
					IsFirstField = False
					CommaChar = ""
				Else
					CommaChar = ","
				End If
				str &= CommaChar & Fields.WrapColumnNameForSQL(FieldName, m_ConnObject.ConnectionType) & NL
			Next
			If Def.GroupFields.Count = 1 Then
				CommaChar = ","
			End If
			If Def.SalesUnitsField Is Nothing Then
				Def.SalesUnitsField = ""
			End If
			If Def.SalesDollarsField Is Nothing Then
				Def.SalesDollarsField = "None"
			End If
			If Def.SalesCostField Is Nothing Then
				Def.SalesCostField = "None"
			End If
			If Def.SalesDollarsField.Trim = "" Then
				Def.SalesDollarsField = "None"
			End If
			If Def.SalesCostField.Trim = "" Then
				Def.SalesCostField = "None"
			End If
			ctr = 0
			For Each DateGroupField In Results
				ctr = ctr + 1
				If Def.SalesUnitsField.Trim <> "" Then
					str &= CommaChar & "SUM(CASE WHEN BSDP_JUL_DATE_GROUPING = " & DateGroupField & " " & _
						"THEN " & Fields.WrapColumnNameForSQL(Def.SalesUnitsField, m_ConnObject.ConnectionType) & " " & _
						"ELSE 0 END) AS h" & ctr.ToString & "_Units" & NL
				Else
					str &= CommaChar & "SUM(CASE WHEN BSDP_JUL_DATE_GROUPING = " & DateGroupField & " " & _
						"THEN 0 " & _
						"ELSE 0 END) AS h" & ctr.ToString & "_Units" & NL
				End If
			Next
			str &= " FROM " & Def.Id & "_FORECAST " & NL

			'---- Now, append User-defined WHEREClause here ----
			str &= "WHERE DATA_TYPE = " & prep(HISTORY_NAME)
			If WHEREClause Is Nothing Then
				WHEREClause = ""
			End If
			If WHEREClause.Trim <> "" Then
				str &= " AND " & NL
				str &= WHEREClause & NL
			End If

			str &= " GROUP BY "
			IsFirstField = True
			CommaChar = ""
			For Each FieldName In Def.GroupFields
				If IsFirstField Then
					IsFirstField = False
					CommaChar = ""
				Else
					CommaChar = ","
				End If
				str &= CommaChar & Fields.WrapColumnNameForSQL(FieldName, m_ConnObject.ConnectionType) & NL
			Next
			If Def.GroupFields.Count = 1 Then
				CommaChar = ","
			End If

			Log = Log & vbNewLine & "Generated in WriteHistoryPivotData()" & mNL & str

			CreateTable = ""
			StmtDropTable = ""
			StmtInsert = ""

			' build the create table DDL (data definition statement)
			Dim Schema As DBInstance.DatabaseClasses.FileStructureCollection = ForecastDBI.GetQuerySchema(str, m_ConnObject.ConnectionType.ToString)

			StmtDropTable = "DROP TABLE " & TableName
			Log = Log & vbNewLine & "Generated in WriteHistoryPivotData()" & mNL & StmtDropTable

			CreateTable = Schema.BuildCreateTableStatement(TableName, m_ConnObject.ConnectionType)
			Log = Log & vbNewLine & "Generated in WriteHistoryPivotData()" & mNL & CreateTable

			StmtInsert = "INSERT INTO " & TableName & " " & str

			Log = Log & vbNewLine & "Generated in WriteHistoryPivotData()" & mNL & StmtInsert
			m = ""
			''''''''''''''''''''''''''''''''''''''''
			'	' DROP TABLE if one exists
			If ForecastDBI.DoesTableExist(TableName) = True Then
				ForecastDBI.RunNonQuery(ForecastDB, StmtDropTable, 1800, m)
			End If
			If m Is Nothing Then
				m = ""
			End If
			If m.Trim = "" Then
				'''''''''''''''''''''''''''''''''''''''''''
				'	' CREATE TABLE
				ForecastDBI.RunNonQuery(ForecastDB, CreateTable, 1800, m)
				If m Is Nothing Then
					m = ""
				End If
				If m.Trim = "" Then
					'''''''''''''''''''''''''''''''''''''''
					'	' INSERT DATA
					RecordCount = ForecastDBI.RunNonQuery(ForecastDB, StmtInsert, 1800, m)
					If m Is Nothing Then
						m = ""
					End If
					If m.Trim <> "" Then
						Errors = m
					Else
						Log = Log & mNL & "    --> " & RecordCount.ToString & " rows written" & mNL
					End If
				Else
					' Error in CREATE TABLE
					Errors = m
				End If
			Else
				' Error in DROP TABLE
				Errors = m
			End If
		Catch ex As Exception
			Errors = ex.Message
			Log = Log & vbNewLine & "Exception in WriteHistoryPivotData()" & mNL & "     " & ex.Message
		Finally
		End Try
		If Errors Is Nothing Then
			Errors = ""
		End If
		If Errors.Trim <> "" Then
			Log = Log & vbNewLine & "Errors in WriteHistoryPivotData()" & mNL & "     " & Errors
		End If
		Log = Log & mNL & "----------------------------------------------------------" & mNL
		Return RecordCount
	End Function
	'------------------------------------------------------------------------------------------------------
	' Builds a query that selects the pivot-table results from the given table
	' Parameters:
	'	 TableName = Table name of pivot data
	'	 WHEREClause = WHEREClause if necessary (null if not)
	'	 ThroughDate = the selected start date to generate the pivot-table of History DateGroupings to. 
	'	 SampleSize = returns number of columns built in Pivot table
	'----------------------------------------------------
	Public Function BuildHistoryPivotQuery(ByVal TableName As String, ByVal WHEREClause As String, ByVal ThroughDate As DateTime, ByRef SampleSize As Integer) As String
		Dim SQL As String = ""
		Dim Results As ArrayList = Nothing
		Dim WHERE As String = ""

		If TableName Is Nothing Then
			TableName = Def.Id & "_PIVOT"
		End If
		If TableName.Trim = "" Then
			TableName = Def.Id & "_PIVOT"
		End If
		'''''''''''''''''''''''''''''''''''''''
		Results = GetUniqueDateGroupsFromHistory(ThroughDate)
		SampleSize = Results.Count
		'''''''''''''''''''''''''''''''''''''''

		' now we can assemble the query
		SQL = "SELECT * FROM " & TableName
		If WHEREClause Is Nothing Then
			WHEREClause = ""
		End If
		If WHEREClause.Trim() <> "" Then
			WHERE = WHEREClause.TrimStart
			If Not WHERE.ToUpper.StartsWith("WHERE") Then
				WHEREClause = "WHERE " & WHEREClause
			End If
			SQL &= " " & WHEREClause
		End If
		Return SQL
	End Function

End Class
