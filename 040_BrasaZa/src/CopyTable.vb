' Copies one table from a source database to a destination database. It reads the source schema
' and maps each column's type through a DatabaseTypesMatrix. It then drops and recreates the table
' on the destination, streams source rows through a data reader, writes them as batched INSERT
' statements and can recreate the indexes afterwards. Connect, ValidateConnections and Cleanup
' bracket DoCopyTable, which Execute runs on the caller's thread and ExecuteAsych runs on a
' private BackgroundWorker. Progress goes to a parent BackgroundWorker when one was given,
' otherwise to the UpdateStatus event, while a kill flag set by StopProcessing is polled between
' stages and rows.
Imports System.ComponentModel
Imports System.Text
Imports System.Data.Common
Imports BrasaZa.DatabaseClasses

Public Class CopyTable
    Private m_SourceConn As ConnectionObject
    Private m_DestConn As ConnectionObject
    ''' <summary>
    ''' Mapping names passed to the types matrix as the source and destination sides of each column
    ''' type lookup; both are also written to the log.
    ''' </summary>
    Private m_SourceMapping As String
    Private m_DestMapping As String

    ''' <summary>
    ''' DBInstance wrappers and the open DbConnections they return; Connect fills all four and
    ''' Cleanup closes and clears them.
    ''' </summary>
    Private m_SourceDBI As DatabaseClasses.DBInstance
    Private m_SourceDB As DbConnection
    Private m_DestDBI As DatabaseClasses.DBInstance
    Private m_DestDB As DbConnection

    Private m_TableName As String
    Private nl As String = vbCrLf

    Private m_Matrix As DatabaseTypesMatrix
    Private m_ProcessId As Integer
    ''' <summary>
    ''' Run log; DoCopyTable empties it at the start of each run, so Log only holds the latest run.
    ''' </summary>
    Private m_Log As New StringBuilder
    ''' <summary>
    ''' DoCopyTable moves the state from NotStarted to Running and ends in UserStop, ErrorStop or
    ''' Finished.
    ''' </summary>
    Public Enum StatusTypes
        NotStarted = 0
        Running = 1
        UserStop = 2
        ErrorStop = 3
        Finished = 4
    End Enum
    Private m_Status As StatusTypes = StatusTypes.NotStarted
    Private m_Worker As BackgroundWorker = Nothing
    ''' <summary>
    ''' When set, progress goes through this worker's ReportProgress with a CopyTableProgress
    ''' payload instead of the UpdateStatus event; its WorkerReportsProgress must be True, because
    ''' BackgroundWorker throws otherwise.
    ''' </summary>
    Private m_ParentWorker As BackgroundWorker
    Public Event UpdateStatus(ByVal ProcessId As Integer, ByVal TableName As String, ByVal msg As String)
    ''' <summary>
    ''' Polled by DoCopyTable between stages, before each row and before each batch write; only
    ''' StopProcessing, Reset and ExecuteAsych change it.
    ''' </summary>
    Private m_KillFlag As Boolean = False
    Private m_Options As CopyTablesOptions

    ''' <summary>
    ''' Only stores its arguments; no connection is opened until DoCopyTable calls Connect. A
    ''' Nothing Options is replaced by a fresh CopyTablesOptions so later reads of timeouts and
    ''' quoting settings do not start from Nothing.
    ''' </summary>
    Public Sub New(ByVal SourceConn As ConnectionObject, ByVal DestConn As ConnectionObject, ByVal SourceMappingDbName As String, ByVal DestMappingDbName As String,
                   ByVal DataTypeMatrix As DatabaseTypesMatrix, ByVal TableName As String, ByVal ProcessId As Integer, ByRef ParentWorker As BackgroundWorker,
                   ByVal Options As CopyTablesOptions)
        m_SourceConn = SourceConn
        m_DestConn = DestConn
        m_SourceMapping = SourceMappingDbName
        m_DestMapping = DestMappingDbName
        m_Matrix = DataTypeMatrix
        m_TableName = TableName
        m_ProcessId = ProcessId

        m_ParentWorker = ParentWorker

        m_Options = Options
        If m_Options Is Nothing Then m_Options = New CopyTablesOptions
    End Sub

    Public Property Worker() As BackgroundWorker
        Get
            Return m_Worker
        End Get
        Set(ByVal value As BackgroundWorker)
            m_Worker = value
        End Set
    End Property
    Public ReadOnly Property ProcessId() As Integer
        Get
            Return m_ProcessId
        End Get
    End Property

    ''' <summary>
    ''' Pass-through to m_Options; a value of zero or less makes every row its own batch, because
    ''' the batch check in DoCopyTable compares it with RowsInTransaction, which is at least 1
    ''' there.
    ''' </summary>
    Public Property RowsPerTransaction() As Integer
        Get
            Return m_Options.RowsPerTransaction
        End Get
        Set(ByVal value As Integer)
            m_Options.RowsPerTransaction = value
        End Set
    End Property

    Public Property SQLTimeoutSeconds() As Integer
        Get
            Return m_Options.SQLTimeoutSeconds
        End Get
        Set(ByVal value As Integer)
            m_Options.SQLTimeoutSeconds = value
        End Set
    End Property
    Public Property Options() As CopyTablesOptions
        Get
            Return m_Options
        End Get
        Set(ByVal value As CopyTablesOptions)
            m_Options = value
        End Set
    End Property

    Public ReadOnly Property Log() As String
        Get
            Return m_Log.ToString
        End Get
    End Property
    ''' <summary>
    ''' Writable from outside, but DoCopyTable overwrites it at the start and end of a run.
    ''' </summary>
    Public Property Status() As StatusTypes
        Get
            Return m_Status
        End Get
        Set(ByVal value As StatusTypes)
            m_Status = value
        End Set
    End Property
    Public ReadOnly Property TableName() As String
        Get
            Return m_TableName
        End Get
    End Property

    ''' <summary>
    ''' Opens the source first, then the destination, each through a new DBInstance; the first
    ''' failure is logged and returns False, leaving any source connection already opened for
    ''' Cleanup to close.
    ''' </summary>
    Public Function Connect() As Boolean

        Dim Status As Boolean
        Status = False

        ' Connect to Source DB
        Try
            AddLog("Connecting to source connection: " & m_SourceConn.ConnectionType.ToString)
            m_SourceDBI = New BrasaZa.DatabaseClasses.DBInstance(m_SourceConn.BuildConnectString, m_SourceConn.ConnectionType)
            m_SourceDB = m_SourceDBI.Connect()
        Catch ex As Exception
            AddLog("ERROR connecting to source: " & nl & ex.Message)
            Return False
        End Try
        ' Connect to Destination DB
        Try
            AddLog("Connecting to destination connection: " & m_DestConn.ConnectionType.ToString)
            m_DestDBI = New BrasaZa.DatabaseClasses.DBInstance(m_DestConn.BuildConnectString, m_DestConn.ConnectionType)
            m_DestDB = m_DestDBI.Connect
        Catch ex As Exception
            AddLog("ERROR connecting to destination: " & nl & ex.Message)
            Return False
        End Try
        Status = True
        Return Status
    End Function
    ''' <summary>
    ''' Closes and disposes each DbConnection before closing its DBInstance, then clears the fields,
    ''' so a second call does nothing and ValidateConnections would afterwards see Nothing.
    ''' </summary>
    Public Sub Cleanup()
        If Not m_SourceDB Is Nothing Then
            m_SourceDB.Close()
            m_SourceDB.Dispose()
            m_SourceDB = Nothing
        End If
        If Not m_SourceDBI Is Nothing Then
            m_SourceDBI.Close()
            m_SourceDBI = Nothing
        End If

        If Not m_DestDB Is Nothing Then
            m_DestDB.Close()
            m_DestDB.Dispose()
            m_DestDB = Nothing
        End If
        If Not m_DestDBI Is Nothing Then
            m_DestDBI.Close()
            m_DestDBI = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Runs the whole copy synchronously on the caller's thread; call Reset first if StopProcessing
    ''' was used on an earlier run, since only ExecuteAsych clears the flag itself.
    ''' </summary>
    Public Sub Execute()
        DoCopyTable()
    End Sub

    ''' <summary>
    ''' Only raises the flag; the running copy notices it at its next check, so a batch already sent
    ''' to the destination still completes.
    ''' </summary>
    Public Sub StopProcessing()
        m_KillFlag = True
    End Sub
    Public Sub Reset()
        m_KillFlag = False
    End Sub

    ''' <summary>
    ''' Builds a fresh worker on each call and clears the kill flag before starting; DoCopyTable
    ''' then runs on the worker thread through ChildDoWork. The completed and progress handlers
    ''' attached here are empty, so callers learn the result through Status, Log and the progress
    ''' messages.
    ''' </summary>
    Public Sub ExecuteAsych()
        m_Worker = New BackgroundWorker
        m_Worker.WorkerReportsProgress = True
        m_Worker.WorkerSupportsCancellation = True
        AddHandler m_Worker.DoWork, AddressOf ChildDoWork
        AddHandler m_Worker.RunWorkerCompleted, AddressOf ChildRunWorkerCompleted
        AddHandler m_Worker.ProgressChanged, AddressOf ChildRunWorkerProgressChanged
        m_KillFlag = False
        m_Worker.RunWorkerAsync()
    End Sub

    Public Sub ChildDoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
        DoCopyTable()
    End Sub
    Public Sub ChildRunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
    End Sub
    Public Sub ChildRunWorkerProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs)
    End Sub

    ''' <summary>
    ''' Stages run in a fixed order: connect, validate, read and convert the schema, drop and
    ''' recreate the destination table, select all source rows, batch the inserts, then create
    ''' indexes and report a final status. Exit Try from any stage jumps to the reader close in
    ''' Finally and still reaches index creation and the status block; the two Exit Sub paths skip
    ''' both.
    ''' </summary>
    Private Sub DoCopyTable()

        Dim FileStructureStr As FileStructureCollection = Nothing
        Dim ConvertedStruct As FileStructureCollection = Nothing
        Dim TableSql As String = ""
        Dim TableDropSql As String = ""
        Dim SelectSql As String = ""
        Dim ConversionInfo As DbFieldConversionInfo
        Dim errmsg As String = ""
        Dim HoldVal As Object
        Dim dr As DbDataReader = Nothing
        Dim Fs As FileStructure = Nothing
        Dim IsFirstCol As Boolean = True
        Dim DelimCharStr As String = ""
        Dim FieldListSQL As String = ""
        Dim DestTableName As String = ""
        Dim InsertSql As New StringBuilder
        Dim InsertSqlTemplate As String = ""
        Dim fieldval As String = ""
        Dim SqlWriteCmd As New StringBuilder
        Dim IsFirstRowTransaction As Boolean = True
        Dim RowsInTransaction As Integer = 0
        Dim TotalRowsWritten As Integer = 0
        Dim RowsAffected As Integer = 0
        Dim Sql As String = ""
        Dim statusmsg As String = ""
        Dim StatementDelim As String = ";"
        Dim IsFirstStatement As Boolean = True
        Dim IndexCreateStmts As New ArrayList
        Dim IsOracleVar As Boolean = False
        Try
            m_Log.Length = 0
            m_Status = StatusTypes.Running

            If m_ParentWorker Is Nothing Then
                RaiseEvent UpdateStatus(m_ProcessId, m_TableName, "Connecting...")
            Else
                m_ParentWorker.ReportProgress(0, New CopyTableProgress(m_ProcessId, "Connecting..."))
            End If

            If m_KillFlag = True Then
                m_Status = StatusTypes.UserStop
                Exit Try
            End If
            If Connect() = False Then
                m_Status = StatusTypes.ErrorStop
                Exit Try
            End If
            If ValidateConnections() = False Then
                m_Status = StatusTypes.ErrorStop
                Exit Try
            End If

            ' Oracle destinations, including OLE DB or ODBC ones whose driver name contains
            ' ORACLE, get each batch wrapped in a BEGIN ... END; block so several INSERT
            ' statements run as one call.
            IsOracleVar = False
            If m_DestConn.ConnectionType = ConnectionTypes.Oracle Then
                IsOracleVar = True
            ElseIf m_DestConn.ConnectionType = ConnectionTypes.Oledb Or m_DestConn.ConnectionType = ConnectionTypes.Odbc Then
                If Not m_DestConn.Driver Is Nothing AndAlso m_DestConn.Driver.ToUpper.Contains("ORACLE") Then IsOracleVar = True
            End If

            AddLog("Connections OK, Running...")

            m_Status = StatusTypes.Running
            If m_ParentWorker Is Nothing Then
                RaiseEvent UpdateStatus(m_ProcessId, m_TableName, "Running...")
            Else
                m_ParentWorker.ReportProgress(0, New CopyTableProgress(m_ProcessId, "Running..."))
            End If
            If m_KillFlag = True Then
                AddLog("STOP request detected. Halting Job.")
                m_Status = StatusTypes.UserStop
                Exit Try
            End If

            AddLog("Source Mapping: " & m_SourceMapping)
            AddLog("Destination Mapping: " & m_DestMapping)

            AddLog("Reading Source Table Schema")
            ' The schema is read using the full source table name, which may be qualified.
            FileStructureStr = m_SourceDBI.GetTableSchema(m_TableName)

            If Not FileStructureStr Is Nothing Then
                AddLog("Original Field Data Types")
                For Each Fs In FileStructureStr
                    AddLog(Fs.SimpleColumnName & " " & Fs.Datatype)
                Next
                AddLog(nl & nl)

                ' Clone Structure and replace data types with destination datatypes
                AddLog("Converting schema to destination data types")
                ' The clone receives the destination types while FileStructureStr keeps the source
                ' types, which are still needed to build the SELECT field list further down.
                ConvertedStruct = FileStructureStr.Clone
                For Each Fs In ConvertedStruct
                    ' Types are trimmed and upper-cased before lookup, so ' varchar' and 'VARCHAR'
                    ' hit the same matrix entry.
                    If Fs.Datatype Is Nothing Then Fs.Datatype = ""
                    Fs.Datatype = Fs.Datatype.ToUpper.Trim
                    ' VARBINARY columns are later read with GetString instead of the generic Item
                    ' value.
                    If Fs.Datatype = "VARBINARY" Then Fs.ConvertFromBinary = True
                    ConversionInfo = m_Matrix.GetConversionInfo(m_SourceMapping, Fs.Datatype, m_DestMapping)
                    AddLog("Conversion on Field: " & Fs.SimpleColumnName & " from " & ConversionInfo.FromFieldType & " to " & ConversionInfo.ToFieldType)
                    nvl(ConversionInfo.ToFieldType)
                    ' A blank target type leaves the source type in place instead of putting an
                    ' empty type into CREATE TABLE.
                    If Not ConversionInfo.ToFieldType.Trim = "" Then Fs.Datatype = ConversionInfo.ToFieldType

                    nvl(ConversionInfo.ToInclDecimals)
                    ' Tri-state rule: 'Y' in any case or padding sets IncludeDecimals, any other
                    ' non-blank value clears it, and a blank value keeps what the cloned column
                    ' already had; for example ' y ' gives True and 'N' gives False.
                    If Not ConversionInfo.ToInclDecimals.Trim = "" Then
                        If ConversionInfo.ToInclDecimals.ToUpper.Trim = "Y" Then
                            Fs.IncludeDecimals = True
                        Else
                            Fs.IncludeDecimals = False
                        End If
                    End If

                    nvl(ConversionInfo.ToInclSizing)
                    ' Same tri-state rule as for decimals, applied to IncludeSizing.
                    If Not ConversionInfo.ToInclSizing.Trim = "" Then
                        If ConversionInfo.ToInclSizing.ToUpper.Trim = "Y" Then
                            Fs.IncludeSizing = True
                        Else
                            Fs.IncludeSizing = False
                        End If
                    End If

                Next

            End If


            ' Setup create table 
            DestTableName = ExtractTableName(m_TableName)

            ' The destination table uses only the last dot-separated part of the source name, so
            ' SALES.DBO.ORDERS is created as ORDERS, without the source qualifiers.
            TableSql = ConvertedStruct.BuildCreateTableStatementAsIs(DestTableName, m_DestConn.ConnectionType, m_Options.DestBeginQuotedIdentifier, m_Options.DestEndQuotedIdentifier, False)
            TableDropSql = "DROP TABLE " & DestTableName

            AddLog("DROP Table Statement: " & TableDropSql)
            AddLog("CREATE Table Statement: " & nl & TableSql)

            If m_KillFlag = True Then
                AddLog("STOP request detected. Halting Job.")
                m_Status = StatusTypes.UserStop
                Exit Try
            End If

            Try
                errmsg = ""
                ' Dropping is best effort: an error, such as the table not existing yet, is logged
                ' and the job goes on to the create step.
                m_DestDBI.RunNonQuery(m_DestDB, TableDropSql, m_Options.SQLTimeoutSeconds, errmsg)
                nvl(errmsg)
                If Not errmsg.Trim = "" Then
                    AddLog("ERROR: Attempting to Drop Table: " & errmsg)
                    AddLog("Non-Fatal Error - Continuing...")
                End If
            Catch ex As Exception
                AddLog("ERROR: Attempting to Drop Table: " & ex.Message)
                AddLog("Non-Fatal Error - Continuing...")
            End Try

            If m_KillFlag = True Then
                AddLog("STOP request detected. Halting Job.")
                m_Status = StatusTypes.UserStop
                Exit Try
            End If

            Try
                errmsg = ""
                ' Unlike the drop, a create failure is fatal; it sets ErrorStop here so the check
                ' below ends the job.
                m_DestDBI.RunNonQuery(m_DestDB, TableSql, m_Options.SQLTimeoutSeconds, errmsg)
                nvl(errmsg)
                If Not errmsg.Trim = "" Then
                    AddLog("ERROR: Attempting to Create Table: " & errmsg)
                    AddLog("Fatal Error - Stopping Job.")
                    m_Status = StatusTypes.ErrorStop
                End If
            Catch ex As Exception
                AddLog("ERROR: Attempting to Create Table: " & ex.Message)
                AddLog("Fatal Error - Stopping Job.")
                m_Status = StatusTypes.ErrorStop
            End Try

            If m_Status = StatusTypes.ErrorStop Then
                If m_ParentWorker Is Nothing Then
                    RaiseEvent UpdateStatus(m_ProcessId, m_TableName, "CREATE TABLE Error - review log")
                Else
                    m_ParentWorker.ReportProgress(0, New CopyTableProgress(m_ProcessId, "CREATE TABLE Error - see log"))
                End If
                ' Leaves the method at once after closing both connections. The Finally below still
                ' closes the reader, but index creation and the final status block are not reached.
                Cleanup()
                Exit Sub
            End If

            ' Read source data ..

            ' Setup counters 
            TotalRowsWritten = 0
            RowsInTransaction = 0
            IsFirstRowTransaction = True
            InsertSqlTemplate = ""
            Sql = ""
            SqlWriteCmd.Length = 0
            IsFirstCol = True
            DelimCharStr = ""
            ' The template is the INSERT prefix with the column list shared by every row; newlines
            ' are flattened so each batched statement stays on one line.
            InsertSqlTemplate = ConvertedStruct.BuildInsertStatementTemplate(DestTableName, m_DestConn.ConnectionType, m_Options.DestBeginQuotedIdentifier, m_Options.DestEndQuotedIdentifier, False)
            InsertSqlTemplate = InsertSqlTemplate.Replace(nl, " ")

            If m_KillFlag = True Then
                AddLog("STOP request detected. Halting Job.")
                m_Status = StatusTypes.UserStop
                Exit Try
            End If
            ' Create Source SQL
            FieldListSQL = FileStructureStr.GetFieldListForSQL(m_SourceConn.ConnectionType, m_Options.SourceBeginQuotedIdentifier, m_Options.SourceEndQuotedIdentifier, False)
            If FieldListSQL Is Nothing Then FieldListSQL = "*"
            If FieldListSQL.Trim = "" Then FieldListSQL = "*"
            ' Keeps the select list in the same case as the upper-cased names passed to dr.Item in
            ' the row loop.
            If Not FieldListSQL = "*" Then
                FieldListSQL = FieldListSQL.ToUpper
            End If
            ' The FROM clause keeps the full source name, unlike the destination table.
            SelectSql = "SELECT " & FieldListSQL & " FROM " & m_TableName
            AddLog("Running Source SQL Statement")
            AddLog(nl & SelectSql)
            ' Errors come back through errmsg rather than as an exception; errmsg is still empty
            ' here, because a non-empty create error already ended the job.
            dr = m_SourceDBI.RunQueryGetReader(SelectSql, m_Options.SQLTimeoutSeconds, errmsg)

            nvl(errmsg)
            If Not errmsg.Trim = "" Then
                AddLog("ERROR: Fatal SQL SELECT Error: " & errmsg)
                m_Status = StatusTypes.ErrorStop
                If Not dr Is Nothing Then
                    dr.Close()
                    dr = Nothing
                End If
                Cleanup()
                Exit Sub
            End If
            AddLog("SQL SELECT has returned")
            AddLog("Beginning Write Process")

            ' Start loading data
            While dr.Read
                ' A stop request here leaves the rows already buffered in InsertSql unwritten.
                If m_KillFlag = True Then
                    AddLog("STOP request detected. Halting Job.")
                    m_Status = StatusTypes.UserStop
                    Exit Try
                End If

                ' For each desired record, loop through the fields, convert the data and write the insert SQL
                IsFirstCol = True
                DelimCharStr = ""
                SqlWriteCmd.Length = 0

                For Each Fs In ConvertedStruct
                    If IsFirstCol = True Then
                        IsFirstCol = False
                        DelimCharStr = ""
                    Else
                        DelimCharStr = ", "
                    End If

                    ' DBNull values leave HoldVal as Nothing, which is written as the bare keyword
                    ' NULL.
                    HoldVal = Nothing
                    If Fs.ConvertFromBinary = False Then
                        If IsDBNull(dr.Item(Fs.SimpleColumnName.ToUpper)) = False Then
                            HoldVal = dr.Item(Fs.SimpleColumnName.ToUpper)
                        End If
                    Else
                        If Not IsDBNull(dr.Item(Fs.SimpleColumnName.ToUpper)) Then
                            ' Ordinal is treated as one-based here, because GetString takes the
                            ' reader's zero-based index; the other columns are fetched by name.
                            HoldVal = dr.GetString(Fs.Ordinal - 1)
                        End If
                    End If


                    If HoldVal Is Nothing Then
                        fieldval = "NULL"
                    Else
                        ' PrepForSQL turns the value into SQL text for the destination, given its
                        ' connection type and the connection's DefaultDateFormat.
                        fieldval = Fs.PrepForSQL(HoldVal, m_DestConn.ConnectionType, m_DestConn.DefaultDateFormat)
                    End If
                    SqlWriteCmd.Append(DelimCharStr)
                    SqlWriteCmd.Append(fieldval)

                Next

                '...next work on the destination VALUES portion of the sql statement

                If m_DestConn.ConnectionType = ConnectionTypes.MySQL Then
                    ' Special Condition for MYSQL Multirow Insert Syntax (Ability to insert multiple rows in one Insert)
                    If IsFirstRowTransaction Then
                        ' The first row of a MySQL batch opens one multi-row INSERT and later rows
                        ' append '(...),' groups; with three rows per batch the buffer reads
                        ' INSERT ... VALUES(a),(b),(c), before the trailing comma is cut at flush
                        ' time.
                        IsFirstRowTransaction = False
                        InsertSql.Append(InsertSqlTemplate & " VALUES(" & SqlWriteCmd.ToString & "),")
                        ' Only the first row of the whole run is logged as a sample;
                        ' IsFirstStatement is never set back to True.
                        If IsFirstStatement Then
                            IsFirstStatement = False
                            AddLog("SQL INSERT SAMPLE: " & InsertSqlTemplate & " VALUES(" & SqlWriteCmd.ToString & ")")
                        End If
                    Else
                        InsertSql.Append("(" & SqlWriteCmd.ToString & "),")
                    End If
                Else
                    ' Other destinations get one full INSERT per row joined by semicolons, e.g.
                    ' INSERT ... VALUES(a);INSERT ... VALUES(b);, all sent together as one
                    ' command.
                    InsertSql.Append(InsertSqlTemplate & " VALUES(" & SqlWriteCmd.ToString & ")")
                    InsertSql.Append(StatementDelim)
                    If IsFirstStatement Then
                        IsFirstStatement = False
                        AddLog("SQL INSERT SAMPLE: " & InsertSqlTemplate & " VALUES(" & SqlWriteCmd.ToString & ")" & StatementDelim)
                    End If
                End If

                SqlWriteCmd.Length = 0
                RowsInTransaction += 1
                TotalRowsWritten += 1

                ' Batch flush: with RowsPerTransaction at 100, rows 100, 200 and so on trigger a
                ' write, and whatever follows the last full batch is written after the loop.
                If RowsInTransaction >= RowsPerTransaction Then
                    ' Write Transaction
                    ' Push into the database, clear SQL string builder

                    ' Check for STOP Flag
                    If m_KillFlag = True Then
                        AddLog("STOP request detected. Halting Job.")
                        m_Status = StatusTypes.UserStop
                        Exit Try
                    End If

                    RowsInTransaction = 0
                    IsFirstRowTransaction = True
                    Sql = InsertSql.ToString
                    InsertSql.Length = 0
                    ' Strips the trailing comma that only MySQL batches leave; the buffer cannot
                    ' be empty here because a row was just appended.
                    If Sql.Chars(Sql.Length - 1) = "," Then
                        Sql = Sql.Substring(0, Sql.Length - 1)
                    End If
                    If IsOracleVar Then Sql = "BEGIN " & Sql & " END;"

                    ' RowsAffected is only logged; the running total comes from TotalRowsWritten,
                    ' which counts rows as they are buffered.
                    RowsAffected = m_DestDBI.RunNonQuery(m_DestDB, Sql, m_Options.SQLTimeoutSeconds, errmsg)

                    nvl(errmsg)
                    ' A write error ends the job as ErrorStop and dumps the whole failed batch to
                    ' the log; batches written before it stay in the destination.
                    If Not errmsg.Trim = "" Then
                        AddLog("ERROR: Fatal SQL Write Error: ")
                        AddLog(errmsg)
                        AddLog("SQL DUMP: " & nl & Sql)
                        m_Status = StatusTypes.ErrorStop
                        Exit Try
                    End If
                    ' Per-batch counts are logged only when batches hold more than one row, so a
                    ' single-row run does not log every insert.
                    If m_Options.RowsPerTransaction > 1 Then AddLog("SQL INSERT Rows Affected / Total Rows: " & RowsAffected.ToString & " / " & TotalRowsWritten.ToString)
                    Sql = ""

                    ' STANDARD PROGRESS UPDATE MESSAGE & EVENT
                    If m_ParentWorker Is Nothing Then
                        RaiseEvent UpdateStatus(m_ProcessId, m_TableName, TotalRowsWritten.ToString & " written")
                    Else
                        m_ParentWorker.ReportProgress(0, New CopyTableProgress(m_ProcessId, TotalRowsWritten.ToString & " written"))
                    End If

                End If

            End While

            ' Write any remaining insert sql in the buffer
            Sql = InsertSql.ToString
            InsertSql.Length = 0
            ' Flushes the partial last batch; when the source is empty or the row count is an
            ' exact multiple of RowsPerTransaction, the buffer is empty and nothing is sent.
            If Not Sql Is Nothing AndAlso Not Sql.Trim = "" Then
                If Sql.Chars(Sql.Length - 1) = "," Then Sql = Sql.Substring(0, Sql.Length - 1)
                If IsOracleVar Then Sql = "BEGIN " & Sql & " END;"
                RowsAffected = m_DestDBI.RunNonQuery(m_DestDB, Sql, m_Options.SQLTimeoutSeconds, errmsg)

                nvl(errmsg)
                If Not errmsg.Trim = "" Then
                    AddLog("ERROR: Fatal SQL Write Error: ")
                    AddLog(errmsg)
                    AddLog("SQL DUMP: " & nl & Sql)
                    m_Status = StatusTypes.ErrorStop

                    Exit Try
                End If

                If m_Options.RowsPerTransaction > 1 Then AddLog("SQL INSERT Rows Affected / Total Rows: " & RowsAffected.ToString & " / " & TotalRowsWritten.ToString)
                Sql = ""
                If m_ParentWorker Is Nothing Then
                    RaiseEvent UpdateStatus(m_ProcessId, m_TableName, TotalRowsWritten.ToString & " written")
                Else
                    m_ParentWorker.ReportProgress(0, New CopyTableProgress(m_ProcessId, TotalRowsWritten.ToString & " written"))
                End If
            End If
            ' Reached only when every row was read without a stop or an error.
            AddLog("TOTAL ROWS: " & TotalRowsWritten.ToString)


        Catch ex As Exception
            ' Any unexpected exception, including one from schema conversion or reader access,
            ' becomes ErrorStop; execution then goes on to the index and status steps below.
            AddLog("ERROR: DoCopyTable() EXCEPTION: " & nl & ex.Message)
            m_Status = StatusTypes.ErrorStop
        Finally
            ' Closes the reader on every exit from the Try, so index creation and Cleanup never
            ' run while it is still open.
            If Not dr Is Nothing Then
                dr.Close()
                dr = Nothing
            End If
        End Try


        ' If Options Selected to create indexes, then get index list and run index statements
        If m_Options.CreateIndexes AndAlso Not m_SourceDBI Is Nothing AndAlso Not m_SourceDB Is Nothing Then
            IndexCreateStmts = m_SourceDBI.GetCreateIndexStatements(m_TableName)
            If Not IndexCreateStmts Is Nothing Then
                If m_ParentWorker Is Nothing Then
                    RaiseEvent UpdateStatus(m_ProcessId, m_TableName, TotalRowsWritten.ToString & " written - Creating Indexes...")
                Else
                    m_ParentWorker.ReportProgress(0, New CopyTableProgress(m_ProcessId, TotalRowsWritten.ToString & " written - Creating Indexes..."))
                End If
                Sql = ""
                ' Sql is reused as the loop variable, so each element of the list is taken as a
                ' String statement.
                For Each Sql In IndexCreateStmts
                    Try
                        AddLog("CREATING INDEX: " & Sql)
                        m_DestDBI.RunNonQuery(m_DestDB, Sql, m_Options.SQLTimeoutSeconds, errmsg)
                        nvl(errmsg)
                        If Not errmsg.Trim = "" Then
                            AddLog("ERROR: Creating Index: " & errmsg)
                        End If
                    Catch ex As Exception
                        AddLog("ERROR EXCEPTION on Creating Index: " & ex.Message)
                    End Try
                Next
            End If
        End If

        ' Ensure fatal errors are being written and logged and output status properly
        ' IF status is not one of the stops then ...
        ' if the stopped - exit
        ' if errors or not finished - output errors in job log
        Try
            ' NotStarted and Running both mean that no stop was recorded, so they become Finished;
            ' ErrorStop and UserStop are kept as they are.
            Select Case m_Status
                Case StatusTypes.ErrorStop
                    statusmsg = "Errors occurred"
                Case StatusTypes.NotStarted, StatusTypes.Running
                    m_Status = StatusTypes.Finished
                    statusmsg = "Finished"
                Case StatusTypes.UserStop
                    statusmsg = "Stopped"
                Case StatusTypes.Finished
                    m_Status = StatusTypes.Finished
                    statusmsg = "Finished"
            End Select

            AddLog("Copy Job Completed, Final Status: " & statusmsg)
            ' The final message carries the row count, for example '250 written: Stopped'.
            If m_ParentWorker Is Nothing Then
                RaiseEvent UpdateStatus(m_ProcessId, m_TableName, TotalRowsWritten.ToString & " written: " & statusmsg)
            Else
                m_ParentWorker.ReportProgress(0, New CopyTableProgress(m_ProcessId, TotalRowsWritten.ToString & " written: " & statusmsg))
            End If
        Catch ex As Exception

        Finally
            ' Cleanup runs last on every path that reaches this block, even if reporting throws.
            Cleanup()
        End Try

    End Sub

    ''' <summary>
    ''' Each entry is prefixed with the local short date and long time and ends with CRLF.
    ''' </summary>
    Public Sub AddLog(ByVal msg As String)
        m_Log.Append(Now.ToShortDateString)
        m_Log.Append(" ")
        m_Log.Append(Now.ToLongTimeString)
        m_Log.Append(": ")
        m_Log.Append(msg)
        m_Log.Append(nl)
    End Sub

    ''' <summary>
    ''' The source is checked before the destination, and the first problem is logged and returns
    ''' False; a connection counts as usable when it is Open or Connecting.
    ''' </summary>
    Private Function ValidateConnections() As Boolean
        Dim status As Boolean = True
        AddLog("Validating Connections")
        If m_SourceDB Is Nothing Then
            AddLog("Source connection is null.  Please configure and connect to the data source first")
            Return False
        End If
        If m_DestDB Is Nothing Then
            AddLog("Destination connection is null.  Please configure and connect to the data source first")
            Return False
        End If

        If Not m_SourceDB.State = ConnectionState.Open And Not m_SourceDB.State = ConnectionState.Connecting Then
            AddLog("Source connection not established.  Please connect first.  Current State = " & m_SourceDB.State.ToString)
            Return False
        End If

        If Not m_DestDB.State = ConnectionState.Open And Not m_DestDB.State = ConnectionState.Connecting Then
            AddLog("Destination connection not established.  Please connect first.  Current State = " & m_DestDB.State.ToString)
            Return False
        End If

        Return status
    End Function

    ''' <summary>
    ''' ByRef lets callers turn a Nothing string into an empty one in place, so the Trim calls that
    ''' follow do not throw.
    ''' </summary>
    Public Sub nvl(ByRef str As String)
        If str Is Nothing Then str = ""
    End Sub

    ''' <summary>
    ''' Returns the last dot-separated part of a name. Empty parts are dropped, so 'db..tbl' and
    ''' 'tbl.' both give 'tbl'; a name without a dot comes back unchanged, and Nothing gives an
    ''' empty string. A lone '.' makes the index lookup throw, which is swallowed, so the input is
    ''' returned as it is.
    ''' </summary>
    Public Function ExtractTableName(ByVal CanonicalTableName As String) As String
        Dim DbNameStr As String = CanonicalTableName
        Dim DbNameArray() As String
        Dim DbArrayIndex As Integer
        Dim DelimCharArray() As Char = {"."c}
        DbArrayIndex = 0

        Try
            If CanonicalTableName Is Nothing Then Return ""


            If InStr(CanonicalTableName, ".") > 0 Then
                DbNameArray = CanonicalTableName.Split(DelimCharArray, StringSplitOptions.RemoveEmptyEntries)
                DbArrayIndex = DbNameArray.GetUpperBound(0)
                DbNameStr = DbNameArray(DbArrayIndex)
            End If
        Catch Ex As Exception
        End Try
        Return DbNameStr

    End Function
    '===== class end ===================================================================================================
End Class
