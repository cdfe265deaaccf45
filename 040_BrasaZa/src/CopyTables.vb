' Copies each table in a list from a source connection to a destination connection by running one
' CopyTable job per table on a background worker, with at most a capped number running at once.
' The constructor loads the type-mapping file and builds a status table whose key 1..n matches
' each job's process id. ExecuteAsych starts the worker, and CoreDoWork launches, throttles and
' polls the jobs once a second until none is Running or NotStarted. Progress reports update the
' matching status row under a lock, and on completion each job's log is appended to LastRunLog
' before CompletedEvent is raised.
Imports System.ComponentModel
Imports BrasaZa.DatabaseClasses
Imports System.Threading
Public Class CopyTables

    Private m_SourceConn As ConnectionObject
    Private m_DestConn As ConnectionObject
    Private m_SourceMapping As String
    Private m_DestMapping As String
    Private m_TableList As ArrayList
    Private m_StatusTable As DataTable
    Private m_Matrix As DatabaseTypesMatrix
    Private nl As String = ControlChars.NewLine
    Private m_CoreBackgroundWorker As System.ComponentModel.BackgroundWorker = Nothing
    Private m_ProcessArray As ArrayList = Nothing
    ''' <summary>
    ''' Read by the polling loop on every pass. It stays set until Reset is called, so a later run
    ''' would begin stopping at once.
    ''' </summary>
    Private m_KillFlag As Boolean = False
    ''' <summary>
    ''' Built in two stages: CoreDoWork writes the start and end times, then the completion handler
    ''' appends each table's log.
    ''' </summary>
    Private m_LastRunLog As String
    Private m_Options As CopyTablesOptions

    Public Event CompletedEvent(ByVal sender As Object)

    Public Sub New(ByVal SourceConn As ConnectionObject, ByVal DestConn As ConnectionObject, ByVal SourceMappingDbName As String, ByVal DestMappingDbName As String, ByVal TableList As ArrayList, ByVal Options As CopyTablesOptions)
        m_SourceConn = SourceConn
        m_DestConn = DestConn
        m_TableList = TableList
        m_SourceMapping = SourceMappingDbName
        m_DestMapping = DestMappingDbName
        m_LastRunLog = ""
        m_Options = Options
        If m_Options Is Nothing Then m_Options = New CopyTablesOptions

        ReadDataTypeMatrix()
        CreateStatusTable()

        ' Access and Excel connections are handled as generic Oledb connections. The
        ' ConnectionType of the stored connection object is reassigned here.
        If m_SourceConn.ConnectionType = ConnectionTypes.Access Or m_SourceConn.ConnectionType = ConnectionTypes.Excel Then
            m_SourceConn.ConnectionType = ConnectionTypes.Oledb
        End If

        If m_DestConn.ConnectionType = ConnectionTypes.Access Or m_DestConn.ConnectionType = ConnectionTypes.Excel Then
            m_DestConn.ConnectionType = ConnectionTypes.Oledb
        End If
    End Sub


    Public Property Options() As CopyTablesOptions
        Get
            Return m_Options
        End Get
        Set(ByVal Value As CopyTablesOptions)
            m_Options = Value
        End Set
    End Property

    Public Property StatusTable() As DataTable
        Get
            Return m_StatusTable
        End Get
        Set(ByVal Value As DataTable)
            '-- if someone is accessing this property while the background worker
            '-- is running, then this code will block them until the worker has
            '-- made his update.
            SyncLock m_StatusTable
                ' The lock is on the table being replaced, which is the same object the progress
                ' handler locks, so a swap waits for any row update in progress.
                m_StatusTable = Value
            End SyncLock
        End Set
    End Property
    Public ReadOnly Property LastRunLog()
        Get
            Return m_LastRunLog
        End Get
    End Property
    ''' <summary>
    ''' Creates a fresh worker on each call and wires its handlers. The same worker is handed to
    ''' every CopyTable so that each job's progress reaches CoreRunWorkerProgressChanged.
    ''' </summary>
    Public Sub ExecuteAsych()
        m_CoreBackgroundWorker = New System.ComponentModel.BackgroundWorker
        m_CoreBackgroundWorker.WorkerReportsProgress = True
        m_CoreBackgroundWorker.WorkerSupportsCancellation = True

        AddHandler m_CoreBackgroundWorker.DoWork, New System.ComponentModel.DoWorkEventHandler(AddressOf CoreDoWork)
        AddHandler m_CoreBackgroundWorker.RunWorkerCompleted, New System.ComponentModel.RunWorkerCompletedEventHandler(AddressOf CoreRunWorkerCompleted)
        AddHandler m_CoreBackgroundWorker.ProgressChanged, New ProgressChangedEventHandler(AddressOf CoreRunWorkerProgressChanged)

        m_CoreBackgroundWorker.RunWorkerAsync()

    End Sub
    Public Sub StopProcessing()
        m_KillFlag = True
    End Sub
    Public Sub Reset()
        m_KillFlag = False
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. Example: with 5 tables and a maximum of 2, jobs 1 and 2 start at
    ''' once and jobs 3 to 5 wait as NotStarted. Within a second of a job leaving Running, the next
    ''' waiting job is started.
    ''' </summary>
    Public Sub CoreDoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs)

        Dim ct As CopyTable = Nothing
        Dim TableName As String = ""
        Dim i As Integer = 0
        Dim NumRunning As Integer = 0
        Dim NumNotStarted As Integer = 0

        m_ProcessArray = New ArrayList

        m_LastRunLog = "Start time: " + Now.ToShortDateString + " " + Now.ToLongTimeString + nl

        ' Clamps the limit to the range 1 to 10, so 0 becomes 1 and 25 becomes 10. The clamped
        ' value is written back into the shared options object.
        If m_Options.MaxNumberOfParallelProcesses <= 0 Then m_Options.MaxNumberOfParallelProcesses = 1
        If m_Options.MaxNumberOfParallelProcesses >= 10 Then m_Options.MaxNumberOfParallelProcesses = 10

        i = 0
        For Each TableName In m_TableList
            i = i + 1

            ' The 1-based index becomes the job's process id. It equals the status row's PK
            ' because both walk m_TableList in the same order.
            ct = New CopyTable(m_SourceConn, m_DestConn, m_SourceMapping, m_DestMapping, m_Matrix, TableName, i, m_CoreBackgroundWorker, m_Options)
            If i <= m_Options.MaxNumberOfParallelProcesses Then
                ct.Status = CopyTable.StatusTypes.Running
                ct.ExecuteAsych()
            Else
                ct.Status = CopyTable.StatusTypes.NotStarted
            End If

            m_ProcessArray.Add(ct)
        Next

        Dim keepGoing As Boolean = True
        Do While keepGoing = True
            ' Once stopping, no new job starts. Running jobs are asked to stop on every pass until
            ' they leave Running, and waiting jobs are marked UserStop so that they count as
            ' finished.
            If m_KillFlag = True Then
                For Each ct In m_ProcessArray
                    If ct.Status = CopyTable.StatusTypes.Running Then ct.StopProcessing()
                    If ct.Status = CopyTable.StatusTypes.NotStarted Then ct.Status = CopyTable.StatusTypes.UserStop
                Next
            Else
                Call GetProcessStatusCounts(NumRunning, NumNotStarted)
                ' Starts at most one waiting job per one-second pass, in list order.
                If NumNotStarted > 0 AndAlso NumRunning < m_Options.MaxNumberOfParallelProcesses Then
                    For Each ct In m_ProcessArray
                        If ct.Status = CopyTable.StatusTypes.NotStarted Then
                            ct.Status = CopyTable.StatusTypes.Running
                            ct.ExecuteAsych()
                            Exit For
                        End If
                    Next
                End If
            End If

            ' Any status other than Running or NotStarted counts as finished, so the loop ends
            ' only when every job has left those two states.
            Dim AllDone As Boolean = True
            For Each ct In m_ProcessArray
                If ct.Status = CopyTable.StatusTypes.Running Or ct.Status = CopyTable.StatusTypes.NotStarted Then
                    AllDone = False
                    Exit For
                End If
            Next
            If AllDone = True Then
                keepGoing = False
            Else
                Thread.Sleep(1000)
            End If

        Loop

        m_LastRunLog = m_LastRunLog + "End time: " + Now.ToShortDateString + " " + Now.ToLongTimeString

    End Sub
    ''' <summary>
    ''' Returns both counts through ByRef arguments, resetting each to zero before counting.
    ''' </summary>
    Private Sub GetProcessStatusCounts(ByRef RunningProcessCount As Integer, ByRef NotStartedProcessCount As Integer)
        Dim ct As CopyTable = Nothing
        RunningProcessCount = 0
        NotStartedProcessCount = 0
        For Each ct In m_ProcessArray
            If ct.Status = CopyTable.StatusTypes.Running Then RunningProcessCount = RunningProcessCount + 1
            If ct.Status = CopyTable.StatusTypes.NotStarted Then NotStartedProcessCount = NotStartedProcessCount + 1
        Next
    End Sub
    ''' <summary>
    ''' Runs after CoreDoWork returns or throws. Each job that has a log gets a header with its
    ''' table name, in list order. An exception while building the text is appended instead, the
    ''' worker's own error is added after it, and the event is raised in every case.
    ''' </summary>
    Public Sub CoreRunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
        Dim ct As CopyTable = Nothing
        Try
            If m_ProcessArray Is Nothing = False Then
                For Each ct In m_ProcessArray
                    If ct.Log Is Nothing = False Then
                        m_LastRunLog = m_LastRunLog + nl + nl
                        m_LastRunLog = m_LastRunLog + "----------------------------------------------------------------" + nl
                        m_LastRunLog = m_LastRunLog + "-- " + ct.TableName + nl
                        m_LastRunLog = m_LastRunLog + "----------------------------------------------------------------" + nl + nl
                        m_LastRunLog = m_LastRunLog + ct.Log
                    End If
                Next
            End If

        Catch ex As Exception
            m_LastRunLog = m_LastRunLog + nl + nl + "Error: " + ex.Message
        End Try
        If e.Error Is Nothing = False Then m_LastRunLog = m_LastRunLog + nl + nl + "Error: " + e.Error.Message
        RaiseEvent CompletedEvent(Me)
    End Sub
    ''' <summary>
    ''' Ignores reports that carry no CopyTableProgress or have an id of 0 or less, since ids start
    ''' at 1. The row is found by its PK primary key, and an unknown id changes nothing.
    ''' </summary>
    Public Sub CoreRunWorkerProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs)
        If e Is Nothing Then Exit Sub
        If e.UserState Is Nothing Then Exit Sub

        Dim tp As CopyTableProgress = CType(e.UserState, CopyTableProgress)
        If tp.ProcessId <= 0 Then Exit Sub

        Dim dr As DataRow = Nothing
        SyncLock m_StatusTable
            dr = m_StatusTable.Rows.Find(tp.ProcessId)
            If dr Is Nothing = False Then dr("STATUS") = tp.Status
        End SyncLock

    End Sub


    ''' <summary>
    ''' Adds one row per table name with PK 1..n in list order and an empty STATUS. PK is set as the
    ''' primary key so that Rows.Find can locate rows by process id.
    ''' </summary>
    Private Sub CreateStatusTable()
        Dim i As Integer
        Dim dc As DataColumn = Nothing
        Dim d As DataRow = Nothing
        i = 0
        Dim tm As String = ""

        m_StatusTable = Nothing
        m_StatusTable = New DataTable("STATUS")


        dc = New Data.DataColumn("PK", GetType(Integer))
        m_StatusTable.Columns.Add(dc)

        dc = New Data.DataColumn("TABLENAME", GetType(String))
        m_StatusTable.Columns.Add(dc)

        dc = New Data.DataColumn("STATUS", GetType(String))
        m_StatusTable.Columns.Add(dc)

        If m_TableList Is Nothing = False Then
            For Each tm In m_TableList
                i = i + 1
                d = m_StatusTable.NewRow
                d.Item("PK") = i
                d.Item("TABLENAME") = tm
                d.Item("STATUS") = ""
                m_StatusTable.Rows.Add(d)
            Next
        End If

        Dim primaryKeyColumns(1) As DataColumn
        primaryKeyColumns(0) = m_StatusTable.Columns("PK")
        m_StatusTable.PrimaryKey() = primaryKeyColumns
    End Sub

    ''' <summary>
    ''' Looks for DatabaseTypeMapping.txt in the application base directory, adding a trailing
    ''' backslash if the path lacks one. If the file is missing, a message box is shown and m_Matrix
    ''' stays Nothing, and that value is then passed to every CopyTable.
    ''' </summary>
    Private Function ReadDataTypeMatrix() As Boolean
        m_Matrix = Nothing
        Dim ReturnVal As Boolean
        Dim MapFile As String = System.AppDomain.CurrentDomain.BaseDirectory
        If MapFile.Chars(MapFile.Length - 1) <> "\" Then
            MapFile &= "\"
        End If

        MapFile &= "DatabaseTypeMapping.txt"
        If System.IO.File.Exists(MapFile) = False Then
            NorteVo.Globals.bsMessageBox("Unable to find file: " + MapFile, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
            Return False
        End If

        m_Matrix = New DatabaseTypesMatrix(MapFile)
        m_Matrix.ReadFile()

        Return ReturnVal
    End Function
End Class
''' <summary>
''' Carried in a progress report's UserState. ProcessId selects the status row by PK, and Status is
''' copied into that row's STATUS column.
''' </summary>
Public Class CopyTableProgress
    Public ProcessId As Integer
    Public Status As String

    Public Sub New(ByVal Id As Integer, ByVal StatusMsg As String)
        ProcessId = Id
        Status = StatusMsg
    End Sub
End Class
