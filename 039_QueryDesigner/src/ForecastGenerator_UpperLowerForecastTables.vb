' Creates, rebuilds and reads the tables that hold upper and lower forecast rows, and links model
' records to history records, all by building SQL text and running it through ForecastDBI. The
' table builder, the INSERT template and the SELECT reader all take their grouping columns from
' Def.GroupFields and their forecast columns from the horizon or forecast field lists, so the
' three stay aligned only while those lists are unchanged. RebuildUpperLowerForecastTable and
' RebuildUpperLowerForecastTempTable drop a table if it exists and then call
' BuildUpperLowerForecastTable. BuildWHEREFromGridView turns a grid row into a WHERE clause of the
' form UpdateModelRecordId appends to its UPDATE. Most errors are appended to the Log text and
' shown in a message box instead of being thrown.
Imports System.IO
Imports System.Windows.Forms

Imports ICSharpCode.SharpZipLib.Zip

Imports DevExpress.XtraEditors
Imports DevExpress.XtraCharts

Imports BrasaZa.DatabaseClasses

Imports NorteVo
Imports NorteVo.Utilities

Imports VIS.VISUtils.ConversionUtilities


Partial Public Class ForecastGenerator
#Region "    CrossRef to ForecastDefinition.vb for Forecast constants and properties and methods"
#End Region

#Region "    Forecast Database Variables "
    'Database Related Variables
#End Region

#Region "    Forecast Local Variables "
    'Other
#End Region

#Region "    Methods To Update or Create Model Record "
#Region "    UpdateModelRecordId "
    ''' <summary>
    ''' Sets RECORD_ID on every row of the model table that ModelWHERE selects. The Log parameter
    ''' hides the class-level Log field, so errors are appended to the caller's string and not to
    ''' the shared log.
    ''' </summary>
    Public Sub UpdateModelRecordId(ByVal ModelWHERE As String, ByVal HistoryRecId As Integer, ByRef Log As String)
        Dim SQL As String = ""
        Dim Status As String = ""

        Dim RecordsAffected As Integer = 0
        Try
            ' ModelWHERE is appended right after the trailing space of the SET clause, so it must
            ' carry its own WHERE keyword, as in " WHERE (RECORD_ID = 42)". An empty ModelWHERE
            ' updates every row of the table.
            SQL = "UPDATE " & Def.Id & "_MODELS "
            SQL &= "SET RECORD_ID = " & HistoryRecId.ToString & " "
            SQL &= ModelWHERE

            ' RunNonQuery reports database errors through Status instead of throwing. Any
            ' non-blank Status is therefore logged as an exception text, while the Catch below
            ' only handles errors raised while building or sending the statement.
            RecordsAffected = ForecastDBI.RunNonQuery(ForecastDbConnectionObject, SQL, 10, Status)

            If Status Is Nothing Then Status = ""
            If Status.Trim <> "" Then
                Log &= mNL & "Exception in UpdateModelRecordId(): " & mNL & _
                       "     " & Status
            End If
        Catch ex As Exception
            Log &= mNL & "Exception in UpdateModelRecordId(): " & mNL & _
                   "     " & ex.Message
        End Try
    End Sub
#End Region

#Region "    CreateModelRecord "
    ''' <summary>
    ''' Copies the grouping values of one history row into a new model record and adds the current
    ''' model settings from Def. BasedOnHistoryId is written as the last value, so the new model
    ''' points back at the history row it came from. Errors go to a message box.
    ''' </summary>
    Public Sub CreateModelRecord(ByVal BasedOnHistoryId As Integer)
        Dim SQL As String = ""
        Dim Status As String = ""
        Dim FldVal As String = ""
        Dim FldName As String = ""
        Dim HistoryRow As DataRow = Nothing
        Dim FirstField As Boolean = True
        Dim ReturnDT As DataTable

        Dim SF As New FileStructure 'Used to call PrepForSQL() function

        Dim FirstValue As String = ""

        Dim StatusMsg As String = ""

        Try
            ' Reads the history record that the new model is based on. When no row matches,
            ' nothing is inserted and no message is shown, even if the query returned a status.
            SQL = "SELECT * FROM " & Def.Id & "_HISTORY "
            SQL &= "WHERE RECORD_ID = " & BasedOnHistoryId.ToString
            ReturnDT = ForecastDBI.RunQuery(SQL, 1800, Status)
            StatusMsg = Status
            If StatusMsg Is Nothing Then StatusMsg = ""

            If ReturnDT IsNot Nothing Then
                ReturnDT.TableName = "HISTORY"

                If ReturnDT.Rows.Count > 0 Then
                    HistoryRow = ReturnDT.Rows(0)
                    SQL = ""
                    ' The column list comes from BuildModelFieldListForSQL, so the values appended
                    ' below must follow that list's order exactly: the group fields first, then
                    ' the seven model settings, then the history id.
                    SQL = "INSERT INTO " & Def.Id & "_MODELS(" & " " & _
                                                               BuildModelFieldListForSQL() & _
                                                              ") VALUES("

                    'Group Fields
                    FirstField = True
                    FirstValue = ""
                    ' Emits one value per group field, with no separator before the first one and
                    ' ", " before each later one. With fields ITEM and DC this gives "<ITEM
                    ' value>, <DC value>".
                    For Each FldName In Def.GroupFields
                        If FirstField Then
                            FirstField = False
                            FirstValue = ""
                        Else
                            FirstValue = ", "
                        End If

                        FldVal = ""
                        ' Non-null values are formatted by PrepForSQL according to their .NET type
                        ' name and the connection type. DBNull becomes the literal NULL.
                        If Not IsDBNull(HistoryRow(FldName)) Then
                            FldVal = HistoryRow(FldName).ToString
                            FldVal = SF.PrepForSQL(FldVal, HistoryRow(FldName).GetType.ToString, ForecastDbConnectionObject.ConnectionType)
                        Else
                            FldVal = "NULL"
                        End If

                        SQL &= FirstValue & FldVal
                    Next FldName
                    ' After the loop FirstValue is ", " when there were two or more group fields.
                    ' With exactly one field it is still "", so it is set to "," here to separate
                    ' the model values. With no group fields it stays "", which leaves the first
                    ' model value without a leading comma.
                    If Def.GroupFields.Count = 1 Then
                        'There are no other fields
                        FirstValue = ","
                    End If

                    ' The enum and setting values are written as integers, so the model table
                    ' stores numeric codes rather than names.
                    SQL &= FirstValue & CInt(Def.GetModelType()).ToString 'NUMERIC
                    SQL &= FirstValue & CInt(Def.GetExponentialSmoothingType()).ToString 'NUMERIC
                    SQL &= FirstValue & CInt(Def.GetVerySimpleModelType()).ToString 'NUMERIC

                    SQL &= FirstValue & Convert.ToInt32(Def.GetVerySimpleModelSALYP()).ToString
                    SQL &= FirstValue & Convert.ToInt32(Def.GetVerySimpleModelSALYI()).ToString
                    SQL &= FirstValue & Convert.ToInt32(Def.GetVerySimpleModelFIXED()).ToString
                    SQL &= FirstValue & CInt(Def.GetCurveFitType()).ToString
                    ' The history id is the last value and goes into the last column that
                    ' BuildModelFieldListForSQL lists.
                    SQL &= FirstValue & BasedOnHistoryId.ToString

                    SQL &= ")"
                    ' The status of the insert is added to any status left by the SELECT, so both
                    ' appear in one message.
                    ForecastDBI.RunNonQuery(ForecastDbConnectionObject, SQL, 10, Status)
                    If Status Is Nothing Then Status = ""
                    If Status.Trim <> "" Then
                        StatusMsg &= ControlChars.CrLf & ControlChars.CrLf & Status
                    End If

                    ' The error box is raised only from inside the branch where a history row was
                    ' found.
                    If StatusMsg.Trim <> "" Then
                        NorteVo.Globals.bsMessageBox("[CreateModelRecord:]" & ControlChars.CrLf & StatusMsg,
                                             NorteVo.bsMsgBox.Buttons.OK,
                                             NorteVo.bsMsgBox.MsgBoxStyle.MsgError,
                                             "Errors")
                    End If
                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox("[CreateModelRecord:]" & ControlChars.CrLf & _
                                   ex.Message & _
                                   ControlChars.CrLf & ControlChars.CrLf & _
                                   StatusMsg, _
                                   NorteVo.bsMsgBox.Buttons.OK, _
                                   NorteVo.bsMsgBox.MsgBoxStyle.MsgError, "Errors")
        End Try
    End Sub
#End Region
#End Region

#Region "    Methods used to create Pricing Tools type data "
#Region "    Build Rebuild DropUpLow Forecast Tables "
    ''' <summary>
    ''' Callers must have Def set and the forecast database open. A missing Def returns silently,
    ''' while a closed database throws to the caller because that check sits outside the Try.
    ''' </summary>
    Public Sub RebuildUpperLowerForecastTable()
        '---------------------------------------------------------------------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------------------
        '   RebuildUpperLowerForecastTable  
        '
        '      RebuildUpperLowerForecastTable will create the optimistic and pessimistic
        '      table in the forecast database. It will CREATE the table as follows:
        '
        '          grouping fields, FCSTjjjjjjj DECIMAL(16,4), ..., FCST_TYPE_KEY VARCHAR(5), RECORD_ID DECIMAL(16,4)
        '
        '      This table is used to store the upper and lower forecast data.
        '
        '      Because this function will be called multiple times from 
        '      different points of execution, it drops the table before rebuilding it.
        '
        '---------------------------------------------------------------------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------------------
        Dim SQL As String = ""
        Dim Status As String = ""
        Dim StatusMsg As String = ""


        ' With no definition there is no Def.Id to build the table name from, so the method does
        ' nothing.
        If Def Is Nothing Then Exit Sub

        ' This exception is not caught here, unlike the errors raised inside the Try below.
        If IsForecastDatabaseOpen() = False Then
            Log &= mNL & "Forecast database is not open in RebuildUpperLowerForecastTables()" & mNL
            Throw New Exception("Forecast database is not open")
        End If

        Try
            'Drop the table
            If ForecastDBI.DoesTableExist(Def.Id & "_UPLOW_FORECAST") Then
                SQL = "DROP TABLE " & Def.Id & "_UPLOW_FORECAST"

                Log &= mNL & "Executing in RebuildUpperLowerForecastTable: " & SQL & mNL

                ' A failed DROP is logged and shown, but the build below still runs. It may then
                ' fail on its CREATE TABLE because the old table is still there.
                ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, Status)

                If Status Is Nothing Then Status = ""
                If Status.Trim <> "" Then
                    Log &= mNL & "Errors: " & Status & mNL
                    NorteVo.Globals.bsMessageBox(Status, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.MsgError, "Errors")
                End If
            End If

            ' The table is named <Def.Id>_UPLOW_FORECAST, for example X_UPLOW_FORECAST when Def.Id
            ' is "X".
            BuildUpperLowerForecastTable(Def.Id & "_UPLOW_FORECAST")
        Catch ex As Exception
            Log &= mNL & "Exception in RebuildUpperLowerForecastTable()" & mNL & _
                        "     " & ex.Message
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.MsgError, "Error")
        End Try
        Log &= mNL & "----------------------------------------------------------" & mNL


    End Sub
    ''' <summary>
    ''' Does the same drop-then-build steps as RebuildUpperLowerForecastTable, but for the
    ''' &lt;Def.Id&gt;_UPLOW_FORECAST_TEMP table. It has the same rules for a missing Def and a
    ''' closed database.
    ''' </summary>
    Public Sub RebuildUpperLowerForecastTempTable()
        '---------------------------------------------------------------------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------------------
        '   RebuildUpperLowerForecastTempTable()
        '
        '---------------------------------------------------------------------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------------------
        Dim SQL As String = ""
        Dim Status As String = ""
        Dim StatusMsg As String = ""

        ' Returns silently when there is no definition. A closed database throws from outside the
        ' Try.
        If Def Is Nothing Then Exit Sub

        If IsForecastDatabaseOpen() = False Then
            Log &= mNL & "Forecast database is not open in RebuildUpperLowerForecastTempTable()" & mNL
            Throw New Exception("Forecast database is not open")
        End If

        Try
            'Drop the table
            If ForecastDBI.DoesTableExist(Def.Id & "_UPLOW_FORECAST_TEMP") Then

                SQL = "DROP TABLE " & Def.Id & "_UPLOW_FORECAST_TEMP"

                Log &= mNL & "Executing in RebuildUpperLowerForecastTempTable: " & SQL & mNL

                ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, Status)
                If Status Is Nothing Then Status = ""
                If Status.Trim <> "" Then
                    Log &= mNL & "Errors: " & Status & mNL
                    NorteVo.Globals.bsMessageBox(Status, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.MsgError, "Errors")
                End If
            End If

            ' Uses the same column layout as the main table, so rows can be moved between the two
            ' tables column for column.
            BuildUpperLowerForecastTable(Def.Id & "_UPLOW_FORECAST_TEMP")
        Catch ex As Exception
            Log &= mNL & "Exception in RebuildUpperLowerForecastTempTable()" & mNL & _
                        "     " & ex.Message
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.MsgError, "Error")
        End Try
        Log &= mNL & "----------------------------------------------------------" & mNL


    End Sub
    ''' <summary>
    ''' Drops the main and the temp upper/lower tables, each only if DoesTableExist reports it.
    ''' Either one may be missing without error.
    ''' </summary>
    Public Sub DropUpLowForecastTables()
        '---------------------------------------------------------------------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------------------
        '   DropUpLowForecastTables
        '
        '---------------------------------------------------------------------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------------------
        Dim SQL As String = ""
        Dim Status As String = ""

        If Def Is Nothing Then Exit Sub

        If IsForecastDatabaseOpen() = False Then
            Log &= mNL & "Forecast database is not open in DropUpLowForecastTables()" & mNL
            Throw New Exception("Forecast database is not open")
        End If

        Try
            'Drop the table
            If ForecastDBI.DoesTableExist(Def.Id & "_UPLOW_FORECAST") Then

                ' Drop errors are shown in a message box here but, unlike the rebuild methods,
                ' their status text is not written to Log.
                SQL = "DROP TABLE " & Def.Id & "_UPLOW_FORECAST"
                Log &= mNL & "Executing: " & SQL & " in DropUpLowForecastTables()" & mNL
                ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, Status)
                If Status Is Nothing Then Status = ""
                If Status.Trim <> "" Then
                    NorteVo.Globals.bsMessageBox(Status, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.MsgError, "Errors")
                End If
            End If

            'Drop temp table
            If ForecastDBI.DoesTableExist(Def.Id & "_UPLOW_FORECAST_TEMP") Then

                ' The temp table is checked and dropped separately, so a failed first drop does
                ' not prevent this one.
                SQL = "DROP TABLE " & Def.Id & "_UPLOW_FORECAST_TEMP"
                Log &= mNL & "Executing: " & SQL & " in DropUpLowForecastTables()" & mNL
                ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, Status)
                If Status Is Nothing Then Status = ""
                If Status.Trim <> "" Then
                    NorteVo.Globals.bsMessageBox(Status, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.MsgError, "Errors")
                End If
            End If

        Catch ex As Exception
            Log &= mNL & "Exception in DropUpLowForecastTables: " & mNL & _
                        ex.Message & mNL
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.MsgError, "Error")
        End Try
        Log &= mNL & "----------------------------------------------------------" & mNL

    End Sub
    ''' <summary>
    ''' CREATE TABLE fails if TableName already exists, so callers that may run more than once go
    ''' through the Rebuild methods, which drop the table first.
    ''' </summary>
    Public Sub BuildUpperLowerForecastTable(ByVal TableName As String)
        '---------------------------------------------------------------------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------------------
        '   BuildUpperLowerForecastTable  
        '
        '   Builds the upper and lower forecast table based on the fields that are used as 
        '   grouping fields.  ie. If the grouping fields are ITEM and DC, then the
        '   optimistic/pessimistic forecast table is created as follows:
        '
        '   CREATE TABLE xxxx_UPLOW_FORECAST(ITEM INT, DC INT,
        '                                    FCST19760101 Decimal(16,4), FCST19760102 Decimal(16,4), ...,
        '                                    FCST_TYPE_KEY VARCHAR(5), RECORD_ID Decimal(16,4))
        '---------------------------------------------------------------------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------------------

        Dim Index As Integer = 0
        Dim SQL As String = ""
        Dim Status As String = ""

        Dim HorizonDates As ArrayList = Nothing

        Dim FldName As String = ""
        Dim TmpString As String = ""
        Dim fStruct As FileStructure
        Dim fsc As FileStructureCollection
        Dim NumFields As Integer = Nothing
        Dim NL As String = mNL
        Dim ScriptLog As String = ""

        If Def Is Nothing Then Exit Sub

        If IsForecastDatabaseOpen() = False Then
            Log &= mNL & "Forecast database is not open in BuildUpperLowerForecastTable()" & mNL
            Throw New Exception("Forecast database is not open")
        End If

        Try
            SQL = "CREATE TABLE " & TableName & " (" & NL
            ' Only the row-based layout is built. For any other DataPivotType nothing is created
            ' and only the closing log separator is written.
            If Def.DataPivotType = ForecastDefinition.DataPivotTypes.RowBased Then
                'Need to get data types from the file structure collection of the STAGING table
                fsc = ForecastDBI.GetTableSchema(Def.Id & "_STAGING")

                'Write out the grouping fields
                For Each FldName In Def.GroupFields
                    ' Each group field's column definition is copied from the <Def.Id>_STAGING
                    ' schema, so its type matches the staging data. A group field missing from
                    ' that schema leaves fStruct as Nothing, and the exception that follows is
                    ' caught and shown below.
                    fStruct = fsc.ItemData(FldName)
                    SQL &= "     " & fStruct.GetCreateTableDefinition(ForecastDbConnectionObject.ConnectionType) & "," & NL
                Next FldName

                'Create the Forecast field names
                HorizonDates = GetHorizonDates()
                ' Adds one DECIMAL(16,4) column per horizon date, named "FCST" followed by the
                ' date text, in the order GetHorizonDates returns.
                For Each FldName In HorizonDates
                    SQL &= "     " & "FCST" & FldName & "   DECIMAL(16,4)," & NL
                Next FldName

                'Create fields: FCST_TYPE_KEY and RECORD_ID
                If ForecastDbConnectionObject.ConnectionType = ConnectionTypes.OleDB Then
                    ' The OleDB connection type gets the VARCHAR2 keyword, and all other
                    ' connection types get VARCHAR.
                    SQL &= "     FCST_TYPE_KEY   VARCHAR2(5)," & NL
                Else
                    SQL &= "     FCST_TYPE_KEY   VARCHAR(5)," & NL
                End If
                ' RECORD_ID is the only column without a trailing comma, so it must stay last.
                SQL &= "     RECORD_ID   DECIMAL(16,4)" & NL

                SQL &= ")"

                Log &= mNL & "Executing in BuildUpperLowerForecastTable: " & mNL & _
                       SQL
                ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, Status)
                If Status Is Nothing Then Status = ""
                If Status.Trim <> "" Then
                    Log &= mNL & "Errors: in BuildUpperLowerForecastTable: " & mNL & _
                           "     " & Status
                    ' Throwing here sends the failure to the outer Catch, which shows it and skips
                    ' creating the indexes.
                    Throw New Exception(Status)
                End If

                'Create the indexes
                Try
                    'GROUPING FIELD INDEX
                    SQL = "CREATE INDEX " & TableName & "_GRP_IDX ON " & TableName & "(" & GetGroupFieldsForSQL() & ")"
                    ' Each index has its own Try, so if one fails, for example because it already
                    ' exists, the others are still attempted. The index names are derived from
                    ' TableName, such as X_UPLOW_FORECAST_GRP_IDX.
                    ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, Status)
                Catch exGI As Exception
                    'Do nothing on errors - fails if the index exists
                End Try
                Try
                    'ID Index
                    SQL = "CREATE INDEX " & TableName & "_ID_IDX ON " & TableName & "(RECORD_ID)"
                    ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, Status)
                Catch exRI As Exception
                    'Do nothing on errors - fails if the index exists
                End Try

                Try
                    'TYPE INDEX
                    SQL = "CREATE INDEX " & TableName & "_TYPE_IDX ON " & TableName & "(FCST_TYPE_KEY)"
                    ForecastDBI.RunNonQuery(ForecastDB, SQL, 30, Status)
                Catch exTI As Exception
                    'Do nothing on errors - fails if the index exists
                End Try
            End If
        Catch ex As Exception
            ' Errors during the build are logged and shown, not thrown, so callers cannot tell
            ' from the call alone whether the table exists.
            Log &= mNL & "Exception in BuildUpperLowerForecastTable: " & mNL & _
                        ex.Message
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.MsgError, "Error")
        End Try
        Log &= mNL & "----------------------------------------------------------" & mNL


    End Sub
    ''' <summary>
    ''' Returns only the "INSERT INTO table (columns)" part, with no VALUES clause, so the caller
    ''' must append values in the same order: the group fields, one per horizon date, FCST_TYPE_KEY,
    ''' then RECORD_ID. This matches the columns BuildUpperLowerForecastTable creates.
    ''' </summary>
    Public Function BuildUpperLowerForecastInsertStatementTemplate(ByVal TableName As String) As String
        '---------------------------------------------------------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------
        '   BuildUpperLowerForecastInsertStatementTemplate() 
        '
        '   Builds the INSERT statement template that will be used to insert the 
        '   upper and lower forecast records into the given table.
        '
        '       What is produced is an SQL insert statement of the form:
        '       INSERT INTO TableName (grouping fields, FCST19980101, ..., FCST_TYPE_KEY, RECORD_ID)
        '
        '   NOTE: The grouping field names are taken from the file structure 
        '       collection of the xxxx_STAGING table.
        '---------------------------------------------------------------------------------------------------------------
        '---------------------------------------------------------------------------------------------------------------
        Dim Index As Integer = 0
        Dim SQL As String = ""
        Dim HorizonDates As ArrayList = New ArrayList
        Dim FldName As String = ""
        Dim IsFirstFieldName As Boolean = True
        Dim TmpString As String = ""
        Dim fStruct As FileStructure
        Dim fsc As FileStructureCollection
        Dim NumFields As Integer = Nothing
        Dim NL As String = mNL
        Dim ScriptLog As String = ""
        Dim FieldSep As String = ""
        Dim ExceptionTable As String = ""
        If Def Is Nothing Then Return ""

        If IsForecastDatabaseOpen() = False Then
            Log &= mNL & "Forecast database is not open in BuildUpperLowerForecastInsertStatementTemplate()" & mNL
            Throw New Exception("Forecast database is not open")
        End If

        Try
            ' The text starts with this prefix whatever happens next. For a non-row-based
            ' definition, or after an exception, the returned text ends at the opening parenthesis
            ' or wherever the build stopped.
            SQL = "INSERT INTO  " & TableName & " " & "(" & NL
            '-------------------------------------------------------------------------------------------------
            'Only ROW BASED tables are handled
            '-------------------------------------------------------------------------------------------------
            If Def.DataPivotType = ForecastDefinition.DataPivotTypes.RowBased Then
                'Need to get data types from the file structure collection of the STAGING table
                fsc = ForecastDBI.GetTableSchema(Def.Id & "_STAGING")

                'Write out the grouping fields
                IsFirstFieldName = True
                ' The first group field gets no separator and each later one gets "     ,". With
                ' ITEM and DC the lines are "ITEM" and "     ,DC".
                For Each FldName In Def.GroupFields
                    If IsFirstFieldName Then
                        FieldSep = ""
                        IsFirstFieldName = False
                    Else
                        FieldSep = "     ,"
                    End If

                    fStruct = fsc.ItemData(FldName)
                    SQL &= FieldSep & fStruct.SimpleColumnName & NL
                Next FldName

                ' With two or more group fields FieldSep is already "     ,". With exactly one it
                ' is still "" and is set to "," so that the forecast columns are separated from
                ' it.
                If Def.GroupFields.Count = 1 Then
                    '------------------------------------------------------------------------------------
                    'IF there is only one group field then use a comma start the forecast fields
                    '------------------------------------------------------------------------------------
                    FieldSep = ","
                End If

                'FCST FIELDS
                HorizonDates = GetHorizonDates()
                ' The forecast column names come from GetHorizonDates, the same source the table
                ' builder uses, which keeps the template and the table columns in step.
                For Each FldName In HorizonDates
                    SQL &= FieldSep & "FCST" & FldName & NL
                Next FldName

                'FCST_TYPE_KEY AND RECORD_ID
                SQL &= FieldSep & "FCST_TYPE_KEY" & NL
                SQL &= FieldSep & "RECORD_ID" & NL

                ' No VALUES part is added here.
                SQL &= ")"

                Log &= mNL & "Generated in BuildUpperLowerForecastInsertStatementTemplate()" & mNL & _
                       "     " & SQL & mNL
            End If
        Catch ex As Exception
            Log &= mNL & "Exception in BuildUpperLowerForecastInsertStatementTemplate()" & mNL & _
                        "     " & ex.Message & mNL
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.MsgError, "Error")
        End Try
        Log &= mNL & "----------------------------------------------------------" & mNL

        ' Returns "" when Def is Nothing, otherwise whatever text was built, including partial
        ' text after an error.
        Return SQL
    End Function
    ''' <summary>
    ''' Selects the rows of TableName whose FCST_TYPE_KEY is 'UPPER' or 'LOWER', depending on
    ''' UpperOrLower. Each forecast column is renamed to its calendar date in yyyyMMdd form, and the
    ''' returned table then goes through ApplyMeasureConversion. Unlike the other methods here,
    ''' errors are logged and then thrown again to the caller.
    ''' </summary>
    Public Function GetUpperLowerForecastData(ByVal UpperOrLower As UpperOrLowerType, _
                                              ByVal TableName As String, _
                                              ByRef bw As System.ComponentModel.BackgroundWorker) As DataTable
        '--------------------------------------------------------------------------------------------------------------------------------
        '-------------------------------------------------------------------------------------------------------------------------------
        'GetUpperLowerForecastData
        '
        '       This function build the select statement to return the data for the 
        '       specified forecast type - UPPER/LOWER.  It processes the data in the
        '       data table and coverts it based on the specifed conversion factors.
        '
        '   PARMS
        '       TableName As String -   The upper and lower forecast table to read from
        '-------------------------------------------------------------------------------------------------------------------------------
        '-------------------------------------------------------------------------------------------------------------------------------
        Dim CurrentDate As Date
        Dim FieldName As String = ""
        Dim IsFirstField As Boolean = True
        Dim Seperator As String = ""
        Dim FieldSep As String = ""
        Dim NL As String = mNL
        Dim Index As Integer = 0
        Dim SQL As String = ""
        Dim DT As DataTable = Nothing
        Dim Status As String = ""

        Dim fNames As ArrayList

        Dim yearCount As CountDistinct

        Dim MaxYear As String = ""

        Dim forecastDate As Date
        Dim tmpString As String = ""
        Dim OldJulianDate As String = ""

        Dim dateColumn As ArrayList = New ArrayList

        If IsForecastDatabaseOpen() = False Then
            Throw New Exception("Forecast database is not open")
        End If

        Try
            ' The forecast column list drives both the year calculation and the selected columns.
            ' Each name is expected to be "FCST" followed by an integer Julian value that
            ' JulianToDateTime accepts.
            fNames = GetForecastFields()

            '---------------------------------------------------------------
            'GROUPING FIELDS
            '---------------------------------------------------------------
            SQL = "SELECT "
            IsFirstField = True
            ' Group fields are selected first, without a separator before the first one and with
            ' "," before each later one.
            For Each FieldName In Def.GroupFields
                If IsFirstField Then
                    IsFirstField = False
                    FieldSep = ""
                Else
                    FieldSep = ","
                End If
                SQL &= FieldSep & FieldName & NL
                ' Seperator collects the same comma-separated group field list for the ORDER BY
                ' clause, so rows come back sorted by the grouping values.
                Seperator &= FieldSep & FieldName
            Next FieldName

            '-------------------------------------------------------------------------
            'If there is only one group field then need a comma to separate
            'the next set of fields
            If Def.GroupFields.Count = 1 Then
                ' With a single group field FieldSep is still "" after the loop, so it is set to
                ' "," before the computed columns.
                FieldSep = ","
            End If

            Index = 0
            yearCount = Nothing
            yearCount = New CountDistinct
            ' Converts each forecast column name to a date and records its year in a
            ' CountDistinct.
            For Index = 0 To fNames.Count - 1
                tmpString = CStr(fNames(Index))
                tmpString = tmpString.ToUpper.Replace("FCST", "")
                forecastDate = JulianToDateTime(CInt(tmpString))
                yearCount.Add(forecastDate.Year.ToString)
            Next
            ' MaxYear is the value CountDistinct.GetMaxValue returns for the collected years, as
            ' text.
            MaxYear = yearCount.GetMaxValue()

            ' The year is written into the SQL as a constant, so every returned row carries the
            ' same ForecastYear column.
            SQL &= FieldSep & MaxYear & " As ""ForecastYear""" & NL
            '---------------------------------------------------------------------------------------------------
            'Forecast fields are FCSTjjjjjjj so the dates are calculated from the Julian part and
            'added to the SQL select statement as yyyyMMdd column names
            '---------------------------------------------------------------------------------------------------
            For Each FieldName In fNames
                ' Strips the "FCST" prefix, converts the remaining Julian number to a date and
                ' uses that date as the column alias. A forecast dated 15 January 2024 comes back
                ' as a column named "20240115".
                tmpString = FieldName
                tmpString = tmpString.ToUpper.Replace("FCST", "")
                CurrentDate = JulianToDateTime(CInt(tmpString))
                OldJulianDate = Format(CurrentDate, "yyyyMMdd")
                dateColumn.Add(OldJulianDate)
                ' dateColumn records the same aliases in column order, so ApplyMeasureConversion
                ' can find exactly the forecast value columns.
                SQL &= FieldSep & FieldName & " As """ & OldJulianDate & """" & NL
            Next FieldName
            '--------------------------------------------------------------------------------------------------
            'Add the RECORD_ID 
            '--------------------------------------------------------------------------------------------------
            SQL &= FieldSep & "RECORD_ID As ""RECORD_ID""" & NL

            ' The FROM clause has no leading line break, so the space before FROM separates it
            ' from the last column.
            SQL &= " FROM " & TableName

            ' 'UPPER' and 'LOWER' are the two key values this reader recognises. Any value other
            ' than Upper in UpperOrLower selects the LOWER rows.
            SQL &= " WHERE FCST_TYPE_KEY = '"
            If UpperOrLower = UpperOrLowerType.Upper Then
                SQL &= "UPPER"
            Else
                SQL &= "LOWER"
            End If
            SQL &= "'" & NL
            SQL &= " ORDER BY " & Seperator

            Log &= mNL & "Generated in GetUpperLowerForecastData(): " & mNL & _
                   SQL

            ' The status from RunQuery is not examined, and a Nothing result skips both the
            ' renaming and the conversion.
            DT = ForecastDBI.RunQuery(SQL, 1800, Status)
            If DT IsNot Nothing Then
                ' The table name tells callers which of the two forecasts the data holds:
                ' OPTIMISTIC for upper and PESSIMISTIC for lower.
                If UpperOrLower = UpperOrLowerType.Upper Then
                    DT.TableName = "OPTIMISTIC FORECAST"
                Else
                    DT.TableName = "PESSIMISTIC FORECAST"
                End If
            End If
            '-------------------------------------------------------------------------------------------------------------------------
            'If the currently selected measures are different from the source ones, then the returned columns must be converted.
            '-------------------------------------------------------------------------------------------------------------------------
            If DT IsNot Nothing Then
                ' The conversion edits the returned values in place. AcceptChanges then marks
                ' those edits as the rows' original state, so later change tracking does not treat
                ' them as pending.
                ApplyMeasureConversion(DT, dateColumn, bw, True)
                '-------------------------------------------------------------------------------------------------------------------------
                DT.AcceptChanges()
            End If
        Catch ex As Exception
            Log &= mNL & "Exception in GetUpperLowerForecastData(): " & mNL & _
                       "     " & ex.Message
            DT = Nothing
            ' The caller receives the exception after the log entry is written. In that case the
            ' closing separator line is never appended.
            Throw ex
        End Try
        Log &= mNL & "----------------------------------------------------------" & mNL

        Return DT
    End Function
#End Region

#Region "    Utilities "
    ''' <summary>
    ''' Builds a WHERE clause for one grid row. It matches either on every group field value or only
    ''' on RECORD_ID, depending on BasedOn. The result begins with " WHERE ", the form
    ''' UpdateModelRecordId appends after its SET clause. If the grid is missing or is not bound to
    ''' a DataView, the method returns "".
    ''' </summary>
    Public Function BuildWHEREFromGridView(ByVal grid As DevExpress.XtraGrid.Views.Grid.GridView, _
                                           ByVal rowHandle As Integer, _
                                           ByVal BasedOn As WHEREBasedOn) As String
        Dim fldName As String
        Dim cellofInterest As DevExpress.XtraGrid.Columns.GridColumn
        Dim col As DataColumn
        Dim dataTab As DataTable
        Dim sql As String = ""
        Dim firstField As Boolean = True
        Dim strField As String = ""
        Dim seperator As String = ""
        Dim fStruct As FileStructure = New FileStructure
        Dim dataType As String = ""
        Dim nonGroupValue As String = ""
        Dim obj As Object = Nothing
        Dim NL As String = mNL
        Dim StringBuilderLen As Integer = Nothing
        Try
            ' The data type of each field is looked up on the DataView's underlying table, so
            ' other kinds of data source produce no clause at all.
            If grid IsNot Nothing AndAlso grid.DataSource IsNot Nothing AndAlso TypeOf grid.DataSource Is DataView Then
                dataTab = CType(grid.DataSource, DataView).Table
                sql = ""
                sql &= " WHERE "

                ' The conditions for the group fields are joined with " AND ", one parenthesised
                ' condition per field.
                If BasedOn = WHEREBasedOn.GroupFields Then
                    firstField = True
                    seperator = ""
                    'Loop through the group fields
                    For Each fldName In Def.GroupFields
                        If firstField Then
                            firstField = False
                            seperator = ""
                        Else
                            seperator = " AND "
                        End If
                        'Get field type
                        col = dataTab.Columns(fldName)
                        ' The column type from the DataTable is preferred. Without that column the
                        ' grid column's display format decides: numeric means SYSTEM.DECIMAL,
                        ' anything else SYSTEM.STRING. If neither exists, dataType keeps its value
                        ' from the previous field.
                        If col IsNot Nothing Then
                            dataType = col.DataType.ToString
                        Else
                            cellofInterest = grid.Columns(fldName)
                            If cellofInterest IsNot Nothing Then
                                If cellofInterest.DisplayFormat.FormatType = DevExpress.Utils.FormatType.Numeric Then
                                    dataType = "SYSTEM.DECIMAL"
                                Else
                                    dataType = "SYSTEM.STRING"
                                End If
                            End If
                        End If

                        ' GetRowCellValue can return Nothing or DBNull. Both end up as an empty
                        ' string before formatting, because DBNull.ToString is empty.
                        obj = grid.GetRowCellValue(rowHandle, fldName)
                        If obj IsNot Nothing Then
                            nonGroupValue = obj.ToString
                        Else
                            nonGroupValue = "" 'cell = DBNull
                        End If
                        ' PrepForSQL formats the value for its type. The checks below depend on
                        ' how it formats an empty string.
                        nonGroupValue = fStruct.PrepForSQL(nonGroupValue, dataType, _
                                                           ForecastDbConnectionObject.ConnectionType)
                        ' An empty value formatted as a quoted empty string "''", coming from a
                        ' missing or DBNull cell, is treated as NULL. For example, a DBNull ITEM
                        ' cell yields "(ITEM IS NULL)".
                        If nonGroupValue.Trim = "''" AndAlso (obj Is Nothing OrElse IsDBNull(obj)) Then 'cell = DBNull
                            '----------------------------------------------------------------------------------------------
                            'THIS CASE ONLY HAPPENS WITH DBNULL CELL CONTENTS.  THE CONCATENATED STRING CAUSES nothing.Trim 
                            '   TO BE = "''".  HENCE, cellString.trim = "''"
                            '----------------------------------------------------------------------------------------------
                            nonGroupValue = "NULL"
                        End If

                        ' When formatting returns blank text, for example an empty value of a
                        ' numeric type, 0 is used so that the condition stays valid SQL.
                        If nonGroupValue.Trim = "" Then 'cell is empty string
                            nonGroupValue = "0"
                        End If

                        ' NULL needs IS NULL because "= NULL" never matches in SQL. Every other
                        ' value is compared with "=".
                        sql &= seperator & "(" & fldName & IIf(nonGroupValue = "NULL", " IS NULL", " = " & nonGroupValue) & ")"
                    Next fldName
                Else
                    ' In record-id mode only RECORD_ID is used, and its cell value is inserted
                    ' without PrepForSQL. A missing cell falls back to -1.
                    obj = grid.GetRowCellValue(rowHandle, "RECORD_ID")
                    If obj IsNot Nothing Then
                        nonGroupValue = obj.ToString
                    Else
                        nonGroupValue = "-1" 'cell = DBNull, should never happen
                    End If
                    ' seperator is still "" in this branch, giving for example " WHERE (RECORD_ID
                    ' = 42)".
                    sql &= seperator & "(RECORD_ID = " & nonGroupValue & ")"
                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.MsgError, "Errors")
        End Try
        ' After an error the message has already been shown, and the returned text is whatever had
        ' been built so far.
        Return sql
    End Function

#End Region
#End Region
End Class
