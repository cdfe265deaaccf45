' Creates and maintains the database tables of one forecast, named by prefixing the definition's
' Id (for example Id "F1" gives F1_FORECAST and F1_HISTORY). The constructor opens two connections
' from the same connection object and a sequence generator, then ensures the supporting tables
' exist. The build methods return quietly when no definition is set and throw when the writer
' connection is closed. Otherwise they record each step in the Log string and show SQL errors in a
' message box instead of rethrowing. CleanUp releases the connections and the sequence generator.
Imports BrasaZa
Imports BrasaZa.DatabaseClasses
Imports NorteVo.Globals
Imports VIS
Imports QueryDesigner.CommonFunctions
Imports VISUtils.VISUtils

Partial Public Class ForecastGeneratorRw

#Region " Constants "
    Public Const MODEL_LOG_SIZE As Integer = 2048
    Public Const ROWS_PER_TRANS_DEFAULT As Integer = 500
    Public Const HISTORY_NAME As String = "History"
    Public Const FORECAST_NAME As String = "Forecast"
    Public Const EVENT_NAME As String = "Event"
    ''' <summary>
    ''' The Name properties below return these constants unchanged, so the constant and the property
    ''' always give the same text.
    ''' </summary>
    Public Const OPTIMISTIC_NAME As String = "Optimistic Forecast"
    Public Const PESSIMISTIC_NAME As String = "Pessimistic Forecast"
#End Region

#Region " Class Level Vars "
    ''' <summary>
    ''' May be Nothing while bootstrapping; every build method in this file exits at once in that
    ''' case, before checking the connection.
    ''' </summary>
    Private Def As ForecastDefinition
    Private m_ConnObject As ConnectionObject

    ''' <summary>
    ''' Every CREATE and DROP statement in this file runs on this instance, passing ForecastDB as
    ''' the connection.
    ''' </summary>
    Public ForecastDBI As BrasaZa.DatabaseClasses.DBInstance
    Private ForecastDB As System.Data.Common.DbConnection

    ''' <summary>
    ''' A second, independent connection built from the same connect string; in this file it is only
    ''' opened in the constructor and closed in CleanUp.
    ''' </summary>
    Private ForecastDBIReader As BrasaZa.DatabaseClasses.DBInstance
    Private ForecastDBReader As System.Data.Common.DbConnection

    Public Sequence As SequenceGeneratorDB

    Private m_UserName As String

    ''' <summary>
    ''' Each method appends to this text and closes its entry with a dashed separator line; nothing
    ''' in this file clears it.
    ''' </summary>
    Public Log As String = ""
    Const mNL As String = ControlChars.NewLine

    Private tempSb As New System.Text.StringBuilder
#End Region

#Region " Events "
    Public Event ProgressEvent As ProgressEventEventHandler
    Public Event ShowCursor As ShowCursorEventHandler
#End Region

#Region " Properties "
    Public ReadOnly Property HistoryName() As String
        Get
            Return HISTORY_NAME
        End Get
    End Property
    Public ReadOnly Property ForecastName() As String
        Get
            Return FORECAST_NAME
        End Get
    End Property
    Public ReadOnly Property EventName() As String
        Get
            Return EVENT_NAME
        End Get
    End Property
    Public ReadOnly Property OptimisticName() As String
        Get
            Return OPTIMISTIC_NAME
        End Get
    End Property
    Public ReadOnly Property PessimisticName() As String
        Get
            Return PESSIMISTIC_NAME
        End Get
    End Property

    Public Property UserName() As String
        Get
            Return m_UserName
        End Get
        Set(ByVal Value As String)
            m_UserName = Value
        End Set
    End Property

    Public ReadOnly Property ForecastDefinition() As ForecastDefinition
        Get
            Return Def
        End Get
    End Property

#End Region

#Region " Constructors "
    Public Sub New(ByVal Definition As ForecastDefinition, ByVal ForecastDbConnObj As ConnectionObject, ByVal CurrentUserName As String)

        Def = Definition
        Me.m_ConnObject = ForecastDbConnObj
        m_UserName = CurrentUserName

        ' Both connections are opened before any table work, so the rebuild calls below run
        ' against an open database.
        ForecastDBI = New BrasaZa.DatabaseClasses.DBInstance(m_ConnObject.BuildConnectString, m_ConnObject.ConnectionType)
        ForecastDBI.Connect()
        ForecastDB = ForecastDBI.DBConnectionObject

        ForecastDBIReader = New BrasaZa.DatabaseClasses.DBInstance(m_ConnObject.BuildConnectString, m_ConnObject.ConnectionType)
        ForecastDBIReader.Connect()
        ForecastDBReader = ForecastDBIReader.DBConnectionObject

        ' With a definition, the sequence is namespaced by Id, e.g. "F1" gives "F1_SEQUENCE", and
        ' the per-forecast models and model log tables are checked.
        If Not Def Is Nothing Then
            'use the forecast Id namespace the sequence db obj
            Sequence = New SequenceGeneratorDB(m_ConnObject, Def.Id & "_SEQUENCE")
            Sequence.Connect()
            RebuildModelsTable(False)
            RebuildModelLogTable(False)
        Else
            'bootstrapping/create - use default name for sequence
            Sequence = New SequenceGeneratorDB(m_ConnObject, "FCST_SEQUENCE")
            Sequence.Connect()
        End If

        ' Runs in both branches, so the event types table is handled even without a forecast
        ' definition.
        RebuildEventTypesTable(False)
    End Sub

    'Cleaning up for just the next time Me gets new'ed up.
    'Docs say garbage collector cleans up the dbinstance obj and 
    'the DBs.  But the accompanying sequence gens do not get
    'GCed.  May want to call this from the form thats using 
    'Me's vars when closing down. Otherwise,the forecast db will
    'be locked until user exist desktop possibly.
    Public Sub CleanUp()
        ' Releases the writer, then the reader, then the sequence, setting each to Nothing so a
        ' repeat call skips it. Any exception is swallowed, and the steps after the failing one
        ' are skipped.
        Try
            If Not ForecastDBI Is Nothing Then
                ForecastDBI.Close()
                ForecastDBI = Nothing
            End If
            If Not ForecastDBIReader Is Nothing Then
                ForecastDBIReader.Close()
                ForecastDBIReader = Nothing
            End If
            If Not Sequence Is Nothing Then
                Sequence.Cleanup()
                Sequence = Nothing
            End If
        Catch ex As Exception
        End Try

    End Sub
#End Region

#Region " Public Methods - Build/Global "
    ''' <summary>
    ''' Creates a group-field index and a RECORD_ID index on each of the HISTORY, FORECAST, EVENTS,
    ''' MODELS and UPLOW_FORECAST tables, plus a type index on UPLOW_FORECAST. Every CREATE sits in
    ''' its own Try, so a failure on one index does not stop the others.
    ''' </summary>
    Public Sub VerifyAllIndexes()
        Dim cmd As String, errMsg As String
        errMsg = ""

        If Def Is Nothing Then Exit Sub

        ' Unlike SQL failures, a closed database is raised to the caller as an exception, not
        ' shown in a message box.
        If Not IsForecastDatabaseOpen() Then
            Log &= ControlChars.NewLine & "Forecast database is not open in VerifyAllIndexes()" & ControlChars.NewLine
            Throw New Exception("Forecast database is not open")
        End If

        Try
            'Add indexes.  If they already exist, this will bomb and we just relax.
            '
            'History....
            Try
                ' The string from GetGroupFieldsForSQL goes inside the parentheses as the indexed
                ' column list; e.g. Id "F1" yields CREATE INDEX F1_HISTORY_GRP_IDX ON
                ' F1_HISTORY(...).
                cmd = "CREATE INDEX " & Def.Id & "_HISTORY_GRP_IDX ON " & Def.Id & "_HISTORY(" & GetGroupFieldsForSQL() & ")"
                ' errMsg is shared by all the statements here and is not read afterwards, so SQL
                ' errors from these calls leave no trace in Log.
                ForecastDBI.RunNonQuery(ForecastDB, cmd, 30, errMsg)
            Catch ex As Exception
            End Try

            Try
                cmd = "CREATE INDEX " & Def.Id & "_HISTORY_ID_IDX ON " & Def.Id & "_HISTORY(RECORD_ID)"
                ForecastDBI.RunNonQuery(ForecastDB, cmd, 30, errMsg)
            Catch ex As Exception
            End Try

            'Forecast....
            Try
                cmd = "CREATE INDEX " & Def.Id & "_FORECAST_GRP_IDX ON " & Def.Id & "_FORECAST(" & GetGroupFieldsForSQL() & ")"
                ForecastDBI.RunNonQuery(ForecastDB, cmd, 30, errMsg)
            Catch ex As Exception
            End Try

            Try
                cmd = "CREATE INDEX " & Def.Id & "_FORECAST_ID_IDX ON " & Def.Id & "_FORECAST(RECORD_ID)"
                ForecastDBI.RunNonQuery(ForecastDB, cmd, 30, errMsg)
            Catch ex As Exception
            End Try

            'Events...
            Try
                cmd = "CREATE INDEX " & Def.Id & "_EVENTS_GRP_IDX ON " & Def.Id & "_EVENTS(" & GetGroupFieldsForSQL() & ")"
                ForecastDBI.RunNonQuery(ForecastDB, cmd, 30, errMsg)
            Catch ex As Exception
            End Try

            Try
                cmd = "CREATE INDEX " & Def.Id & "_EVENTS_ID_IDX ON " & Def.Id & "_EVENTS(RECORD_ID)"
                ForecastDBI.RunNonQuery(ForecastDB, cmd, 30, errMsg)
            Catch ex As Exception
            End Try

            'Models...
            Try
                cmd = "CREATE INDEX " & Def.Id & "_MODELS_GRP_IDX ON " & Def.Id & "_MODELS(" & GetGroupFieldsForSQL() & ")"
                ForecastDBI.RunNonQuery(ForecastDB, cmd, 30, errMsg)
            Catch ex As Exception
            End Try

            Try
                cmd = "CREATE INDEX " & Def.Id & "_MODELS_ID_IDX ON " & Def.Id & "_MODELS(RECORD_ID)"
                ForecastDBI.RunNonQuery(ForecastDB, cmd, 30, errMsg)
            Catch ex As Exception
            End Try

            'Up/Low Forecast...
            Try
                cmd = "CREATE INDEX " & Def.Id & "_UPLOW_FCST_GRP_IDX ON " & Def.Id & "_UPLOW_FORECAST(" & GetGroupFieldsForSQL() & ")"
                ForecastDBI.RunNonQuery(ForecastDB, cmd, 30, errMsg)
            Catch ex As Exception
            End Try

            Try
                cmd = "CREATE INDEX " & Def.Id & "_UPLOW_FCST_ID_IDX ON " & Def.Id & "_UPLOW_FORECAST(RECORD_ID)"
                ForecastDBI.RunNonQuery(ForecastDB, cmd, 30, errMsg)
            Catch ex As Exception
            End Try

            ' UPLOW_FORECAST is the only table here that gets a third index, on FCST_TYPE_KEY.
            Try
                cmd = "CREATE INDEX " & Def.Id & "_UPLOW_FCST_TYPE_IDX ON " & Def.Id & "_UPLOW_FORECAST(FCST_TYPE_KEY)"
                ForecastDBI.RunNonQuery(ForecastDB, cmd, 30, errMsg)
            Catch ex As Exception
            End Try

        Catch ex As Exception
            Log &= ControlChars.NewLine & "Exception in VerifyAllIndexes()" & ControlChars.NewLine & "     " & ex.Message
            bsMessageBox(ex.Message, , , "Error")
        End Try
        ' The separator is appended whether the indexes were created or not.
        Log &= ControlChars.NewLine & "----------------------------------------------------------" & ControlChars.NewLine
    End Sub

    ''' <summary>
    ''' ForceRebuild only matters when the table already exists: True drops it and builds a fresh
    ''' empty one. False leaves it untouched. A missing table is always built.
    ''' </summary>
    Public Sub RebuildForecastTable(ByVal ForceRebuild As Boolean)
        Dim cmd As String, errMsg As String
        errMsg = ""

        If Def Is Nothing Then Exit Sub

        If Not IsForecastDatabaseOpen() Then
            Log &= ControlChars.NewLine & "Forecast database is not open in RebuildForecastTable()" & ControlChars.NewLine
            Throw New Exception("Forecast database is not open")
        End If

        Try
            If ForecastDBI.DoesTableExist(Def.Id & "_FORECAST") Then
                ' Jumps to the label at the end of the Try, skipping the drop, so the existing
                ' table and its data stay as they are.
                If ForceRebuild = False Then GoTo JustVerifyIndexes
                cmd = "DROP TABLE " & Def.Id & "_FORECAST"
                Log &= ControlChars.NewLine & "Executing: " & cmd & " in RebuildForecastTable()" & ControlChars.NewLine
                ' errMsg is read after the call: a non-blank message means the drop failed, so the
                ' error is logged and shown and no new table is built.
                ForecastDBI.RunNonQuery(ForecastDB, cmd, 30, errMsg)
                ' Guards against a Nothing message before Trim is called.
                If errMsg Is Nothing Then errMsg = ""
                If errMsg.Trim <> "" Then
                    Log &= ControlChars.NewLine & "[RebuildForecastTable]: " & errMsg
                    bsMessageBox(errMsg, , , "Errors")
                Else
                    ' Built only after a clean drop, so a failed drop never leads to a second
                    ' CREATE on an existing table.
                    BuildForecastTable() 'Let's just build an empty table
                End If
            Else
                BuildForecastTable()
            End If

JustVerifyIndexes:
        Catch ex As Exception
            Log &= ControlChars.NewLine & "Exception in RebuildForecastTable: " & ControlChars.NewLine & ex.Message & mNL
            bsMessageBox(ex.Message, , , "Error")
        End Try
        Log &= ControlChars.NewLine & "----------------------------------------------------------" & ControlChars.NewLine
    End Sub
    ''' <summary>
    ''' Removes the forecast table only if it exists; a missing table just logs the separator line.
    ''' </summary>
    Public Sub DropForecastTable()
        Dim cmd As String, errMsg As String
        errMsg = ""

        If Def Is Nothing Then Exit Sub

        ' The same closed-connection rule as the other build methods: the exception goes to the
        ' caller.
        If Not IsForecastDatabaseOpen() Then
            Log &= ControlChars.NewLine & "Forecast database is not open in DropForecastTable()" & ControlChars.NewLine
            Throw New Exception("Forecast database is not open")
        End If

        Try
            If ForecastDBI.DoesTableExist(Def.Id & "_FORECAST") Then
                cmd = "DROP TABLE " & Def.Id & "_FORECAST"
                Log &= ControlChars.NewLine & "Executing: " & cmd & " in DropForecastTable()" & ControlChars.NewLine
                ForecastDBI.RunNonQuery(ForecastDB, cmd, 30, errMsg)
                ' A blank or Nothing message means the drop succeeded and nothing more is logged.
                If errMsg Is Nothing Then errMsg = ""
                If errMsg.Trim <> "" Then
                    Log &= ControlChars.NewLine & "[DropForecastTable]: " & errMsg
                    bsMessageBox(errMsg, , , "Errors")
                End If
            End If
        Catch ex As Exception
            Log &= ControlChars.NewLine & "Exception in DropForecastTable: " & ControlChars.NewLine & ex.Message & mNL
            bsMessageBox(ex.Message, , , "Error")
        End Try
        Log &= ControlChars.NewLine & "----------------------------------------------------------" & ControlChars.NewLine
    End Sub

#End Region

End Class
