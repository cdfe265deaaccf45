' Keeps one row of model settings per key in a table named Def.Id plus _MODELS, and creates,
' checks, drops and reads that table. SaveModelData first deletes the keys' old rows through
' ClearModelData, then inserts new rows in batches sized by the connection. On SQL Server a batch
' is one multi-row VALUES statement; on other connections it is one INSERT per row. The column
' list from BuildModelFieldListForSQL serves the inserts and GetAllModelData, and it must match
' the columns BuildModelsTable creates. Table methods throw when the forecast database is closed,
' log to Log and show errors in message boxes; the save and clear methods return error text
' instead.
Partial Public Class ForecastGeneratorRw

    'NOTE: ALL THESE DO NOT CONNECT AND DISCONNECT BECAUSE THE CONNECTION IS ALREADY
    '      KNOWN TO BE OPEN
    Public Function SaveModelData(ByVal Keys As System.Collections.ArrayList, _
                                  ByVal ModelType As ForecastLogic.ForecastModels, _
                                  ByVal ExsmType As ForecastLogic.ExponentialSmoothingTypes, _
                                  ByVal VSMType As ForecastLogic.VerySimpleModelTypes, _
                                  ByVal VSMSALYP As Decimal, _
                                  ByVal VSMSALYI As Decimal, _
                                  ByVal VSMFIXED As Decimal, _
                                  ByVal CFITType As ForecastLogic.CurveFitTypes) As String

        Dim buf As String = ""
        Dim Errs As String = ""
        Dim sb As New System.Text.StringBuilder
        Dim sb2 As New System.Text.StringBuilder
        Dim FirstInLoop As Boolean = True
        Dim ErrBuf As String = ""
        Dim RowsPerTrans As Integer = ROWS_PER_TRANS_DEFAULT
        Dim TransRowCount As Integer = 0
        Dim SqlCount As Integer = 0
        Dim TempSql As String = ""
        Dim ckr As Integer = 0
        Dim cki As Integer = 0
        Dim ck As Integer = 0
        Dim k As String = ""
        Dim SqlBase As String = ""
        Try
            ' The batch size comes from the connection. A zero or negative setting falls back to
            ' ROWS_PER_TRANS_DEFAULT so a batch always holds at least one row.
            RowsPerTrans = m_ConnObject.DefaultRowsPerTransaction
            If RowsPerTrans <= 0 Then
                RowsPerTrans = ROWS_PER_TRANS_DEFAULT
            End If

            RaiseEvent ProgressEvent("Locating existing model records...", 10)
            ' Old rows for these keys are deleted first so the inserts below leave one row per
            ' key. It runs without message boxes; its error text is added to ErrBuf and then no
            ' rows are inserted.
            Errs = ClearModelData(Keys, False)
            ' Nothing is turned into "" because calling Trim on Nothing would throw.
            If Errs Is Nothing Then Errs = ""
            If Errs.Trim <> "" Then
                ErrBuf = ErrBuf & Errs & mNL & mNL
                Exit Try
            End If

            'Now insert all the new data
            SqlBase = "INSERT " & _
                          "INTO " & Def.Id & "_MODELS(" & Me.BuildModelFieldListForSQL() & ") "
            ' Progress restarts at 0 after the 10 reported during deletion. From here it tracks
            ' the share of keys processed.
            RaiseEvent ProgressEvent("Applying Model Changes", 0)
            FirstInLoop = True
            ckr = Keys.Count
            ' Each key becomes one value tuple. Its order (key, model type, smoothing type, VSM
            ' type, the three decimals, curve-fit type) must match the column list in SqlBase.
            For Each k In Keys
                TempSql = ""
                sb.Append(prep(k))
                sb.Append(", ")
                ' Enum values are written as their integer codes to fit the INTEGER columns that
                ' BuildModelsTable creates.
                sb.Append(CType(ModelType, Integer).ToString)
                sb.Append(", ")
                sb.Append(CType(ExsmType, Integer).ToString)
                sb.Append(", ")
                sb.Append(CType(VSMType, Integer).ToString)
                sb.Append(", ")
                ' Invariant culture keeps the decimal separator a period whatever the machine
                ' locale. A comma would split one value into two SQL values.
                sb.Append(VSMSALYP.ToString(System.Globalization.CultureInfo.InvariantCulture))
                sb.Append(", ")
                sb.Append(VSMSALYI.ToString(System.Globalization.CultureInfo.InvariantCulture))
                sb.Append(", ")
                sb.Append(VSMFIXED.ToString(System.Globalization.CultureInfo.InvariantCulture))
                sb.Append(", ")
                sb.Append(CType(CFITType, Integer).ToString)

                ' On SQL Server only the first row of a batch carries the INSERT head, and later
                ' rows add "(…)," to it. Elsewhere every row is a full INSERT ending in "; ". For
                ' example, keys A and B give "INSERT INTO X_MODELS(…) VALUES(A…),(B…)," on SQL
                ' Server, before the final comma is removed.
                If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.MsSql Then
                    'Use the new version of insert for SQL Server, will allow batching
                    If FirstInLoop Then
                        FirstInLoop = False
                        sb2.Append(SqlBase & " VALUES(" & sb.ToString & "),")
                    Else
                        sb2.Append("(" & sb.ToString & "),")
                    End If
                Else
                    sb2.Append(SqlBase & " VALUES(" & sb.ToString & "); ")
                End If
                ' sb holds one row's values and is emptied per key. sb2 collects the rows of the
                ' current batch.
                sb.Length = 0
                TransRowCount += 1
                'Run a batch every RowsPerTrans records
                If TransRowCount >= RowsPerTrans Then
                    buf = ""
                    buf = sb2.ToString
                    ' This reset makes the next SQL Server batch start again with the full INSERT
                    ' … VALUES head.
                    FirstInLoop = True
                    ' sb2 cannot be empty here because a row was just added. Only the SQL Server
                    ' form ends in a comma; the "; " form is left as is.
                    If buf.Chars(buf.Length - 1) = "," Then
                        buf = buf.Substring(0, buf.Length - 1)
                    End If
                    If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.Oracle Then
                        buf = Me.ForecastDBI.FormatBatchSQLForOracle(buf)
                    End If
                    SqlCount = ForecastDBI.RunNonQuery(Me.m_ConnObject, buf, 1800, Errs)
                    If Errs Is Nothing Then Errs = ""
                    ' A failed batch is recorded, but the loop goes on, so later batches are still
                    ' inserted.
                    If Errs.Trim <> "" Then
                        ErrBuf = ErrBuf & Errs & mNL & mNL
                    End If
                    ' The batch buffer and counter are cleared so the next batch starts empty.
                    sb2.Length = 0
                    TransRowCount = 0
                End If

                cki += 1
                ' "/" gives a Double, which is rounded to an Integer. With three keys the steps
                ' are 33, 67 and 100.
                ck = CType(cki / ckr * 100, Integer)
                RaiseEvent ProgressEvent("Applying Model Changes", ck)
            Next
            'Do any left after the last batch
            buf = ""
            ' These are the rows after the last full batch. When the key count is an exact
            ' multiple of RowsPerTrans, sb2 is empty here.
            buf = sb2.ToString
            FirstInLoop = True
            ' The length test guards the empty case, where Chars(-1) would throw.
            If buf.Length > 0 AndAlso buf.Chars(buf.Length - 1) = "," Then
                buf = buf.Substring(0, buf.Length - 1)
            End If
            If m_ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.Oracle Then
                buf = Me.ForecastDBI.FormatBatchSQLForOracle(buf)
            End If
            ' Errors from this last run go into ErrBuf in the same way as the batch errors.
            SqlCount = ForecastDBI.RunNonQuery(Me.m_ConnObject, buf, 1800, Errs)
            If Errs Is Nothing Then Errs = ""
            If Errs.Trim <> "" Then
                ErrBuf = ErrBuf & Errs & mNL & mNL
            End If
            RaiseEvent ProgressEvent("Applying Model Changes", 100)
        Catch ex As Exception
            ' An exception stops the remaining inserts. Its message joins any batch errors already
            ' collected.
            ErrBuf = ErrBuf & "EXCEPTION: " & ex.Message & mNL & mNL
            RaiseEvent ProgressEvent("Applying Model Changes", 0)
        Finally
            ' Text that is only blank becomes Nothing, so callers see Nothing on success and the
            ' error text otherwise.
            If Not ErrBuf Is Nothing Then
                If ErrBuf.Trim = "" Then
                    ErrBuf = Nothing
                End If
            End If

        End Try
        Return ErrBuf
    End Function

    ''' <summary>
    ''' Deletes every row whose KEYID is in Keys, using the open m_ConnObject without checking it.
    ''' With ShowError set, errors are also shown in a message box. The error text is returned
    ''' either way.
    ''' </summary>
    Public Function ClearModelData(ByVal Keys As System.Collections.ArrayList, ByVal ShowError As Boolean) As String

        Dim DelSql As String = ""
        Dim Errs As String = ""
        Dim RowsDeleted As Integer = 0
        Dim QuotedKeys As String = ""

        Try
            DelSql = ""
            DelSql = DelSql & "DELETE FROM " & Def.Id & "_MODELS "
            ' BuildCSVStringListForSQL supplies the text inside the IN list. The KEYID index made
            ' by BuildModelsTable serves this lookup.
            QuotedKeys = Me.BuildCSVStringListForSQL(Keys)
            DelSql = DelSql & "WHERE KEYID IN (" & QuotedKeys & ")"
            RowsDeleted = Me.ForecastDBI.RunNonQuery(Me.m_ConnObject, DelSql, 1800, Errs)
            If Errs Is Nothing Then Errs = ""
            If Errs.Trim <> "" Then
                If ShowError = True Then
                    NorteVo.Globals.bsMessageBox(Errs, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
                End If
            End If
        Catch ex As Exception
            ' An exception's message is only displayed. It is not put into Errs, so the return
            ' value holds only text reported by RunNonQuery.
            If ShowError = True Then
                NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
            End If
        End Try
        Return Errs
    End Function

    ''' <summary>
    ''' Reports whether the models table exists. It throws when the forecast database is closed and
    ''' returns False when the check fails.
    ''' </summary>
    Public Function DoesModelTableExist() As Boolean
        Dim ErrBuf As String = ""
        Dim Ident As String = ""
        Dim Errs As String = ""
        Dim blnExists As Boolean = False
        ' Without Def it leaves at once, and the function result is its default, False.
        If Me.Def Is Nothing Then Exit Function
        If Me.IsForecastDatabaseOpen = False Then
            Log = Log & mNL & "Forecast database is not open in DoesModelTableExist()" & mNL
            Throw New System.Exception("Forecast database is not open")
        End If
        Try
            If Me.ForecastDBI.DoesTableExist(Def.Id & "_MODELS") = True Then blnExists = True
        Catch ex As Exception
            Log = Log & mNL & "Exception in DoesModelTableExist()" & mNL & _
                "     " & ex.Message
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
        Log = Log & mNL & "----------------------------------------------------------" & mNL
        Return blnExists
    End Function

    ''' <summary>
    ''' Makes sure the models table exists. A missing table is created. An existing one is dropped
    ''' and rebuilt only when ForceRebuild is True; otherwise it is kept with its rows.
    ''' </summary>
    Public Sub RebuildModelsTable(ByVal ForceRebuild As Boolean)
        Dim ErrBuf As String = ""
        Dim Ident As String = ""
        Dim Errs As String = ""

        If Me.Def Is Nothing Then Exit Sub
        If Me.IsForecastDatabaseOpen = False Then
            Log = Log & mNL & "Forecast database is not open in RebuildModelsTable()" & mNL
            Throw New System.Exception("Forecast database is not open")
        End If
        Try
            If Me.ForecastDBI.DoesTableExist(Def.Id & "_MODELS") = False Then
                'If the table is not there, create it
                Me.BuildModelsTable()
            Else
                If ForceRebuild = True Then
                    'drop and create
                    DropAndRecreateModelTable()
                End If
            End If

        Catch ex As Exception
            Log = Log & mNL & "Exception in RebuildModelsTable()" & mNL & _
                "     " & ex.Message
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
        Log = Log & mNL & "----------------------------------------------------------" & mNL

    End Sub

    ''' <summary>
    ''' Drops the models table if it exists. Errors are shown and logged, not returned.
    ''' </summary>
    Public Sub DropModelsTable()
        Dim DropSql As String = ""
        Dim Errs As String = ""

        If Me.Def Is Nothing Then Exit Sub
        If Me.IsForecastDatabaseOpen = False Then
            Log = Log & mNL & "Forecast database is not open in DropModelsTable()" & mNL
            Throw New System.Exception("Forecast database is not open")
        End If
        Try
            If Me.ForecastDBI.DoesTableExist(Def.Id & "_MODELS") = True Then
                DropSql = "DROP TABLE " & Def.Id & "_MODELS"
                Log = Log & mNL & "Executing: " & DropSql & " in DropModelsTable()" & mNL
                ' Table changes run on ForecastDB, while the row methods above use m_ConnObject.
                ForecastDBI.RunNonQuery(Me.ForecastDB, DropSql, 30, Errs)
                If Errs Is Nothing Then Errs = ""
                If Errs.Trim <> "" Then
                    NorteVo.Globals.bsMessageBox(Errs, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Errors")
                End If
            End If

        Catch ex As Exception
            Log = Log & mNL & "Exception in DropModelsTable: " & mNL & _
                ex.Message & mNL
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
        Log = Log & mNL & "----------------------------------------------------------" & mNL
    End Sub

    ''' <summary>
    ''' Drops the models table if present, then always tries to build it again.
    ''' </summary>
    Public Sub DropAndRecreateModelTable()
        Dim DropSql As String = ""
        Dim Errs As String = ""

        If Me.Def Is Nothing Then Exit Sub
        If Me.IsForecastDatabaseOpen = False Then
            Log = Log & mNL & "Forecast database is not open in DropAndRecreateModelTable()" & mNL
            Throw New System.Exception("Forecast database is not open")
        End If
        Try
            If Me.ForecastDBI.DoesTableExist(Def.Id & "_MODELS") = True Then
                ' The inner Try swallows drop exceptions so BuildModelsTable still runs. Errors
                ' reported as text are still shown.
                Try
                    DropSql = "DROP TABLE " & Def.Id & "_MODELS"
                    Log = Log & mNL & "Executing: " & DropSql & " in DropAndRecreateModelTable()" & mNL
                    ForecastDBI.RunNonQuery(Me.ForecastDB, DropSql, 30, Errs)
                    If Errs Is Nothing Then Errs = ""
                    If Errs.Trim <> "" Then
                        NorteVo.Globals.bsMessageBox(Errs, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Errors")
                    End If
                Catch ex As Exception
                    'Don't care about exceptions here
                End Try
            End If
            Me.BuildModelsTable()
        Catch ex As Exception
            Log = Log & mNL & "Exception in DropAndRecreateModelTable: " & mNL & _
                ex.Message & mNL
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
        Log = Log & mNL & "----------------------------------------------------------" & mNL
    End Sub

    ''' <summary>
    ''' Creates the models table with eight columns and an index on KEYID. The SQL is logged, and
    ''' any reported errors are logged and shown.
    ''' </summary>
    Public Sub BuildModelsTable()
        Dim ErrBuf As String = ""
        Dim sql As String = ""
        Dim Errs As String = ""
        Dim fld As DBInstance.DatabaseClasses.FileStructure

        If Me.Def Is Nothing Then Exit Sub
        If Me.IsForecastDatabaseOpen = False Then
            Log = Log & mNL & "Forecast database is not open in BuildModelsTable()" & mNL
            Throw New System.Exception("Forecast database is not open")
        End If
        Try
            Dim fs As New DBInstance.DatabaseClasses.FileStructureCollection
            ' KEYID is VARCHAR(500), and each key value is stored in it.
            fld = New DBInstance.DatabaseClasses.FileStructure
            fld.ActualColumnName = "KEYID"
            fld.AliasColumnName = "KEYID"
            fld.SimpleColumnName = "KEYID"
            fld.ColumnSize = 500
            fld.Datatype = "VARCHAR"
            fs.Add(fld)

            fld = New DBInstance.DatabaseClasses.FileStructure
            fld.ActualColumnName = "MODEL_TYPE"
            fld.AliasColumnName = "MODEL_TYPE"
            fld.SimpleColumnName = "MODEL_TYPE"
            fld.IncludeDecimals = False
            fld.ColumnSize = 10
            fld.Datatype = "INTEGER"
            fs.Add(fld)

            fld = New DBInstance.DatabaseClasses.FileStructure
            fld.ActualColumnName = "EXSM_TYPE"
            fld.AliasColumnName = "EXSM_TYPE"
            fld.SimpleColumnName = "EXSM_TYPE"
            fld.IncludeDecimals = False
            fld.ColumnSize = 10
            fld.Datatype = "INTEGER"
            fs.Add(fld)

            fld = New DBInstance.DatabaseClasses.FileStructure
            fld.ActualColumnName = "VSM_TYPE"
            fld.AliasColumnName = "VSM_TYPE"
            fld.SimpleColumnName = "VSM_TYPE"
            fld.IncludeDecimals = False
            fld.ColumnSize = 10
            fld.Datatype = "INTEGER"
            fs.Add(fld)

            fld = New DBInstance.DatabaseClasses.FileStructure
            fld.ActualColumnName = "VSM_SALYP_VALUE"
            fld.AliasColumnName = "VSM_SALYP_VALUE"
            fld.SimpleColumnName = "VSM_SALYP_VALUE"
            ' The three VSM value columns are DECIMAL, with ColumnSize 16 and NumericPrecision 4
            ' passed to the statement builder.
            fld.IncludeDecimals = True
            fld.IncludeSizing = True
            fld.ColumnSize = 16
            fld.NumericPrecision = 4
            fld.Datatype = "DECIMAL"
            fs.Add(fld)

            fld = New DBInstance.DatabaseClasses.FileStructure
            fld.ActualColumnName = "VSM_SALYI_VALUE"
            fld.AliasColumnName = "VSM_SALYI_VALUE"
            fld.SimpleColumnName = "VSM_SALYI_VALUE"
            fld.IncludeDecimals = True
            fld.IncludeSizing = True
            fld.ColumnSize = 16
            fld.NumericPrecision = 4
            fld.Datatype = "DECIMAL"
            fs.Add(fld)

            fld = New DBInstance.DatabaseClasses.FileStructure
            fld.ActualColumnName = "VSM_FIXED_VALUE"
            fld.AliasColumnName = "VSM_FIXED_VALUE"
            fld.SimpleColumnName = "VSM_FIXED_VALUE"
            fld.IncludeDecimals = True
            fld.IncludeSizing = True
            fld.ColumnSize = 16
            fld.NumericPrecision = 4
            fld.Datatype = "DECIMAL"
            fs.Add(fld)

            fld = New DBInstance.DatabaseClasses.FileStructure
            fld.ActualColumnName = "CFIT_TYPE"
            fld.AliasColumnName = "CFIT_TYPE"
            fld.SimpleColumnName = "CFIT_TYPE"
            fld.IncludeDecimals = False
            fld.ColumnSize = 10
            fld.Datatype = "INTEGER"
            fs.Add(fld)

            If Not fs Is Nothing Then
                ' The builder receives the connection type, so the CREATE TABLE text can vary by
                ' database.
                sql = fs.BuildCreateTableStatement(Def.Id & "_MODELS", Me.m_ConnObject.ConnectionType)
            End If

            Log = Log & mNL & "Generated in BuildModelsTable: " & mNL & _
                sql & mNL
            ' Errors from creating the table are reported, but the index statement below is still
            ' attempted.
            ForecastDBI.RunNonQuery(Me.ForecastDB, sql, 30, Errs)
            If Errs Is Nothing Then Errs = ""
            If Errs.Trim <> "" Then
                Log = Log & mNL & "Errors: " & mNL & Errs & mNL
                NorteVo.Globals.bsMessageBox(Errs, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Errors")
            End If
            ' The index on KEYID supports the KEYID IN (…) delete that SaveModelData runs before
            ' every insert.
            sql = "CREATE INDEX " & Def.Id & "_MKEYID_IDX ON " & Def.Id & "_MODELS(KEYID)"
            Log = Log & mNL & "Create Index: " & mNL & _
                sql & mNL
            ForecastDBI.RunNonQuery(Me.ForecastDB, sql, 30, Errs)
            If Errs Is Nothing Then Errs = ""
            If Errs.Trim <> "" Then
                Log = Log & mNL & "Errors: " & mNL & Errs & mNL
                NorteVo.Globals.bsMessageBox(Errs, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Errors")
            End If

        Catch ex As Exception
            Log = Log & mNL & "Exception in BuildModelsTable: " & mNL & _
            ex.Message
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
        Log = Log & mNL & "----------------------------------------------------------" & mNL
    End Sub

    ''' <summary>
    ''' Returns every row of the models table, with columns in BuildModelFieldListForSQL order. It
    ''' throws when the database is closed or the query fails.
    ''' </summary>
    Public Function GetAllModelData() As DataTable
        Dim Sql As String = ""
        Dim RVs As DataTable = Nothing
        Dim Errs As String = ""

        If Me.IsForecastDatabaseOpen = False Then
            Log = Log & mNL & "Forecast database is not open in GetAllModelData()" & mNL
            Throw New System.Exception("Forecast database is not open")
        End If
        Try
            Sql = "SELECT " & Me.BuildModelFieldListForSQL & " FROM " & Me.Def.Id & "_MODELS "
            RVs = Me.ForecastDBI.RunQuery(Sql, 1800, Errs)
            If Errs Is Nothing Then Errs = ""
            If Errs.Trim <> "" Then
                ' Error text from RunQuery is turned into an exception so it reaches the logging
                ' and rethrow below.
                Throw New System.Exception(Errs)
            End If
            If Not RVs Is Nothing Then
                ' The DataTable is named "MODELS" no matter what the table name is in the
                ' database.
                RVs.TableName = "MODELS"
            End If
        Catch ex As Exception
            Log = Log & mNL & "Exception in GetAllModelData(): " & mNL & _
                "     " & ex.Message
            RVs = Nothing
            ' The error is logged and then rethrown, so on failure the separator line below is not
            ' written.
            Throw ex
        End Try
        Log = Log & mNL & "----------------------------------------------------------" & mNL
        Return RVs
    End Function

    ''' <summary>
    ''' Returns the fixed column list. Its order must match both the value order in SaveModelData
    ''' and the columns created in BuildModelsTable.
    ''' </summary>
    Public Function BuildModelFieldListForSQL() As String
        Dim buf As String
        Dim NeedsComma As Boolean = True
        Dim ValueArr As ArrayList
        Dim FromStr As String = ""
        Dim WhereStr As String = ""

        buf = ""
        ValueArr = New ArrayList

        Try
            buf = "KEYID, MODEL_TYPE, EXSM_TYPE, VSM_TYPE, VSM_SALYP_VALUE, VSM_SALYI_VALUE, VSM_FIXED_VALUE, CFIT_TYPE"
        Catch ex As Exception
        End Try
        Return buf
    End Function


End Class
