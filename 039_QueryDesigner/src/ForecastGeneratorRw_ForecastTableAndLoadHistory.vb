' Creates and maintains one forecast table per definition in the forecast database, builds the
' INSERT text used to fill it, and routes history loading to the source the definition names.
' BuildForecastTable takes the column schema of the source query, either a local data source's SQL
' or a single enterprise query document. It adds seven bookkeeping columns, forces the sales
' measure columns to DECIMAL, and issues CREATE TABLE plus three indexes. ValidateForecastTable
' brings an older table up to the same layout by adding any missing USERNAME, DATE_MODIFIED or
' EVENT_ID column. The two BuildForecastInsertTemplate overloads read the live table schema, so
' they are only useful once the table exists; the generation template is built from the
' definition's fields alone. The methods share Def, the forecast connection objects and the Log
' text that the build methods append to.
Imports RSI.ApplicationPath
Imports DevExpress.XtraEditors
Imports RSI.Utilities.Encryption
Imports RSI.Utilities
Imports RSI.cube
Imports System.Security.Cryptography
Imports DevExpress.PivotGrid
Imports DorbeTo
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win
Imports DevExpress.XtraCharts
Imports System.ComponentModel
Imports VIS.Utilities
Imports QueryDesigner.Documents
Imports NorteVo
Imports BrasaZa
Imports Aspose.Cells


Partial Public Class ForecastGeneratorRw

#Region "Variables etc..."

#End Region

#Region " Forecast Database Functions "



    ''' <summary>
    ''' Returns quietly when there is no definition and throws when the forecast database is closed.
    ''' That throw sits outside the Try, so it reaches the caller, while every later failure is only
    ''' logged and shown in a message box. Example: with Def.Id "F12" the method creates table
    ''' F12_FORECAST and the indexes F12_RECID_IDX, F12_DATATYPE_IDX and F12_TYPEDATE_IDX.
    ''' </summary>
    Public Sub BuildForecastTable()
        Dim SourceConnString As String = ""
        Dim SourceDBI As DatabaseClasses.DBInstance = Nothing

        Dim IndexStatement As String
        Dim TableStmt As String = ""
        Dim SourceSQL As String = ""
        Dim dbType As String = ""

        Dim fsc As DBInstance.DatabaseClasses.FileStructureCollection
        Dim fs As DBInstance.DatabaseClasses.FileStructure
        Dim qdm As New QueryDesigner.Documents.QueryDocumentManager
        Dim qd As QueryDesigner.Documents.QueryDocument

        Dim ErrMsg As String = ""

        If Def Is Nothing Then Exit Sub

        If Not IsForecastDatabaseOpen() Then
            Log &= vbCrLf & "Forecast database is not open in BuildForecastTable()" & vbCrLf
            Throw New System.Exception("Forecast database is not open")
        End If

        Try
            ' The local branch takes its columns from the schema of the definition's SQL
            ' statement. A missing or blank statement leaves through Exit Try, which also skips
            ' the enterprise check, so no table is created and only the closing separator is
            ' logged.
            If Def.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.LocalDataSource Then
                SourceSQL = Def.LDS.SQLStatement
                If SourceSQL Is Nothing OrElse SourceSQL.Trim = "" Then
                    Exit Try
                End If

                SourceConnString = Def.LDS.ConnObject.BuildConnectString

                Log &= vbCrLf & "Source Connect String in BuildForecastTable(): = " & SourceConnString & mNL

                Try
                    ' The source connection lives only inside this inner Try; the Finally below
                    ' closes it whether the schema read and the DDL steps succeed or fail.
                    SourceDBI = New BrasaZa.DatabaseClasses.DBInstance(SourceConnString, Def.LDS.ConnObject.ConnectionType)
                    SourceDBI.Connect()

                    '10/28/2013
                    If Def.LDS.ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.Oracle Or Def.LDS.ConnObject.ConnectionType = DBInstance.DatabaseClasses.ConnectionTypes.Oracle Then
                        ' Oracle sources ask the open connection for the type mapping name. Every
                        ' other source takes the mapping name stored on the connection object.
                        dbType = SourceDBI.GetBestGuessDatabaseForDbMapping
                    Else
                        dbType = Def.LDS.ConnObject.GetDBTypeMappingName
                    End If

                    ' dbType tells GetQuerySchema which type mapping to use when turning the
                    ' query's columns into FileStructure entries; the bookkeeping columns below
                    ' are added to this same collection.
                    fsc = SourceDBI.GetQuerySchema(SourceSQL, dbType)

                    ' Seven bookkeeping columns are added to the source columns. Their names,
                    ' types and sizes are repeated in the enterprise branch and in
                    ' ValidateForecastTable, and several names also appear in
                    ' BuildForecastInsertTemplateForGeneration. A change here must be made in all
                    ' those places so that tables built either way, or repaired later, stay
                    ' identical.
                    fs = New DBInstance.DatabaseClasses.FileStructure
                    fs.ActualColumnName = "BSDP_JUL_DATE_GROUPING"
                    fs.AliasColumnName = "BSDP_JUL_DATE_GROUPING"
                    fs.SimpleColumnName = "BSDP_JUL_DATE_GROUPING"
                    fs.ColumnSize = 16
                    fs.Datatype = "INTEGER"
                    fsc.Add(fs)

                    fs = New DBInstance.DatabaseClasses.FileStructure
                    fs.ActualColumnName = "BSDP_DATE_GROUPING"
                    fs.AliasColumnName = "BSDP_DATE_GROUPING"
                    fs.SimpleColumnName = "BSDP_DATE_GROUPING"
                    fs.ColumnSize = 21
                    fs.Datatype = "DATETIME"
                    fsc.Add(fs)

                    fs = New DBInstance.DatabaseClasses.FileStructure
                    fs.ActualColumnName = "DATA_TYPE"
                    fs.AliasColumnName = "DATA_TYPE"
                    fs.SimpleColumnName = "DATA_TYPE"
                    fs.ColumnSize = 50
                    fs.Datatype = "VARCHAR"
                    fsc.Add(fs)

                    fs = New DBInstance.DatabaseClasses.FileStructure
                    fs.ActualColumnName = "RECORD_ID"
                    fs.AliasColumnName = "RECORD_ID"
                    fs.SimpleColumnName = "RECORD_ID"
                    fs.ColumnSize = 16
                    fs.Datatype = "INTEGER"
                    fsc.Add(fs)

                    fs = New DBInstance.DatabaseClasses.FileStructure
                    fs.ActualColumnName = "USERNAME"
                    fs.AliasColumnName = "USERNAME"
                    fs.SimpleColumnName = "USERNAME"
                    fs.IncludeDecimals = False
                    fs.ColumnSize = 128
                    fs.Datatype = "VARCHAR"
                    fsc.Add(fs)

                    fs = New DBInstance.DatabaseClasses.FileStructure
                    fs.ActualColumnName = "DATE_MODIFIED"
                    fs.AliasColumnName = "DATE_MODIFIED"
                    fs.SimpleColumnName = "DATE_MODIFIED"
                    fs.IncludeDecimals = False
                    fs.ColumnSize = 21
                    fs.Datatype = "DATETIME"
                    fsc.Add(fs)

                    fs = New DBInstance.DatabaseClasses.FileStructure
                    fs.ActualColumnName = "EVENT_ID"
                    fs.AliasColumnName = "EVENT_ID"
                    fs.SimpleColumnName = "EVENT_ID"
                    fs.IncludeDecimals = False
                    fs.ColumnSize = 10
                    fs.Datatype = "INTEGER"
                    fsc.Add(fs)

                    ' Each column, the added ones included, is adjusted in place before the DDL is
                    ' built. A column with no simple name is skipped because the name comparisons
                    ' below would fail on it.
                    For Each fs In fsc
                        If fs.SimpleColumnName Is Nothing Then
                            Continue For
                        End If

                        'Ensure VARBINARY field types are set to VARCHAR instead and convert from binary during import
                        If fs.Datatype.ToUpper = "VARBINARY" Then
                            fs.Datatype = "VARCHAR"
                            fs.ConvertFromBinary = True
                        End If

                        ' The sales units column is matched by name without regard to case and
                        ' forced to DECIMAL with size 16 and 4 decimals, so a source column typed
                        ' INTEGER can still hold fractional forecast values. A column already
                        ' typed exactly "DECIMAL" keeps its own size and precision.
                        If Def.SalesUnitsField Is Nothing = False Then
                            If fs.SimpleColumnName.ToUpper = Def.SalesUnitsField.ToUpper AndAlso fs.Datatype <> "DECIMAL" Then
                                fs.Datatype = "DECIMAL"
                                fs.ColumnSize = 16
                                fs.NumericPrecision = 4

                                fs.IncludeDecimals = True
                                fs.IncludeSizing = True
                            End If
                        End If

                        ' Same coercion for the sales dollars column, skipped when the definition
                        ' names none.
                        If Def.SalesDollarsField Is Nothing = False Then
                            If fs.SimpleColumnName.ToUpper = Def.SalesDollarsField.ToUpper AndAlso fs.Datatype <> "DECIMAL" Then
                                fs.Datatype = "DECIMAL"
                                fs.ColumnSize = 16
                                fs.NumericPrecision = 4

                                fs.IncludeDecimals = True
                                fs.IncludeSizing = True
                            End If
                        End If

                        ' Same coercion for the sales cost column.
                        If Def.SalesCostField Is Nothing = False Then
                            If fs.SimpleColumnName.ToUpper = Def.SalesCostField.ToUpper AndAlso fs.Datatype <> "DECIMAL" Then
                                fs.Datatype = "DECIMAL"
                                fs.ColumnSize = 16
                                fs.NumericPrecision = 4

                                fs.IncludeDecimals = True
                                fs.IncludeSizing = True
                            End If
                        End If

                    Next

                    If fsc Is Nothing = False Then
                        ' The DDL dialect comes from m_ConnObject's connection type rather than
                        ' the source connection type used above, and the table name is the
                        ' definition id plus "_FORECAST".
                        TableStmt = fsc.BuildCreateTableStatement(Def.Id & "_FORECAST", m_ConnObject.ConnectionType)
                    End If

                    Log &= vbCrLf & "Generated in BuildForecastTable: " & vbCrLf & TableStmt & mNL

                    ' A failed CREATE TABLE is reported but not thrown, so the index statements
                    ' still run, each showing its own message box if it fails. The Nothing check
                    ' keeps Trim from failing when the call leaves ErrMsg unset.
                    ForecastDBI.RunNonQuery(ForecastDB, TableStmt, 30, ErrMsg)
                    If ErrMsg Is Nothing Then ErrMsg = ""
                    If ErrMsg.Trim <> "" Then
                        Log &= vbCrLf & "Errors: " & vbCrLf & ErrMsg & mNL
                        NorteVo.Globals.bsMessageBox(ErrMsg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Error, "Errors")
                    End If

                    'added index on REcordID
                    IndexStatement = "CREATE INDEX " & Def.Id & "_RECID_IDX ON " & Def.Id & "_FORECAST(RECORD_ID)"

                    Log &= vbCrLf & "Create Index: " & vbCrLf & IndexStatement & mNL

                    ' Index names are prefixed with Def.Id, so each forecast gets distinct names;
                    ' for example, F12_RECID_IDX is built on F12_FORECAST(RECORD_ID).
                    ForecastDBI.RunNonQuery(ForecastDB, IndexStatement, 30, ErrMsg)
                    If ErrMsg Is Nothing Then ErrMsg = ""
                    If ErrMsg.Trim <> "" Then
                        Log &= vbCrLf & "Errors: " & vbCrLf & ErrMsg & mNL
                        NorteVo.Globals.bsMessageBox(ErrMsg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Error, "Errors")
                    End If

                    ' A separate single-column index on DATA_TYPE, named with the same Def.Id
                    ' prefix.
                    IndexStatement = "CREATE INDEX " & Def.Id & "_DATATYPE_IDX ON " & Def.Id & "_FORECAST(DATA_TYPE)"

                    Log &= vbCrLf & "Create Index: " & vbCrLf & IndexStatement & mNL

                    ForecastDBI.RunNonQuery(ForecastDB, IndexStatement, 30, ErrMsg)
                    If ErrMsg Is Nothing Then ErrMsg = ""
                    If ErrMsg.Trim <> "" Then
                        Log &= vbCrLf & "Errors: " & vbCrLf & ErrMsg & mNL
                        NorteVo.Globals.bsMessageBox(ErrMsg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Error, "Errors")
                    End If

                    Dim dtsfs As New DBInstance.DatabaseClasses.FileStructure
                    ' The composite index starts with the definition's date column, quoted by the
                    ' forecast dialect's rules, followed by DATA_TYPE. dtsfs is a blank
                    ' FileStructure used only for its WrapColumnNameForSQL helper.
                    IndexStatement = "CREATE INDEX " & Def.Id & "_TYPEDATE_IDX ON " & Def.Id & "_FORECAST(" & dtsfs.WrapColumnNameForSQL(Def.DateField, m_ConnObject.ConnectionType) & ", DATA_TYPE)"

                    Log &= vbCrLf & "Create Index: " & vbCrLf & IndexStatement & mNL

                    ForecastDBI.RunNonQuery(ForecastDB, IndexStatement, 30, ErrMsg)
                    If ErrMsg Is Nothing Then ErrMsg = ""
                    If ErrMsg.Trim <> "" Then
                        Log &= vbCrLf & "Errors: " & vbCrLf & ErrMsg & mNL
                        NorteVo.Globals.bsMessageBox(ErrMsg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Error, "Errors")
                    End If

                Catch ex As Exception

                    ' An exception from connecting, reading the schema or building DDL lands here
                    ' and does not propagate. Any index statements not yet run are skipped.
                    Log &= vbCrLf & "Exception in BuildForecastTable: " & vbCrLf & ex.Message & mNL
                    NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Error, "Error")
                Finally
                    If SourceDBI Is Nothing = False Then
                        SourceDBI.Close()
                        SourceDBI = Nothing
                    End If
                End Try

            End If

            ' The enterprise branch works only when the dataset holds exactly one entry. With zero
            ' or several entries it is skipped without a message, leaving no table.
            If Def.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.BlueSkyEnterprise Then

                If Def.Dataset Is Nothing = False AndAlso Def.Dataset.DatasetArray Is Nothing = False AndAlso Def.Dataset.DatasetArray.Count = 1 Then
                    Try

                        qd = Def.Dataset.DatasetArray(0).QueryDoc

                        ' BuildSQL receives the service URL and user identity. A result beginning
                        ' with "ERROR", in any letter case, is treated as failure and rethrown so
                        ' that the inner Catch logs and shows it.
                        SourceSQL = qdm.BuildSQL(Def.Dataset.DatasetArray(0).QueryDoc, Def.WebServiceURL, Def.UserId, Def.UserName, Nothing, True)

                        If SourceSQL.ToUpper.StartsWith("ERROR") = True Then
                            Log &= vbCrLf & "qdm.BuildSQL Error in BuildForecastTable: " & vbCrLf
                            Throw New System.Exception(SourceSQL)
                        End If

                        ' The schema is read from the same document manager after BuildSQL has run
                        ' on it.
                        fsc = qdm.QuerySchema

                        ' Same seven bookkeeping columns as the local branch; both lists must stay
                        ' identical.
                        fs = New DBInstance.DatabaseClasses.FileStructure
                        fs.ActualColumnName = "BSDP_JUL_DATE_GROUPING"
                        fs.AliasColumnName = "BSDP_JUL_DATE_GROUPING"
                        fs.SimpleColumnName = "BSDP_JUL_DATE_GROUPING"
                        fs.ColumnSize = 16
                        fs.Datatype = "INTEGER"
                        fsc.Add(fs)

                        fs = New DBInstance.DatabaseClasses.FileStructure
                        fs.ActualColumnName = "BSDP_DATE_GROUPING"
                        fs.AliasColumnName = "BSDP_DATE_GROUPING"
                        fs.SimpleColumnName = "BSDP_DATE_GROUPING"
                        fs.ColumnSize = 21
                        fs.Datatype = "DATETIME"
                        fsc.Add(fs)

                        fs = New DBInstance.DatabaseClasses.FileStructure
                        fs.ActualColumnName = "DATA_TYPE"
                        fs.AliasColumnName = "DATA_TYPE"
                        fs.SimpleColumnName = "DATA_TYPE"
                        fs.ColumnSize = 50
                        fs.Datatype = "VARCHAR"
                        fsc.Add(fs)

                        fs = New DBInstance.DatabaseClasses.FileStructure
                        fs.ActualColumnName = "RECORD_ID"
                        fs.AliasColumnName = "RECORD_ID"
                        fs.SimpleColumnName = "RECORD_ID"
                        fs.ColumnSize = 16
                        fs.Datatype = "INTEGER"
                        fsc.Add(fs)

                        fs = New DBInstance.DatabaseClasses.FileStructure
                        fs.ActualColumnName = "USERNAME"
                        fs.AliasColumnName = "USERNAME"
                        fs.SimpleColumnName = "USERNAME"
                        fs.IncludeDecimals = False
                        fs.ColumnSize = 128
                        fs.Datatype = "VARCHAR"
                        fsc.Add(fs)

                        fs = New DBInstance.DatabaseClasses.FileStructure
                        fs.ActualColumnName = "DATE_MODIFIED"
                        fs.AliasColumnName = "DATE_MODIFIED"
                        fs.SimpleColumnName = "DATE_MODIFIED"
                        fs.IncludeDecimals = False
                        fs.ColumnSize = 21
                        fs.Datatype = "DATETIME"
                        fsc.Add(fs)

                        fs = New DBInstance.DatabaseClasses.FileStructure
                        fs.ActualColumnName = "EVENT_ID"
                        fs.AliasColumnName = "EVENT_ID"
                        fs.SimpleColumnName = "EVENT_ID"
                        fs.IncludeDecimals = False
                        fs.ColumnSize = 10
                        fs.Datatype = "INTEGER"
                        fsc.Add(fs)

                        ' Same per-column adjustment as the local branch: VARBINARY becomes
                        ' VARCHAR with binary conversion on import, and the three sales columns
                        ' become DECIMAL with size 16 and precision 4.
                        For Each fs In fsc
                            If fs.SimpleColumnName Is Nothing Then
                                Continue For
                            End If

                            'Ensure VARBINARY field types are set to VARCHAR instead and convert from binary during import
                            If fs.Datatype.ToUpper = "VARBINARY" Then
                                fs.Datatype = "VARCHAR"
                                fs.ConvertFromBinary = True
                            End If

                            If Def.SalesUnitsField Is Nothing = False Then
                                If fs.SimpleColumnName.ToUpper = Def.SalesUnitsField.ToUpper AndAlso fs.Datatype <> "DECIMAL" Then
                                    fs.Datatype = "DECIMAL"
                                    fs.ColumnSize = 16
                                    fs.NumericPrecision = 4

                                    fs.IncludeDecimals = True
                                    fs.IncludeSizing = True
                                End If
                            End If

                            If Def.SalesDollarsField Is Nothing = False Then
                                If fs.SimpleColumnName.ToUpper = Def.SalesDollarsField.ToUpper AndAlso fs.Datatype <> "DECIMAL" Then
                                    fs.Datatype = "DECIMAL"
                                    fs.ColumnSize = 16
                                    fs.NumericPrecision = 4

                                    fs.IncludeDecimals = True
                                    fs.IncludeSizing = True
                                End If
                            End If

                            If Def.SalesCostField Is Nothing = False Then
                                If fs.SimpleColumnName.ToUpper = Def.SalesCostField.ToUpper AndAlso fs.Datatype <> "DECIMAL" Then
                                    fs.Datatype = "DECIMAL"
                                    fs.ColumnSize = 16
                                    fs.NumericPrecision = 4

                                    fs.IncludeDecimals = True
                                    fs.IncludeSizing = True
                                End If
                            End If

                        Next


                        If fsc Is Nothing = False Then
                            ' As in the local branch, the table takes the forecast connection's
                            ' dialect rather than the source's.
                            TableStmt = fsc.BuildCreateTableStatement(Def.Id & "_FORECAST", m_ConnObject.ConnectionType)
                        End If

                        Log &= vbCrLf & "Generated in BuildForecastTable: " & vbCrLf & TableStmt & mNL

                        ForecastDBI.RunNonQuery(ForecastDB, TableStmt, 30, ErrMsg)
                        If ErrMsg Is Nothing Then ErrMsg = ""
                        If ErrMsg.Trim <> "" Then
                            Log &= vbCrLf & "Errors: " & vbCrLf & ErrMsg & mNL
                            NorteVo.Globals.bsMessageBox(ErrMsg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Error, "Errors")
                        End If

                        'added index on REcordID
                        IndexStatement = "CREATE INDEX " & Def.Id & "_RECID_IDX ON " & Def.Id & "_FORECAST(RECORD_ID)"

                        Log &= vbCrLf & "Create Index: " & vbCrLf & IndexStatement & mNL

                        ForecastDBI.RunNonQuery(ForecastDB, IndexStatement, 30, ErrMsg)
                        If ErrMsg Is Nothing Then ErrMsg = ""
                        If ErrMsg.Trim <> "" Then
                            Log &= vbCrLf & "Errors: " & vbCrLf & ErrMsg & mNL
                            NorteVo.Globals.bsMessageBox(ErrMsg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Error, "Errors")
                        End If

                        IndexStatement = "CREATE INDEX " & Def.Id & "_DATATYPE_IDX ON " & Def.Id & "_FORECAST(DATA_TYPE)"

                        Log &= vbCrLf & "Create Index: " & vbCrLf & IndexStatement & mNL

                        ForecastDBI.RunNonQuery(ForecastDB, IndexStatement, 30, ErrMsg)
                        If ErrMsg Is Nothing Then ErrMsg = ""
                        If ErrMsg.Trim <> "" Then
                            Log &= vbCrLf & "Errors: " & vbCrLf & ErrMsg & mNL
                            NorteVo.Globals.bsMessageBox(ErrMsg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Error, "Errors")
                        End If

                        Dim dtsfs As New DBInstance.DatabaseClasses.FileStructure
                        IndexStatement = "CREATE INDEX " & Def.Id & "_TYPEDATE_IDX ON " & Def.Id & "_FORECAST(" & dtsfs.WrapColumnNameForSQL(Def.DateField, m_ConnObject.ConnectionType) & ", DATA_TYPE)"

                        Log &= vbCrLf & "Create Index: " & vbCrLf & IndexStatement & mNL

                        ForecastDBI.RunNonQuery(ForecastDB, IndexStatement, 30, ErrMsg)
                        If ErrMsg Is Nothing Then ErrMsg = ""
                        If ErrMsg.Trim <> "" Then
                            Log &= vbCrLf & "Errors: " & vbCrLf & ErrMsg & mNL
                            NorteVo.Globals.bsMessageBox(ErrMsg, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Error, "Errors")
                        End If

                    Catch ex As Exception
                        ' Errors here, including the rethrown BuildSQL text, are logged and shown;
                        ' this branch opens no source connection, so the Finally has nothing to
                        ' close.
                        Log &= vbCrLf & "Exception in BuildForecastTable: " & vbCrLf & ex.Message & mNL
                        NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Error, "Error")
                    Finally

                    End Try
                End If
            End If

        Catch ex As Exception
            ' Catches what escapes the branch handlers, such as a missing LDS or connection object
            ' failing while the definition is read. The error is logged and shown, not rethrown.
            Log &= vbCrLf & "Exception in RebuildForecastTable: " & vbCrLf & ex.Message & mNL
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Error, "Error")
        End Try


        ' The separator is written on every path except the two early exits at the top, including
        ' after a blank source SQL.
        Log &= vbCrLf & "----------------------------------------------------------" & vbCrLf

    End Sub


    ''' <summary>
    ''' Checks the members of the forecast table to make sure the special fields (username, event_id, date_modified) exist before writing to the 
    ''' forecast table.  These fields were added as part of the Performance Milestone - Versions and could badly break some existing forecasts.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ValidateForecastTable()
        ' Set by a case-insensitive scan of the live table schema; only columns whose flag stays
        ' False are added below.
        Dim UsernameExists As Boolean = False
        Dim DateModifiedExists As Boolean = False
        Dim EventIdExists As Boolean = False
        Dim SQL As String = ""
        Dim ErrMsg As String = ""
        ' Every exception in this method is swallowed, so callers get no signal that the repair
        ' failed.
        Try
            'Check to see if the forecast table exists.  If not, try to build it. 
            If Not (ForecastDBI.DoesTableExist(Def.Id & "_FORECAST")) Then
                Try
                    ' A missing table is built fresh and the method returns without checking
                    ' columns. If the rebuild throws, the exception is dropped and the schema
                    ' check below still runs.
                    RebuildForecastTable(False)
                    Return
                Catch ex As Exception
                End Try
            End If
            Dim dbTypeMapper As New DrataRa.CRStructure.DBTypeMappingFunctions()
            ' A Nothing schema, for example when the table still cannot be read, leaves everything
            ' unchanged.
            Dim forecastSchema As DBInstance.DatabaseClasses.FileStructureCollection = ForecastDBI.GetTableSchema(Def.Id & "_FORECAST")
            If Not forecastSchema Is Nothing Then
                For Each header As DBInstance.DatabaseClasses.FileStructure In forecastSchema
                    If header.SimpleColumnName.ToUpper() = "USERNAME" Then UsernameExists = True
                    If header.SimpleColumnName.ToUpper() = "DATE_MODIFIED" Then DateModifiedExists = True
                    If header.SimpleColumnName.ToUpper() = "EVENT_ID" Then EventIdExists = True
                Next
                'If the username field does not already exist yet, create it and initialize the values to 'System'. 
                If UsernameExists = False Then
                    ' Matches the USERNAME column that BuildForecastTable adds (VARCHAR, size
                    ' 128), so repaired and newly built tables agree.
                    Dim userNameField As New DBInstance.DatabaseClasses.FileStructure()
                    userNameField.ActualColumnName = "USERNAME"
                    userNameField.AliasColumnName = "USERNAME"
                    userNameField.SimpleColumnName = "USERNAME"
                    userNameField.IncludeDecimals = False
                    userNameField.ColumnSize = 128
                    userNameField.Datatype = "VARCHAR"
                    forecastSchema.Add(userNameField)
                    ' Each missing column is added with its own ALTER TABLE. Its type text comes
                    ' from GetCreateTableDefinition, using the shared type mapper and the forecast
                    ' dialect. The backfill runs only when the ALTER returns no error text. It
                    ' gets a 240-second timeout, against 30 for the DDL, since it updates every
                    ' row.
                    SQL = "ALTER TABLE " & Def.Id & "_FORECAST ADD "
                    SQL &= userNameField.GetCreateTableDefinition(dbTypeMapper.DBTypes, m_ConnObject.ConnectionType)
                    ForecastDBI.RunNonQuery(m_ConnObject, SQL, 30, ErrMsg)
                    If ErrMsg Is Nothing Then ErrMsg = ""
                    If ErrMsg.Trim = "" Then
                        SQL = "UPDATE " & Def.Id & "_FORECAST SET USERNAME = 'System'"
                        ForecastDBI.RunNonQuery(m_ConnObject, SQL, 240, ErrMsg)
                    End If
                End If

                'Same idea as above, if the Date_Modified field doesn't already exist, create it 
                If DateModifiedExists = False Then
                    ' Matches the DATE_MODIFIED column that BuildForecastTable adds (DATETIME,
                    ' size 21).
                    Dim dateModified As New DBInstance.DatabaseClasses.FileStructure()
                    dateModified.ActualColumnName = "DATE_MODIFIED"
                    dateModified.AliasColumnName = "DATE_MODIFIED"
                    dateModified.SimpleColumnName = "DATE_MODIFIED"
                    dateModified.IncludeDecimals = False
                    dateModified.ColumnSize = 21
                    dateModified.Datatype = "DATETIME"
                    forecastSchema.Add(dateModified)
                    SQL = "ALTER TABLE " & Def.Id & "_FORECAST ADD "
                    SQL &= dateModified.GetCreateTableDefinition(dbTypeMapper.DBTypes, m_ConnObject.ConnectionType)
                    ForecastDBI.RunNonQuery(m_ConnObject, SQL, 30, ErrMsg)
                    If ErrMsg Is Nothing Then ErrMsg = ""
                    If ErrMsg.Trim = "" Then
                        ' Existing rows all get one timestamp, the moment of repair, formatted by
                        ' PrepForSQL with the connection's default date format. For example, a
                        ' repair run at noon stamps every old row with that noon time.
                        SQL = "UPDATE " & Def.Id & "_FORECAST SET DATE_MODIFIED = " & dateModified.PrepForSQL(Now(), m_ConnObject.ConnectionType, m_ConnObject.DefaultDateFormat)
                        ForecastDBI.RunNonQuery(m_ConnObject, SQL, 240, ErrMsg)
                    End If
                End If

                'Finally, double check that the Event_Id field exists.  If it doesn't add it to the forecast.  Don't fill in values for 
                'Existing forecast values, because it's not consistent before version history was implemented 
                If EventIdExists = False Then
                    ' Matches the EVENT_ID column that BuildForecastTable adds (INTEGER, size 10).
                    Dim eventId As New DBInstance.DatabaseClasses.FileStructure()
                    eventId.ActualColumnName = "EVENT_ID"
                    eventId.AliasColumnName = "EVENT_ID"
                    eventId.SimpleColumnName = "EVENT_ID"
                    eventId.IncludeDecimals = False
                    eventId.ColumnSize = 10
                    eventId.Datatype = "INTEGER"
                    forecastSchema.Add(eventId)
                    SQL = "ALTER TABLE " & Def.Id & "_FORECAST ADD "
                    SQL &= eventId.GetCreateTableDefinition(dbTypeMapper.DBTypes, m_ConnObject.ConnectionType)
                    ' Unlike the two columns above, no UPDATE follows and ErrMsg is not inspected
                    ' after this ALTER.
                    ForecastDBI.RunNonQuery(m_ConnObject, SQL, 30, ErrMsg)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Reads the live forecast table's schema, returns it through fsc and builds an insert template
    ''' from it. The caller thus holds the same column collection the template was built from. If
    ''' GetTableSchema returns Nothing, fsc comes back Nothing and the result is an empty string.
    ''' </summary>
    Public Function BuildForecastInsertTemplate(ByRef fsc As DBInstance.DatabaseClasses.FileStructureCollection) As String
        ' return value is the insert template
        Dim sqlInsertTemplate As String = ""
        Dim IndexStatement As String = ""

        fsc = ForecastDBI.GetTableSchema(Def.Id & "_FORECAST")
        If fsc Is Nothing = False Then
            sqlInsertTemplate = fsc.BuildInsertStatementTemplate(Def.Id & "_FORECAST", m_ConnObject.ConnectionType)
        End If

        If Not sqlInsertTemplate Is Nothing Then
            Log &= vbCrLf & "Generated in BuildForecastInsertTemplate(): " & vbCrLf & sqlInsertTemplate
        End If

        Return sqlInsertTemplate

    End Function

    ''' <summary>
    ''' Same as the ByRef overload but keeps the schema to itself, for callers that need only the
    ''' template text; an unreadable table again yields an empty string.
    ''' </summary>
    Public Function BuildForecastInsertTemplate() As String
        ' return value is the insert template
        Dim sqlInsertTemplate As String = ""
        Dim fsc As DBInstance.DatabaseClasses.FileStructureCollection
        Dim IndexStatement As String = ""

        fsc = ForecastDBI.GetTableSchema(Def.Id & "_FORECAST")
        'The table should already have been built
        If fsc Is Nothing = False Then
            sqlInsertTemplate = fsc.BuildInsertStatementTemplate(Def.Id & "_FORECAST", m_ConnObject.ConnectionType)
        End If

        If sqlInsertTemplate Is Nothing = False Then
            Log &= vbCrLf & "Generated in BuildForecastInsertTemplate(): " & vbCrLf & sqlInsertTemplate
        End If

        Return sqlInsertTemplate

    End Function

    ''' <summary>
    ''' Builds only the column-list half of an INSERT, from the definition alone without reading the
    ''' table. The order is group fields, date field, the two date grouping columns, the sales units
    ''' field, then four bookkeeping columns, ending in ") " and leaving the values part to the
    ''' caller. EVENT_ID is not listed. Example: Def.Id F12, group fields STORE and SKU, date
    ''' SALE_DATE and units QTY give INSERT INTO F12_FORECAST(STORE, SKU, SALE_DATE,
    ''' BSDP_JUL_DATE_GROUPING, BSDP_DATE_GROUPING, QTY, DATA_TYPE, RECORD_ID, USERNAME,
    ''' DATE_MODIFIED), with names quoted as WrapColumnNameForSQL does for the dialect.
    ''' </summary>
    Public Function BuildForecastInsertTemplateForGeneration() As String
        Dim template As String = ""
        Dim First As Boolean = True
        Dim Comma As String = ""
        Dim dtsfs As New DBInstance.DatabaseClasses.FileStructure
        Dim i As Integer

        template = "INSERT INTO " & Def.Id & "_FORECAST("

        ' First suppresses the separator before the first group field only.
        For i = 0 To Def.GroupFields.Count - 1
            If First Then
                First = False
                Comma = ""
            Else
                Comma = ", "
            End If
            template &= Comma & dtsfs.WrapColumnNameForSQL(Def.GroupFields(i), m_ConnObject.ConnectionType)
        Next

        ' With no group fields First is still True, so the date field opens the list without a
        ' leading comma; otherwise it gets one.
        If Not First Then Comma = ", "
        template &= Comma & dtsfs.WrapColumnNameForSQL(Def.DateField, m_ConnObject.ConnectionType)
        Comma = ", "

        ' From here on every column is preceded by a comma, because at least the date field is
        ' already in the list.
        template &= Comma & "BSDP_JUL_DATE_GROUPING"

        template &= Comma & "BSDP_DATE_GROUPING"

        ' Unlike the group and date fields, the sales units name goes in as stored, without
        ' dialect quoting.
        template &= Comma & Def.SalesUnitsField

        template &= Comma & "DATA_TYPE"
        template &= Comma & "RECORD_ID"
        template &= Comma & "USERNAME"
        template &= Comma & "DATE_MODIFIED"

        template &= ") "

        If template Is Nothing = False Then
            Log &= vbCrLf & "Generated in BuildForecastInsertTemplateForGeneration(): " & vbCrLf & template
        End If

        Return template

    End Function

#End Region


#Region " Load History "
    ''' <summary>
    ''' Dispatches on the definition's connection type with an empty WHERE clause. A connection type
    ''' that is neither local nor enterprise loads nothing and raises nothing.
    ''' </summary>
    Public Sub LoadHistory(ByRef bw As System.ComponentModel.BackgroundWorker, ByVal RuntimeParameters As BSParametersCollection)

        If Def.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.LocalDataSource Then
            LoadHistoryFromLocal(bw, RuntimeParameters, "")
        End If

        If Def.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.BlueSkyEnterprise Then
            LoadHistoryFromBlueSky(bw, RuntimeParameters, "")
        End If

    End Sub

    ''' <summary>
    ''' Same dispatch, passing the caller's WHERE clause unchanged to whichever loader matches the
    ''' connection type.
    ''' </summary>
    Public Sub LoadHistory(ByRef bw As System.ComponentModel.BackgroundWorker, ByVal RuntimeParameters As BSParametersCollection, ByVal WHEREClause As String)

        If Def.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.LocalDataSource Then
            LoadHistoryFromLocal(bw, RuntimeParameters, WHEREClause)
        End If

        If Def.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.BlueSkyEnterprise Then
            LoadHistoryFromBlueSky(bw, RuntimeParameters, WHEREClause)
        End If

    End Sub

#End Region

End Class
