' Keeps a per-definition `<Def.Id>_MODELS` table that stores the forecast model settings for each
' group of history rows. The code creates, drops and reshapes that table, writes the same model
' choice to many rows at once, reads rows back, and matches them to `<Def.Id>_HISTORY` through the
' group fields and `RECORD_ID`. Every method relies on shared state: `Def`, which supplies the
' table prefix and the group field list, the `ForecastDBI` helper with its connection, and the
' running `Log` text that most methods add to. The column order (group fields, then `MODEL_TYPE`
' through `CFIT_TYPE`, then `RECORD_ID`) is built separately in `BuildModelsTable`,
' `GetAllModelFields`, `BuildModelFieldListForSQL` and `SaveModelData`. All four must change
' together.
Option Strict Off
Option Explicit On

Imports CyroVia

Imports BrasaZa
Imports BrasaZa.DatabaseClasses

Imports System.Data.Common

Imports DevExpress.XtraCharts
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraEditors

Imports VB = Microsoft.VisualBasic

Imports NorteVo
Imports NorteVo.Infragistics.UltraGrid
Imports NorteVo.Infragistics.Win.UltraWinGrid

Partial Public Class ForecastGenerator

#Region "Class Level Variables"

#End Region

#Region "Transaction Levels"
#End Region

#Region "MODELS PROCESSING"


	''' <summary>
	''' Replaces the model rows chosen by `ModelWHERE` with one row per matching history row, each
	''' carrying the given model settings. It returns the collected error text, or Nothing when
	''' there was none. `ModelWHERE` is appended directly after the table name, so it must start
	''' with `WHERE` or be empty.
	''' </summary>
	Public Function SaveModelData(ByVal ModelWHERE As String, _
																ByVal ModelType As ForecastLogic.ForecastModels, _
																ByVal ExsmType As ForecastLogic.ExponentialSmoothingTypes, _
																ByVal VSMType As ForecastLogic.VerySimpleModelTypes, _
																ByVal VSMSALYP As Decimal, _
																ByVal VSMSALYI As Decimal, _
																ByVal VSMFIXED As Decimal, _
																ByVal CFITType As ForecastLogic.CurveFitTypes) As String
		Dim dt As DataTable = Nothing
		Dim gd As DataRow = Nothing
		Dim value As Integer = 0

		Dim sb As New System.Text.StringBuilder
		Dim sbGroup As New System.Text.StringBuilder()

		Dim sql As String = ""
		Dim err As String = ""
		Dim groupfield As String = ""
		Dim VariantFldVal As String = ""
		Dim isFirstField As Boolean = True
		Dim rowsAdded As Integer = 0
		Dim s As String = ""

		Dim commondb As Integer = ROWS_PER_TRANS_DEFAULT
		Dim cnt As Integer = 0

		Dim RecordNo As Integer = 0
		Dim ErrText As String = ""
		Dim RowCount As Integer = 0
		Dim RowsProcessed As Integer = 0

		Try

			'get the default rows per transaction
			commondb = ForecastDbConnectionObject.DefaultRowsPerTransaction
			' A zero or negative setting from the connection falls back to the class default, so
			' the batch test further down always has a positive limit.
			If (commondb <= 0) Then commondb = ROWS_PER_TRANS_DEFAULT

			'delete the models data
			sql = ""
			sql = sql & "DELETE FROM " & Def.Id & "_MODELS "
			sql = sql & ModelWHERE
			' The old rows are deleted first, so the inserts below never duplicate an existing
			' model row for the same history record.
			ForecastDBI.RunNonQuery(ForecastDbConnectionObject, sql, 1800, err)

			'retrieve all the history data
			sql = ""
			sql = sql & "SELECT * FROM " & Def.Id & "_HISTORY "
			sql = sql & ModelWHERE
			dt = ForecastDBI.RunQuery(ForecastDbConnectionObject, sql, 1800, err)

			If (Not dt Is Nothing) Then

				' Only used to format each group value as an SQL literal that suits the connection
				' type.
				Dim fsO As New FileStructure

				RowCount = dt.Rows.Count

				'now add it to staging
				For Each gd In dt.Rows

					RecordNo = -1
					If (Not IsDBNull(gd("RECORD_ID"))) Then
						RecordNo = CType(gd("RECORD_ID"), Integer)
					End If

					' History rows whose `RECORD_ID` is null are skipped, because a model row
					' without a record id could not be joined back to history.
					If (RecordNo >= 0) Then

						sb.Append("INSERT INTO " & Def.Id & "_MODELS(" & _
										 BuildModelFieldListForSQL() & _
										 ") VALUES(")

						isFirstField = True
						s = ""
						' `s` is empty for the first field and ", " for each later one, so the
						' values come out comma-separated.
						For Each groupfield In Def.GroupFields
							If (isFirstField) Then
								isFirstField = False
								s = ""
							Else
								s = ", "
							End If

							VariantFldVal = ""
							' A null group value is written as the literal NULL. Any other value
							' goes through `PrepForSQL` with its runtime type name.
							If (Not IsDBNull(gd.Item(groupfield))) Then
								VariantFldVal = gd.Item(groupfield).ToString
								VariantFldVal = fsO.PrepForSQL(VariantFldVal, gd.Item(groupfield).GetType.ToString, ForecastDbConnectionObject.ConnectionType)
							Else
								VariantFldVal = "NULL"
							End If
							sb.Append(s & VariantFldVal)

						Next

						' With two or more group fields, `s` is already ", " after the loop. With
						' exactly one, the loop left it empty, so it is set here before the model
						' values are appended.
						If (Def.GroupFields.Count = 1) Then
							s = ", "
						End If
						sb.Append(s & CType(ModelType, Integer).ToString)
						sb.Append(s & CType(ExsmType, Integer).ToString)
						sb.Append(s & CType(VSMType, Integer).ToString)
						' The decimals use the invariant culture so the decimal separator is
						' always a period, whatever the UI locale.
						sb.Append(s & VSMSALYP.ToString(System.Globalization.CultureInfo.InvariantCulture))
						sb.Append(s & VSMSALYI.ToString(System.Globalization.CultureInfo.InvariantCulture))
						sb.Append(s & VSMFIXED.ToString(System.Globalization.CultureInfo.InvariantCulture))
						sb.Append(s & CType(CFITType, Integer).ToString)
						sb.Append(s & RecordNo.ToString)

						sb.Append("); " & vbNewLine)
						rowsAdded = rowsAdded + 1
						' Progress is a percentage of all history rows. For example, 3 of 8 rows
						' gives 37.5, which the Integer conversion rounds to 38.
						RowsProcessed = CType((rowsAdded / RowCount) * 100.0, Integer)
						RaiseEvent ProgressEvent(RowsProcessed, "Applying Model Changes")
						' Each finished INSERT moves into the batch buffer, and `sb` is cleared
						' for the next row.
						sbGroup.Append(sb)
						sb.Length = 0

						cnt = cnt + 1

						' A batch runs once `commondb` statements have built up. With a limit of
						' 500 and 1200 usable rows, two batches run inside the loop and the last
						' 200 run after it.
						If (cnt >= commondb) Then
							'run it
							sql = ""
							sql = sbGroup.ToString
							value = ForecastDBI.RunNonQuery(ForecastDbConnectionObject, sql, 1800, err)
							' `RunNonQuery` may leave `err` as Nothing, so it is normalised before
							' `Trim`. Errors from separate batches are collected rather than
							' stopping the loop.
							If (err Is Nothing) Then err = ""
							If (err.Trim <> "") Then ErrText = ErrText & err & _
																vbNewLine & vbNewLine
							sbGroup.Length = 0
							cnt = 0
						End If

					End If

				Next

				sql = ""
				sql = sbGroup.ToString
				' Runs whatever is left over. An error here is kept only when the leftover SQL was
				' not empty.
				value = ForecastDBI.RunNonQuery(ForecastDbConnectionObject, sql, 1800, err)
				If (err Is Nothing) Then err = ""
				If (err.Trim <> "") And (sql.Trim <> "") Then ErrText = ErrText & err & _
													vbNewLine & vbNewLine
				RaiseEvent ProgressEvent(100, "Applying Model Changes")


			End If

		Catch ex As Exception
			' An exception ends processing. Any batches already run stay applied, and progress is
			' reset to 0.
			ErrText = ErrText & "EXCEPTION: " & ex.Message & vbNewLine & vbNewLine
			RaiseEvent ProgressEvent(0, "Applying Model Changes")
		Finally
			' Blank error text is turned into Nothing, so callers can test the result for Nothing
			' to mean success.
			If (Not (ErrText Is Nothing)) Then
				If (ErrText.Trim = "") Then ErrText = Nothing
			End If
		End Try

		Return ErrText

	End Function

	''' <summary>
	''' Deletes the model rows chosen by `ModelWHERE` and returns the database error text (normally
	''' empty). Errors appear in a message box only when `ShowError` is True.
	''' </summary>
	Public Function ClearModelData(ByVal ModelWHERE As String, _
																 ByVal ShowError As Boolean) As String
		Dim err As String = ""
		Dim sql As String = ""
		Dim value As Integer = 0

		Try
			sql = ""
			sql = sql & "DELETE FROM " & Def.Id & "_MODELS "
			sql = sql & ModelWHERE
			value = ForecastDBI.RunNonQuery(ForecastDbConnectionObject, sql, 1800, err)
			If (err Is Nothing) Then err = ""
			If (err.Trim <> "") Then
				If (ShowError = True) Then
					bsMessageBox(err, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
				End If
			End If
		Catch ex As Exception
			If (ShowError = True) Then
				bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
			End If
		End Try

		Return err

	End Function

	''' <summary>
	''' Returns False when `Def` is not set or when the existence check throws. It throws itself
	''' when the forecast database is closed.
	''' </summary>
	Public Function DoesModelTableExist() As Boolean
		Dim value As Boolean
		Dim sql As String = ""
		Dim res As String = ""
		Dim groupfield As String = ""
		Dim rtnVal As Boolean = False

		If (Def Is Nothing) Then Exit Function

		If (Not IsForecastDatabaseOpen()) Then
			Log += vbNewLine & "Forecast database is not open in DoesModelTableExist()" & vbNewLine
			Throw New Exception("Forecast database is not open")
		End If

		' Exceptions are logged and shown, and the result stays False.
		Try
			value = ForecastDBI.DoesTableExist(Def.Id & "_MODELS")
			If (value) Then rtnVal = True
		Catch ex As Exception
			Log += vbNewLine & "Exception in DoesModelTableExist()" & vbNewLine & _
									"     " & ex.Message
			bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
		End Try

		' A separator line is added to `Log` after every call that gets past the open-database
		' check.
		Log += vbNewLine & _
					 "----------------------------------------------------------" & vbNewLine


		Return rtnVal

	End Function

	''' <summary>
	''' Only creates the models table when it is missing. An existing table keeps its columns and
	''' rows.
	''' </summary>
	Public Sub RebuildModelsTable()
		Dim sql As String = ""
		Dim res As String = ""
		Dim err As String = ""

		If (Def Is Nothing) Then Exit Sub

		If (Not IsForecastDatabaseOpen()) Then
			Log += vbNewLine & "Forecast database is not open in RebuildModelsTable()" & vbNewLine
			Throw New Exception("Forecast database is not open")
		End If

		Try
			Dim value As Boolean = ForecastDBI.DoesTableExist(Def.Id & "_MODELS")
			If (Not value) Then
				BuildModelsTable()
			End If
		Catch ex As Exception
			Log += vbNewLine & "Exception in RebuildModelsTable()" & vbNewLine & _
									"     " & ex.Message
			bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
		End Try

		Log += vbNewLine & _
					 "----------------------------------------------------------" & vbNewLine

	End Sub

	''' <summary>
	''' Drops the models table if it exists. The statement runs on `ForecastDB` with a 30-second
	''' timeout.
	''' </summary>
	Public Sub DropModelsTable()
		Dim sql As String = ""
		Dim err As String = ""

		If (Def Is Nothing) Then Exit Sub

		If (Not IsForecastDatabaseOpen()) Then
			Log += vbNewLine & "Forecast database is not open in DropModelsTable()" & vbNewLine
			Throw New Exception("Forecast database is not open")
		End If

		Try
			Dim value As Boolean = ForecastDBI.DoesTableExist(Def.Id & "_MODELS")
			If (value) Then
				sql = "DROP TABLE " & Def.Id & "_MODELS"
				Log += vbNewLine & "Executing: " & sql & " in DropModelsTable()" & vbNewLine
				' A database error is shown to the user, not thrown.
				ForecastDBI.RunNonQuery(ForecastDB, sql, 30, err)
				If (err Is Nothing) Then err = ""
				If (err.Trim <> "") Then
					bsMessageBox(err, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Errors")
				End If
			End If
		Catch ex As Exception
			Log += vbNewLine & "Exception in DropModelsTable: " & vbNewLine & _
									ex.Message & _
					mNL
			bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
		End Try

		Log += vbNewLine & _
					 "----------------------------------------------------------" & vbNewLine

	End Sub

	''' <summary>
	''' Drops the table when present and then always calls `BuildModelsTable`.
	''' </summary>
	Public Sub DropAndRecreateModelTable()
		Dim sql As String = ""
		Dim err As String = ""

		If (Def Is Nothing) Then Exit Sub

		If (Not IsForecastDatabaseOpen()) Then
			Log += vbNewLine & "Forecast database is not open in DropAndRecreateModelTable()" & vbNewLine
			Throw New Exception("Forecast database is not open")
		End If

		Try
			Dim value As Boolean = ForecastDBI.DoesTableExist(Def.Id & "_MODELS")
			If (value) Then

				' Any exception from the drop is swallowed, so the build still runs. If the old
				' table survived, the CREATE inside `BuildModelsTable` fails and that method logs
				' and shows the error.
				Try
					sql = "DROP TABLE " & Def.Id & "_MODELS"
					Log += vbNewLine & "Executing: " & sql & " in DropAndRecreateModelTable()" & vbNewLine
					ForecastDBI.RunNonQuery(ForecastDB, sql, 30, err)
					If (err Is Nothing) Then err = ""
					If (err.Trim <> "") Then
						bsMessageBox(err, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Errors")
					End If
				Catch ex As Exception

				End Try


			End If

			'now build it
			BuildModelsTable()


		Catch ex As Exception
			Log += vbNewLine & "Exception in DropAndRecreateModelTable: " & vbNewLine & _
									ex.Message & _
					mNL

			bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
		End Try

		Log += vbNewLine & _
					 "----------------------------------------------------------" & vbNewLine


	End Sub

	''' <summary>
	''' Creates the models table: the group field columns, then the fixed model setting columns and
	''' `RECORD_ID`, followed by two indexes.
	''' </summary>
	Public Sub BuildModelsTable()
		Dim sql As String = ""
		Dim fld As String = ""
		Dim fso As FileStructure
		Dim fsc As FileStructureCollection
		Dim RecordLength As Integer = 0
		Dim value As Integer = 0
		Dim cr As String = mNL
		Dim errText As String = ""
		Dim err As String = ""
		Dim fields As ArrayList = Nothing
		Dim createVariantFields As String = ""

		If (Def Is Nothing) Then Exit Sub

		If (Not IsForecastDatabaseOpen()) Then
			Log += vbNewLine & "Forecast database is not open in BuildModelsTable()" & vbNewLine
			Throw New Exception("Forecast database is not open")
		End If

		Try
			sql = "CREATE TABLE " & Def.Id & "_MODELS (" & cr

			'build the create statement from the group fields of the staging table
			fsc = ForecastDBI.GetTableSchema(Def.Id & "_STAGING")
			For Each fld In Def.GroupFields
				fso = fsc.ItemData(fld)
				sql = sql & "     " & fso.GetCreateTableDefinition(ForecastDbConnectionObject.ConnectionType) & "," & cr
			Next

			'Add the summary RECORD_ID field so we can retrieve the original DB record in 
			'the history table.
			sql = sql & "     MODEL_TYPE      INTEGER, " & cr
			' These fixed columns must keep the same order as the field lists in
			' `GetAllModelFields` and `BuildModelFieldListForSQL`.
			sql = sql & "     EXSM_TYPE       INTEGER, " & cr
			sql = sql & "     VSM_TYPE        INTEGER, " & cr
			sql = sql & "     VSM_SALYP_VALUE DECIMAL(16,4), " & cr
			sql = sql & "     VSM_SALYI_VALUE DECIMAL(16,4), " & cr
			sql = sql & "     VSM_FIXED_VALUE DECIMAL(16,4), " & cr
			sql = sql & "     CFIT_TYPE       INTEGER, " & cr

			sql = sql & "     RECORD_ID       INTEGER " & cr

			sql = sql & ")"
			Log += vbNewLine & "Executing in BuildModelsTable: " & vbNewLine & sql
			ForecastDBI.RunNonQuery(ForecastDB, sql, 30, err)
			If (err Is Nothing) Then err = ""
			' A CREATE error is thrown so the outer handler logs it, shows it, and skips creating
			' the indexes.
			If (err.Trim <> "") Then
				Log += vbNewLine & "Errors: in BuildModelsTable: " & vbNewLine & _
									"     " & err
				Throw New Exception(err)
			End If

			'This index is not unique so that when table is joined with HISTORY, we ensure that a simple join
			'with HISTORY causes the models table to appear only ONE time for each join record.
			Try
				' Each index has its own Try, so a failure to create one index neither stops the
				' other nor is shown.
				sql = "CREATE INDEX " & Def.Id & "_MODELS_GRP_IDX ON " & Def.Id & "_MODELS" & _
										  "(" & GetGroupFieldsForSQL() & ")"
				ForecastDBI.RunNonQuery(ForecastDB, sql, 30, err)
			Catch ex As Exception
				'do not show error
			End Try

			Try
				sql = "CREATE INDEX " & Def.Id & "_MODELS_ID_IDX ON " & Def.Id & "_MODELS" & _
										 "(RECORD_ID)"
				ForecastDBI.RunNonQuery(ForecastDB, sql, 30, err)
			Catch ex As Exception
				'do not show error
			End Try


		Catch ex As Exception
			Log += vbNewLine & "Exception in BuildModelsTable: " & vbNewLine & ex.Message
			bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
		End Try

		Log += vbNewLine & _
					 "----------------------------------------------------------" & vbNewLine

	End Sub
	''' <summary>
	''' Returns the full expected column list for the models table in table order. The fixed names
	''' are added after the group fields.
	''' </summary>
	Public Function GetAllModelFields() As ArrayList
		Dim ok As Boolean = True
		Dim groupfield As String = ""
		Dim s As String = ""
		Dim fld As String = ""
		Dim fields As New ArrayList

		Try

			For Each fld In Def.GroupFields
				fields.Add(fld)
			Next

			'Add the model fields
			fields.Add("MODEL_TYPE")
			fields.Add("EXSM_TYPE")
			fields.Add("VSM_TYPE")
			fields.Add("VSM_SALYP_VALUE")
			fields.Add("VSM_SALYI_VALUE")
			fields.Add("VSM_FIXED_VALUE")
			fields.Add("CFIT_TYPE")
			fields.Add("RECORD_ID")


		Catch ex As Exception

		End Try

		Return fields

	End Function

	''' <summary>
	''' Brings an existing models table's columns into line with `GetAllModelFields`. Missing
	''' columns are added and columns not in the list are dropped. All errors are swallowed.
	''' </summary>
	Public Sub SyncronizeModelsTable()
		Dim sql As String = ""
		Dim fld As String = ""
		Dim err As String = ""
		Dim fso As FileStructure
		Dim fsc As FileStructureCollection
		Dim fields As ArrayList
		Dim found As Boolean = False

		Dim rv As Integer = -1

		Try

			'add the missing fields
			fsc = ForecastDBI.GetTableSchema(Def.Id & "_MODELS")
			fields = GetAllModelFields()
			If (Not fields Is Nothing) Then
				For Each fld In fields
					' Any missing column is added as DECIMAL(16,4), whatever type
					' `BuildModelsTable` would have given it.
					fso = fsc.GetBySimpleColumnName(fld)
					If (fso Is Nothing) Then
						sql = "ALTER TABLE " & Def.Id & "_MODELS" & _
									 " ADD " & fld & " DECIMAL(16,4)"
						ForecastDBI.RunNonQuery(ForecastDbConnectionObject, sql, _
												1800, err)
					End If
				Next

			End If


			'remove the fields that are not model fields
			fsc = ForecastDBI.GetTableSchema(Def.Id & "_MODELS")
			' The schema is read again, so the drop pass sees the columns just added and does not
			' treat them as extra.
			fields = GetAllModelFields()
			If (Not fsc Is Nothing) Then
				For Each fso In fsc

					found = False
					For Each fld In fields
						' Names are compared case-insensitively, so a column whose name differs
						' only in case is kept.
						If (fso.SimpleColumnName.ToUpper = fld.ToUpper) Then
							found = True
							Exit For
						End If
					Next

					If (Not found) Then
						sql = "ALTER TABLE " & Def.Id & "_MODELS" & _
										 " DROP COLUMN " & fso.SimpleColumnName
						ForecastDBI.RunNonQuery(ForecastDbConnectionObject, sql, _
												1800, err)
					End If

				Next
			End If

		Catch ex As Exception

		End Try


	End Sub

#End Region

#Region "Retrieving data from Models"

	''' <summary>
	''' Reads every model row with the standard column list and names the result table MODELS.
	''' Errors are logged and then rethrown to the caller.
	''' </summary>
	Public Function GetAllModelData() As DataTable
		Dim dt As DataTable = Nothing
		Dim sql As String = ""
		Dim err As String = ""

		dt = Nothing
		sql = ""

		If (Not IsForecastDatabaseOpen()) Then
			Log += vbNewLine & "Forecast database is not open in GetAllModelData()" & vbNewLine
			Throw New Exception("Forecast database is not open")
		End If

		Try
			sql = "SELECT " & _
								BuildModelFieldListForSQL() & _
								" FROM " & Def.Id & "_MODELS "
			dt = ForecastDBI.RunQuery(sql, 1800, err)
			If (Not dt Is Nothing) Then
				dt.TableName = "MODELS"
			End If

		Catch ex As Exception
			Log = Log & vbNewLine & _
			"Exception in GetAllModelData(): " & vbNewLine & _
			"     " & ex.Message
			dt = Nothing
			Throw ex
		End Try

		Log += vbNewLine & _
					"----------------------------------------------------------" & vbNewLine

		Return dt

	End Function

	''' <summary>
	''' Reads model rows matching `WHEREClause`. When none match and `CreateIfNotExists` is True, it
	''' first creates a model record from the given history record id and then reads again.
	''' </summary>
	Public Function GetModelDataFiltered(ByVal WHEREClause As String, _
																		ByVal CreateIfNotExists As Boolean, _
																		ByVal BasedOnHistoryRecordId As Integer) As DataTable
		Dim dt As DataTable = Nothing
		Dim sql As String = ""
		Dim err As String = ""

		dt = Nothing
		sql = ""

		If (Not IsForecastDatabaseOpen()) Then
			Log += vbNewLine & "Forecast database is not open in GetModelDataFiltered()" & vbNewLine
			Throw New Exception("Forecast database is not open")
		End If

		Try
			sql = "SELECT " & _
								BuildModelFieldListForSQL() & _
								" FROM " & Def.Id & "_MODELS "
			' `WHEREClause` is appended after a trailing space, so it must include its own `WHERE`
			' keyword or be empty.
			sql = sql & WHEREClause
			dt = ForecastDBI.RunQuery(sql, 1800, err)
			If (Not dt Is Nothing) Then
				dt.TableName = "MODELS"
				If (dt.Rows.Count = 0) Then

					If (CreateIfNotExists) Then
						'need to create a default master record
						CreateModelRecord(BasedOnHistoryRecordId)
						' The same SQL is rerun, so the new row is returned only if it satisfies
						' `WHEREClause`. Otherwise the result is still empty.
						dt = ForecastDBI.RunQuery(sql, 1800, err)
						dt.TableName = "MODELS"
					End If
				End If
			End If

		Catch ex As Exception
			Log = Log & vbNewLine & _
			"Exception in GetModelDataFiltered(): " & vbNewLine & _
			"     " & ex.Message
			dt = Nothing
			Throw ex
		End Try

		Log += vbNewLine & _
					 "----------------------------------------------------------" & vbNewLine

		Return dt

	End Function

	''' <summary>
	''' Reads every model row matching `WHEREClause` without creating any. The result table is named
	''' MODELS.
	''' </summary>
	Public Function GetModelDataMultiple(ByVal WHEREClause As String) As DataTable
		Dim dt As DataTable = Nothing
		Dim sql As String = ""
		Dim err As String = ""

		dt = Nothing
		sql = ""

		If (Not IsForecastDatabaseOpen()) Then
			Log += vbNewLine & "Forecast database is not open in GetModelDataMultiple()" & vbNewLine
			Throw New Exception("Forecast database is not open")
		End If

		Try
			sql = "SELECT " & _
								BuildModelFieldListForSQL() & _
								" FROM " & Def.Id & "_MODELS "
			sql = sql & WHEREClause
			dt = ForecastDBI.RunQuery(sql, 1800, err)
			If (Not dt Is Nothing) Then
				dt.TableName = "MODELS"
			End If


		Catch ex As Exception
			Log = Log & vbNewLine & _
			"Exception in GetModelDataMultiple(): " & vbNewLine & _
			"     " & ex.Message
			dt = Nothing
			Throw ex
		End Try

		Log += vbNewLine & _
					 "----------------------------------------------------------" & vbNewLine

		Return dt

	End Function

	''' <summary>
	''' Builds the comma-separated model column list. For group fields REGION and ITEM it gives
	''' "REGION, ITEM, MODEL_TYPE, EXSM_TYPE, VSM_TYPE, VSM_SALYP_VALUE, VSM_SALYI_VALUE,
	''' VSM_FIXED_VALUE, CFIT_TYPE, RECORD_ID " with a trailing space. Any exception is swallowed
	''' and returns whatever had been built.
	''' </summary>
	Public Function BuildModelFieldListForSQL() As String
		Dim ok As Boolean = True
		Dim groupfield As String = ""
		Dim s As String = ""
		Dim fld As String = ""
		Dim fields As New ArrayList

		Try

			groupfield = ""
			For Each fld In Def.GroupFields
				groupfield = groupfield & fld & ", "
			Next

			groupfield = groupfield & "MODEL_TYPE, "
			groupfield = groupfield & "EXSM_TYPE, "
			groupfield = groupfield & "VSM_TYPE, "
			groupfield = groupfield & "VSM_SALYP_VALUE, "
			groupfield = groupfield & "VSM_SALYI_VALUE, "
			groupfield = groupfield & "VSM_FIXED_VALUE, "
			groupfield = groupfield & "CFIT_TYPE, "
			groupfield = groupfield & "RECORD_ID "

		Catch ex As Exception

		End Try

		Return groupfield

	End Function

#End Region

#Region "Model Data"

	''' <summary>
	''' Makes sure each history row chosen by `WHEREClause` has a model row with the same group
	''' values and the same `RECORD_ID`. Missing rows are created and changed ids are updated.
	''' Existing model settings are not touched.
	''' </summary>
	Public Sub SyncronizeModelsDataWithHistory(ByVal WHEREClause As String)
		Dim dt As DataTable = Nothing
		Dim dt2 As DataTable = Nothing
		Dim gd As DataRow
		Dim hId As Integer
		Dim m As Integer
		Dim sql As String = ""
		Dim group As String = ""
		Dim err As String = ""
		Dim isFirstField As Boolean
		Dim fld As String = ""
		Dim fso As FileStructure = New FileStructure
		Dim WhereFilter As String = ""
		Dim VariantFldVal As String
		Dim retrievedRows As Integer = 0
		Dim RowCount As Integer = 0
		Dim RowsProcessed As Integer = 0

		If (Not IsForecastDatabaseOpen()) Then
			Log += vbNewLine & "Forecast database is not open in SyncronizeModelsDataWithHistory()" & vbNewLine
			Throw New Exception("Forecast database is not open")
		End If

		Try

			' Builds "SELECT group fields, RECORD_ID" using the same separator logic as
			' `SaveModelData`.
			isFirstField = True
			group = ""
			'Retrieve all the history fields
			sql = "SELECT "
			For Each fld In Def.GroupFields
				If (isFirstField) Then
					isFirstField = False
					group = ""
				Else
					group = ", "
				End If
				sql = sql & group & fld
			Next
			' Same single-group-field case as in `SaveModelData`: the loop left `group` empty, so
			' the comma before `RECORD_ID` is supplied here.
			If (Def.GroupFields.Count = 1) Then
				group = ", "
			End If
			sql = sql & group & "RECORD_ID"
			sql = sql & " FROM " & Def.Id & "_HISTORY "
			sql = sql & WHEREClause
			dt = ForecastDBI.RunQuery(sql, 1800, err)
			If (Not dt Is Nothing) Then
				dt.TableName = "HISTORY"


				RowCount = dt.Rows.Count

				'Now for each HISTORY based record involved in the previous WHERE,
				'look for the nearest model record in the MODELS table, then look to get the record id.
				'If it does not exist, add it to the models table, otherwise, check for a record id change.
				For Each gd In dt.Rows

					' The counter is raised before the null check, so skipped rows still move the
					' progress bar forward.
					retrievedRows = retrievedRows + 1

					If (IsDBNull(gd("RECORD_ID"))) Then Continue For
					hId = CType(gd("RECORD_ID"), Integer)

					'Check the group field against all group field values of the history
					'Add it if it does not exist
					'If it does exist, check the HISTORY RECORD_ID against the MODELS RECORD_ID
					'Update the MODELS record if we find the RECORD_ID has changed.

					isFirstField = True
					' Builds a filter that matches this row's group values exactly, such as "
					' WHERE (REGION = <prepared value>) AND (ITEM IS NULL)". IS NULL is needed
					' because "= NULL" would match nothing.
					group = ""
					WhereFilter = " WHERE "
					For Each fld In Def.GroupFields
						If (isFirstField) Then
							isFirstField = False
							group = ""
						Else
							group = " AND "
						End If

						VariantFldVal = ""
						If (Not IsDBNull(gd.Item(fld))) Then
							VariantFldVal = gd.Item(fld).ToString
							VariantFldVal = fso.PrepForSQL(VariantFldVal, gd.Item(fld).GetType.ToString, ForecastDbConnectionObject.ConnectionType)
						Else
							VariantFldVal = "NULL"
						End If

						WhereFilter = WhereFilter & _
										 group & _
										 "(" & fld & IIf(IsDBNull(gd.Item(fld)), " IS NULL", " = " & VariantFldVal) & ")"

					Next


					'now try to find the record in the models
					sql = "SELECT RECORD_ID FROM " & Def.Id & "_MODELS" & WhereFilter
					dt2 = ForecastDBI.RunQuery(sql, 1800, err)
					' A failed query is treated as an empty result, so the history row gets a new
					' model record.
					If (dt2 Is Nothing) Then dt2 = New DataTable
					dt2.TableName = "MODELS"

					' Only the first matching model row is compared with the history id.
					If (dt2.Rows.Count = 0) Then

						'The record did not exist, so create it
						CreateModelRecord(hId)

					Else

						'The record did exist, check to see if the record_id matches the 
						'history record_id.
						'If not, then synchronize it.

						m = CType(dt2.Rows(0).Item("RECORD_ID"), Integer)
						' `WhereFilter` is passed along, so the update targets the same group that
						' was just looked up.
						If (m <> hId) Then
							'the record id has changed, so change the models record
							UpdateModelRecordId(WhereFilter, hId, Log)
						End If


					End If

					' The percentage is taken over all history rows read. With 4 of 10 done, it
					' reports 40.
					RowsProcessed = CType((retrievedRows / RowCount) * 100.0, Integer)
					RaiseEvent ProgressEvent(RowsProcessed, "Syncronizing Models")


				Next

			End If

		Catch ex As Exception
			' The exception is logged with the method name and then rethrown, so any rows created
			' or updated before it stay in place.
			Log = Log & vbNewLine & _
			"Exception in SyncronizeModelsDataWithHistory(): " & vbNewLine & _
			"     " & ex.Message
			dt = Nothing
			Throw ex
		End Try


	End Sub

#End Region


End Class
