' Keeps an application event log in a comma-delimited text file, using the external text-file
' library for the file format. The constructors make sure the folder and file exist, describe six
' columns in txtFs and open txt in append mode. AddLogEvent escapes commas and line breaks and
' writes rows, flushing every 21 calls. LoadLogEventList reopens the same file read-only to
' rebuild m_LogEvent, then switches back to append mode. Every clearing method reads the events it
' wants to keep, deletes the file, and writes those events back through AddLogEvent. Errors are
' caught, stored in m_LastError and raised through LogErrorIssue rather than thrown.
Imports System.IO

Namespace CRAdmin
Public Class CRLogEventFunctions

    Private m_Filename As String
    ''' <summary>
    ''' Cached list of events from the last read of the file; it is rebuilt by LoadLogEventList and
    ''' set to Nothing after bulk rewrites.
    ''' </summary>
    Private m_LogEvent As CRLogEventCollection
    ''' <summary>
    ''' Lock timeout handed to each new text class; the first constructor never lets it fall below
    ''' 30.
    ''' </summary>
    Private m_FileTimeout As Integer
    ''' <summary>
    ''' Number of AddLogEvent calls since the last automatic flush; it is reset by the flush itself.
    ''' </summary>
    Private m_WriteCounter As Long

    ''' <summary>
    ''' Column layout shared by every text class opened here and by the row used to start the read
    ''' loop.
    ''' </summary>
    Private txtFs As PelmeRix.CRTextFiles.CRTextFileStructure
    ''' <summary>
    ''' The one open handle on the log file; InitTextClass releases it before replacing it, so the
    ''' mode can switch between append and read-only.
    ''' </summary>
    Private txt As PelmeRix.CRTextFiles.CRTextClass

    ''' <summary>
    ''' Message of the last caught exception; most public methods clear it on entry.
    ''' </summary>
    Private m_LastError As String

    ''' <summary>
    ''' Per-instance sequence number used as the event ID by the three-argument AddLogEvent;
    ''' ClearLogEvents resets it to 1.
    ''' </summary>
    Private m_InstanceCounter As Long

#Region "Events"

    ''' <summary>
    ''' Raised with a description whenever an operation catches an exception or the file cannot be
    ''' opened.
    ''' </summary>
    Public Event LogErrorIssue(ByVal sender As Object, ByVal msg As String)
#End Region

#Region "Constructors"

    ''' <summary>
    ''' Timeouts below 30 are raised to 30. For example, 10 becomes 30 and 45 stays 45.
    ''' </summary>
    Public Sub New(ByVal filename As String, ByVal inFileTimeout As Integer)
        Dim pathOnly As String
        Dim strmLogFile As FileStream = Nothing

        Try

            'Initialization
            m_LastError = ""
            m_Filename = filename
            m_LogEvent = Nothing
            m_InstanceCounter = 1

            'Check directory existance and create if necessary
            Try
                ' Directory errors are swallowed so that a bad path still reaches file creation
                ' and text class setup, where failures are reported.
                pathOnly = ExtractLogPath(filename)
                If (Not Directory.Exists(pathOnly)) Then
                    Directory.CreateDirectory(pathOnly)
                End If
            Catch ex As Exception

            End Try

            'Create the file if it does not exists
            If (Not File.Exists(filename)) Then
                Try
                ' The stream is only opened to create an empty file, and the Finally closes it at
                ' once, so the text class can open the file next.
                strmLogFile = File.Create(filename)
                Catch ex As Exception
                finally
                    If(Not strmLogFile Is Nothing) Then
                        strmLogFile.Close()
                        strmLogFile = Nothing
                    End If
                End Try
            End If

            'Initialize the text structure 
            InitTextFileStructure()

            'CRTextClass Functions 
            '   Initialize 
            '       AppendMode
            '   GetNext
            'Set FileTimeout 
            If (inFileTimeout < 30) Then
                m_FileTimeout = 30
            Else
                m_FileTimeout = inFileTimeout
            End If
            ' The structure must be built before this call, because the text class is constructed
            ' with txtFs.
            InitTextClass(PelmeRix.CRTextFiles.CRTextClass.InitTypes.AppendMode)
            m_WriteCounter = 0

        Catch ex As Exception
            RaiseEvent LogErrorIssue(Me, "CRLogEventFunctions New(): " & ex.Message)
            m_LastError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Returns everything before the last backslash. For "C:\Logs\app.log", i stops at index 7 and
    ''' the result is "C:\Logs". Only backslashes are searched. With none, idxLastSlash stays 0 and
    ''' the result is an empty string.
    ''' </summary>
    Private Function ExtractLogPath(ByVal FullFileName As String) As String
        Dim pathOnly As String
        Dim idxLastSlash As Int32
        Dim i As Integer

        Try
            pathOnly = FullFileName
            For i = pathOnly.Length - 1 To 0 Step -1
                If pathOnly(i) = "\" Then
                    idxLastSlash = i
                    Exit For
                End If
            Next

            pathOnly = FullFileName.Substring(0, idxLastSlash)
        Catch ex As Exception
            pathOnly = ""
        Finally

        End Try
        Return pathOnly
    End Function

    ''' <summary>
    ''' A True flag opens the file read-only with a fixed 30 timeout, and it neither creates a
    ''' folder nor creates the file. A False flag opens it in append mode.
    ''' </summary>
    Public Sub New(ByVal filename As String, ByVal AsReadOnly As Boolean)
        Try
            If (AsReadOnly) Then
                'Initialization
                m_Filename = filename
                m_LogEvent = Nothing
                m_InstanceCounter = 1

                'Initialize the text structure 
                InitTextFileStructure()

                'CRTextClass Functions 
                '   Initialize 
                '       AppendMode
                '   GetNext
                'Set FileTimeout 
                m_FileTimeout = 30
                InitTextClass(PelmeRix.CRTextFiles.CRTextClass.InitTypes.ReadOnly)
                m_WriteCounter = 0
            Else
                'Initialization
                m_Filename = filename
                m_LogEvent = Nothing
                m_InstanceCounter = 1

                'Initialize the text structure 
                InitTextFileStructure()

                'CRTextClass Functions 
                '   Initialize 
                '       AppendMode
                '   GetNext
                'Set FileTimeout 
                If (FileTimeout < 30) Then
                    m_FileTimeout = 30
                Else
                    m_FileTimeout = FileTimeout
                End If
                InitTextClass(PelmeRix.CRTextFiles.CRTextClass.InitTypes.AppendMode)
                m_WriteCounter = 0
            End If
        Catch ex As Exception
            RaiseEvent LogErrorIssue(Me, "CRLogEventFunctions New(): " & ex.Message)
            m_LastError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Defines the six columns in the order they are added here. PID and ID are marked as keys. The
    ''' message column is sized to hold very long text.
    ''' </summary>
    Private Sub InitTextFileStructure()
        Dim txtf As PelmeRix.CRTextFiles.TextFileStructure

        m_LastError = ""

        Try
            txtFs = New PelmeRix.CRTextFiles.CRTextFileStructure()

            txtf = New PelmeRix.CRTextFiles.TextFileStructure()
            txtf.ActualColumnName = "LogEventPID"
            txtf.AliasColumnName = "LogEventPID"
            txtf.Datatype = "Long"
            txtf.IsKey = True
            txtf.ColumnSize = 16
            txtf.ColumnDecs = 0
            txtFs.Add(txtf)

            txtf = New PelmeRix.CRTextFiles.TextFileStructure()
            txtf.ActualColumnName = "LogEventID"
            txtf.AliasColumnName = "LogEventID"
            txtf.Datatype = "Long"
            txtf.IsKey = True
            txtf.ColumnSize = 16
            txtf.ColumnDecs = 0
            txtFs.Add(txtf)

            txtf = New PelmeRix.CRTextFiles.TextFileStructure()
            txtf.ActualColumnName = "LogEventJobName"
            txtf.AliasColumnName = "LogEventJobName"
            txtf.Datatype = "String"
            txtf.IsKey = False
            txtf.ColumnSize = 255
            txtf.ColumnDecs = 0
            txtFs.Add(txtf)

            txtf = New PelmeRix.CRTextFiles.TextFileStructure()
            txtf.ActualColumnName = "LogEventDateTime"
            txtf.AliasColumnName = "LogEventDateTime"
            txtf.Datatype = "DateTime"
            txtf.IsKey = False
            txtf.ColumnSize = 19
            txtf.ColumnDecs = 0
            txtFs.Add(txtf)

            txtf = New PelmeRix.CRTextFiles.TextFileStructure()
            txtf.ActualColumnName = "LogEventType"
            txtf.AliasColumnName = "LogEventType"
            txtf.Datatype = "String"
            txtf.IsKey = False
            txtf.ColumnSize = 20
            txtf.ColumnDecs = 0
            txtFs.Add(txtf)

            txtf = New PelmeRix.CRTextFiles.TextFileStructure()
            txtf.ActualColumnName = "LogEventMessage"
            txtf.AliasColumnName = "LogEventMessage"
            txtf.Datatype = "String"
            txtf.IsKey = False
            txtf.ColumnSize = 2048000
            txtf.ColumnDecs = 0
            txtFs.Add(txtf)

        Catch ex As Exception
            RaiseEvent LogErrorIssue(Me, "CRLogEventFunctions InitTextFileStructure: " & ex.Message)
            m_LastError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Cleans up any previous text class first, so that no two handles hold the file at once.
    ''' Strings are written unwrapped with comma delimiters and CRLF line ends, which is why
    ''' AddLogEvent must escape commas and newlines. A failed Initialize raises LogErrorIssue with
    ''' the library's error, but it does not set m_LastError.
    ''' </summary>
    Private Sub InitTextClass(ByVal tType As PelmeRix.CRTextFiles.CRTextClass.InitTypes)
        m_LastError = ""
        Try
            If (Not txt Is Nothing) Then
                txt.Cleanup()
                txt = Nothing
            End If
            txt = New PelmeRix.CRTextFiles.CRTextClass(m_Filename, txtFs)
            txt.FileTimeout = m_FileTimeout
            txt.EOFMarker = PelmeRix.CRTextFiles.CRTextClass.EOFMarkers.CRLF
            txt.FirstRecordIsHeadings = False
            txt.TextDelimiter = PelmeRix.CRTextFiles.CRTextClass.DelimiterTypes.Comma
            txt.TextEncoding = System.Text.Encoding.GetEncoding(1252)
            txt.TextLayout = PelmeRix.CRTextFiles.CRTextClass.LayoutTypes.Delimited
            txt.StringsWrappedIn = False
            ' The wrap character is set here, but wrapping is turned off on the line above.
            txt.StringsWrappedInChar = 34

            'CRTextClass Functions 
            '   Initialize 
            '       AppendMode
            '   GetNext

            If (Not txt.Initialize(tType)) Then
                RaiseEvent LogErrorIssue(Me, "Unable to Initialize Log File" & vbCrLf &
                                         txt.LastError)
            End If
        Catch ex As Exception
            RaiseEvent LogErrorIssue(Me, "CRLogEventFunctions InitTextClass: " & ex.Message)
            m_LastError = ex.Message
        End Try
    End Sub

#End Region

#Region "Creation and Destruction"

    ''' <summary>
    ''' Only flushes pending rows, so the existing file and its content are kept.
    ''' </summary>
    Public Sub CreateNew()
        Try
            ManualFlush()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Releases the text class so that the file can be deleted. After this call, txt is not
    ''' reopened until InitTextClass runs.
    ''' </summary>
    Public Sub Cleanup()
        Try
            txt.Cleanup()
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ManualFlush()
        Try
            If (Not txt Is Nothing) Then
                ' Pushes buffered rows to disk. Any error is ignored.
                txt.ManualFlush()
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Functions and Subs"


    Public ReadOnly Property Filename() As String
        Get
            Return m_Filename
        End Get
    End Property

    Public ReadOnly Property FileTimeout() As Integer
        Get
            Return m_FileTimeout
        End Get
    End Property

    ''' <summary>
    ''' Each read reloads the whole file into m_LogEvent, so callers always see the current file
    ''' content. Load errors are swallowed, and whatever list the load left behind is returned. The
    ''' setter only replaces the cache and writes nothing.
    ''' </summary>
    Public Property LogEvents() As CRLogEventCollection
        Get
            Try
                Call LoadLogEventList()
            Catch ex As Exception

            End Try
            Return m_LogEvent
        End Get
        Set(ByVal value As CRLogEventCollection)
            m_LogEvent = value
        End Set
    End Property

    ''' <summary>
    ''' Writes one row and returns True whatever happens. Failures show only through LogErrorIssue
    ''' and m_LastError.
    ''' </summary>
    Public Function AddLogEvent(ByVal JobName As String, ByVal LogEventType As CRLogEvent.LogEventTypes, ByVal TheDate As DateTime, ByVal Message As String, ByVal PID As Long, ByVal InstCount As Long) As Boolean
        Dim ltFunc As PelmeRix.CRTextFiles.CRTextRow

        m_LastError = ""
        Try
            If Not txt Is Nothing Then
                ltFunc = txt.GetNewRow()
                If Not ltFunc Is Nothing Then

                    'Set row values
                    ltFunc.SetValue("LogEventPID", PID)
                    ltFunc.SetValue("LogEventID", InstCount)
                    ' Commas are replaced by a token because strings are written unwrapped in a
                    ' comma-delimited file. LoadLogEventList turns the token back into commas.
                    ltFunc.SetValue("LogEventJobName", Replace(JobName, ",", "<CRCOMMA>"))
                    ltFunc.SetValue("LogEventType", LogEventType.ToString())
                    ltFunc.SetValue("LogEventDateTime", TheDate.ToString)

                    ' CRLF is replaced before a bare LF, so that a Windows line break becomes one
                    ' token instead of leaving a stray CR behind. A bare CR is not replaced.
                    Message = Message.Replace(vbNewLine, "<CRNL>")
                    Message = Message.Replace(vbLf, "<CRNL>")
                    Message = Message.Replace(",", "<CRCOMMA>")

                    ltFunc.SetValue("LogEventMessage", Message)

                    'Dispatch row for writing
                    txt.Insert(ltFunc)
                End If

                'Flush the file
                m_WriteCounter = m_WriteCounter + 1
                If (m_WriteCounter > 20) Then
                    m_WriteCounter = 0
                    txt.ManualFlush()
                End If

            End If
        Catch ex As Exception
            RaiseEvent LogErrorIssue(Me, "CRLogEventFunctions AddLogEvent: " & ex.Message)
            m_LastError = ex.Message
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Stamps the event with the current time, this process's ID and the next instance counter
    ''' value. The counter advances after the write, so the first event gets ID 1, the next ID 2,
    ''' and so on.
    ''' </summary>
    Public Function AddLogEvent(ByVal JobName As String, ByVal LogEventType As CRLogEvent.LogEventTypes, ByVal Message As String) As Boolean
        AddLogEvent = AddLogEvent(JobName, LogEventType, Now(), Message, System.Diagnostics.Process.GetCurrentProcess.Id, m_InstanceCounter)
        m_InstanceCounter = m_InstanceCounter + 1
    End Function

    ''' <summary>
    ''' Uses the caller's PID and ID and does not touch m_InstanceCounter.
    ''' </summary>
    Public Function AddLogEvent(ByVal JobName As String, ByVal LogEventType As CRLogEvent.LogEventTypes, ByVal Message As String, ByVal PID As Long, ByVal InstCount As Long) As Boolean
        Return AddLogEvent(JobName, LogEventType, Now(), Message, PID, InstCount)
    End Function

    ''' <summary>
    ''' Deletes the whole file. The Finally always reopens the text class in append mode, so the
    ''' instance can keep logging after a failure or a successful delete; AddLogEvent then writes
    ''' through that reopened text class.
    ''' </summary>
    Public Function ClearLogEvents(ByVal JobName As String) As Boolean
        m_LastError = ""
        Try
            ' The handle must be released first, or the delete below can fail on a locked file.
            Cleanup()

            If (Not DeletePossibleLockedFile()) Then Throw New IOException("Unable to delete log file " & m_Filename)

            m_InstanceCounter = 1
        Catch ex As Exception
            RaiseEvent LogErrorIssue(Me, "CRLogEventFunctions ClearLogEvents: " & ex.Message)
            m_LastError = ex.Message
            Return False
        Finally
            InitTextClass(PelmeRix.CRTextFiles.CRTextClass.InitTypes.AppendMode)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Retries the delete once per second. Each failure adds 1 to iCount, and the loop stops after
    ''' the 11th failure (iCount 11 &gt; 10), so a locked file blocks for about 11 seconds before
    ''' False is returned. A missing file counts as deleted.
    ''' </summary>
    Private Function DeletePossibleLockedFile() As Boolean
        Dim bTryAgain As Boolean
        Dim bDeleted As Boolean
        Dim iCount As Integer

        bTryAgain = True
        bDeleted = False
        iCount = 0
        Do While (bTryAgain)
            Try
                If File.Exists(m_Filename) Then
                    File.Delete(m_Filename)
                End If
                bDeleted = True
            Catch ex As Exception
                bTryAgain = True
            Finally
                If (bDeleted = False) Then
                    iCount = iCount + 1
                    System.Threading.Thread.Sleep(1000)
                    If (iCount > 10) Then
                        bTryAgain = False
                    End If
                Else
                    bTryAgain = False
                End If
            End Try
        Loop
        DeletePossibleLockedFile = bDeleted
    End Function

    Public Function ClearLogEvents() As Boolean
        Return ClearLogEvents("FULLLOG")
    End Function

    ''' <summary>
    ''' Keeps recent events by reloading the file, filtering into a clone, deleting the file and
    ''' re-adding the kept events with their original PID, ID and date.
    ''' </summary>
    Public Function ClearLogEventsOlderThanDays(ByVal lDays As Long) As Boolean
        Dim logListClone As CRLogEventCollection
        Dim refFromDate As DateTime
        Dim logEvt As CRLogEvent
        Dim timeSpnDiff As TimeSpan
        Dim bClearRC As Boolean
        Dim numDays As Long

        numDays = lDays
        m_LastError = ""
        Try
            If System.IO.File.Exists(m_Filename) Then
                If (Not LoadLogEventList()) Then
                    m_LogEvent = New CRLogEventCollection()
                    ' Throwing here stops the method before ClearLogEvents, so the file is not
                    ' deleted when it could not be read.
                    Throw New IOException("Unable to load log file " & m_Filename)
                End If
            Else
                m_LogEvent = New CRLogEventCollection()
            End If

            'Hold the current list
            bClearRC = True
            If (Not m_LogEvent Is Nothing) Then
                'We calculate the days into the past
                refFromDate = CDate(Nothing)
                refFromDate = Now()
                refFromDate = refFromDate.AddDays(numDays * -1)

                'Create a new collection
                'Add all the entries that ARE newer than the numDays  
                logListClone = New CRLogEventCollection()
                For Each logEvt In m_LogEvent

                    'Add all the log events that are par between today 
                    'and the threshold date to the new list
                    timeSpnDiff = refFromDate.Subtract(logEvt.LogEventDateTime)
                    ' Days is truncated, so an event older than the cutoff by less than 24 hours
                    ' is still kept. An event at 08:00 on day 3 gives 4 hours, Days 0, and is
                    ' kept. One at 08:00 on day 2 gives 1 day 4 hours, Days 1, and is dropped.
                    If (timeSpnDiff.Days <= 0) Then
                        logListClone.Add(logEvt)
                    End If
                Next

                'Clear the log events - basically deleting the file
                If (Not ClearLogEvents()) Then Throw New IOException("Unable to clear log file " & m_Filename)

                For Each logEvt In logListClone
                    ' Re-added events go through the same escaping as new ones, which undoes the
                    ' decoding done by LoadLogEventList.
                    Call AddLogEvent(logEvt.LogEventJobName, logEvt.LogEventType, logEvt.LogEventDateTime, logEvt.LogEventMessage, logEvt.LogEventPID, logEvt.LogEventID)
                Next

                'Dispose of the old m_LogEvent and reload the list 
                '(not necessary but okay)
                m_LogEvent = Nothing
            Else
                'Clear the log events - basically deleting the file
                Call ClearLogEvents()
            End If
        Catch ex As Exception
            bClearRC = False
            RaiseEvent LogErrorIssue(Me, "CRLogEventFunctions ClearLogEventsOlderThan: " & ex.Message)
            m_LastError = ex.Message
        End Try

        Return bClearRC
    End Function

    ''' <summary>
    ''' Keeps the last numLines events by reading them as a DataTable, deleting the file and writing
    ''' them back. Zero or a negative count keeps every event.
    ''' </summary>
    Public Function ClearLogEventsKeepLastXLines(ByVal numLines As Long) As Boolean
        m_LastError = ""
        Dim bClearRC As Boolean
        Dim dRow As DataRow
        Dim dTable As DataTable
        Dim logEvtType As CRLogEvent.LogEventTypes
        Dim LogEventJobName As String
        Dim LogEventPID As Long
        Dim LogEventID As Long
        Dim LogEventDateTime As DateTime
        Dim LogEventMessage As String

        bClearRC = True
        Try
            dTable = GetDataTable(numLines)
            ' GetDataTable returns a table with no columns when loading fails. If the file exists
            ' in that case, this throw keeps the file from being deleted.
            If (dTable.Columns.Count = 0 AndAlso File.Exists(m_Filename)) Then Throw New IOException("Unable to load log file " & m_Filename)
            If (Not ClearLogEvents()) Then Throw New IOException("Unable to clear log file " & m_Filename)

            If (Not dTable Is Nothing) Then
                If (Not dTable.Rows Is Nothing) Then
                    If (dTable.Rows.Count > 0) Then
                        For Each dRow In dTable.Rows
                            ' The table columns were created without a type, so every value is
                            ' text and must be converted back here.
                            LogEventPID = CLng(dRow("LogEventPID"))
                            LogEventID = CLng(dRow("LogEventID"))
                            LogEventJobName = CStr(dRow("LogEventJobName"))
                            LogEventDateTime = CDate(dRow("LogEventDateTime"))
                            LogEventMessage = CStr(dRow("LogEventMessage"))
                            If (Not dRow("LogEventType") Is Nothing) Then
                                ' These strings are the enum names written by GetDataTable, so
                                ' every type that AddLogEvent can store maps back.
                                Select Case dRow("LogEventType").ToString
                                    Case "Error"
                                        logEvtType = CRLogEvent.LogEventTypes.Error
                                    Case "Fatal"
                                        logEvtType = CRLogEvent.LogEventTypes.Fatal
                                    Case "Informational"
                                        logEvtType = CRLogEvent.LogEventTypes.Informational
                                    Case "Warning"
                                        logEvtType = CRLogEvent.LogEventTypes.Warning
                                End Select
                            Else
                                logEvtType = CRLogEvent.LogEventTypes.Informational
                            End If
                            Call AddLogEvent(LogEventJobName, logEvtType, LogEventDateTime, LogEventMessage, LogEventPID, LogEventID)
                        Next
                    End If
                End If
            End If

        Catch ex As Exception
            bClearRC = False
            RaiseEvent LogErrorIssue(Me, "CRLogEventFunctions ClearLogEventsOlderThan: " & ex.Message)
            m_LastError = ex.Message
        End Try
        Return bClearRC
    End Function

#End Region

    ''' <summary>
    ''' Copies this process's events from the most recent day it logged into LastLog.crf in the
    ''' application base folder, replacing any earlier copy. Returns False only if an exception
    ''' reaches the outer catch.
    ''' </summary>
    Public Function WriteLastLog() As Boolean
        Dim crf As CRLogEventFunctions
        Dim lt As CRLogEvent
        Dim newclr As CRLogEventCollection
        Dim lastDate As System.DateTime
        Dim rc As Boolean
        Dim appPath As String

        crf = Nothing
        m_LastError = ""
        Try
            'Clear the list
            rc = True

            appPath = System.AppDomain.CurrentDomain.BaseDirectory
            ' Adds the trailing backslash when the base directory lacks one, so that the file name
            ' can be appended directly.
            If (appPath(appPath.Length - 1) <> "\") Then
                appPath = appPath & "\"
            End If

            If System.IO.File.Exists(m_Filename) Then
                If (Not LoadLogEventList()) Then
                    m_LogEvent = New CRLogEventCollection()
                End If
            Else
                m_LogEvent = New CRLogEventCollection()
            End If

            rc = True
            If Not m_LogEvent Is Nothing Then
                newclr = New CRLogEventCollection
                lastDate = Nothing
                For Each lt In m_LogEvent
                    ' List order decides the result, so lastDate becomes the date of the last
                    ' matching event in the file. With no matching event, it keeps its default
                    ' value.
                    If (lt.LogEventPID = System.Diagnostics.Process.GetCurrentProcess.Id) Then lastDate = lt.LogEventDateTime
                Next

                For Each lt In m_LogEvent
                    If (lt.LogEventPID = System.Diagnostics.Process.GetCurrentProcess.Id) Then
                        ' Compares calendar dates only. Events at 09:00 and 23:00 on that last day
                        ' are both copied.
                        If (System.DateTime.Compare(lastDate.Date, lt.LogEventDateTime.Date) = 0) Then
                            newclr.Add(lt)
                        End If
                    End If
                Next

                Try
                    If (System.IO.File.Exists(appPath & "LastLog.crf")) Then
                        System.IO.File.Delete(appPath & "LastLog.crf")
                    End If
                Catch ex As Exception
                Finally
                    ' Set even when the delete succeeded, so after this method m_LastError holds
                    ' this process ID text rather than an error.
                    m_LastError = "LastLog object - Current Process ID: " & System.Diagnostics.Process.GetCurrentProcess.Id
                End Try

                ' The new instance creates the file, and its Cleanup in the Finally releases the
                ' file.
                crf = New CRLogEventFunctions(appPath & "LastLog.crf", PelmeRix.CRTextFiles.CRTextClass.InitTypes.AppendMode)
                lt = Nothing
                For Each lt In newclr
                    crf.AddLogEvent(lt.LogEventJobName, lt.LogEventType, lt.LogEventDateTime, lt.LogEventMessage, lt.LogEventPID, lt.LogEventID)
                Next
                ' Clears the cache; a later read through LogEvents or LoadLogEventList reloads the
                ' file.
                m_LogEvent = Nothing

            Else
                Call ClearLogEvents()
            End If

        Catch ex As Exception
            rc = False
        Finally
            If Not crf Is Nothing Then
                crf.Cleanup()
            End If
            crf = Nothing
            lt = Nothing
            newclr = Nothing
            lastDate = Nothing
        End Try
        Return rc
    End Function

    ''' <summary>
    ''' Replaces m_LogEvent with a fresh list read from the file. The text class is switched to
    ''' read-only for reading. The Finally always reopens it in append mode, so logging can continue
    ''' after any read.
    ''' </summary>
    Public Function LoadLogEventList() As Boolean
        Dim bRC As Boolean
        ' Starts as a non-Nothing row only so that the loop below runs. GetNext returning Nothing
        ' ends the loop.
        Dim ltFunc As PelmeRix.CRTextFiles.CRTextRow = New PelmeRix.CRTextFiles.CRTextRow(txtFs)
        Dim lt As CRLogEvent
        Dim msg As String

        m_LastError = ""
        bRC = True
        Try
            Try
                'Clear the list
                If Not m_LogEvent Is Nothing Then
                    m_LogEvent.Clear()
                    m_LogEvent = Nothing
                End If
                m_LogEvent = New CRLogEventCollection

                InitTextClass(PelmeRix.CRTextFiles.CRTextClass.InitTypes.ReadOnly)

                While Not ltFunc Is Nothing
                    ltFunc = txt.GetNext()
                    If Not ltFunc Is Nothing Then
                        lt = New CRLogEvent
                        lt.LogEventPID = ltFunc.Column("LogEventPID")
                        lt.LogEventID = ltFunc.Column("LogEventID")
                        ' Reverses the comma escaping done by AddLogEvent; the message gets the
                        ' same treatment further down.
                        lt.LogEventJobName = Replace(CStr(ltFunc.Column("LogEventJobName")), "<CRCOMMA>", ",")
                        lt.LogEventDateTime = ltFunc.Column("LogEventDateTime")
                        If (Not ltFunc.Column("LogEventType") Is Nothing) Then
                            Select Case ltFunc.Column("LogEventType").ToString
                                Case "Error"
                                    lt.LogEventType = CRLogEvent.LogEventTypes.Error
                                Case "Fatal"
                                    lt.LogEventType = CRLogEvent.LogEventTypes.Fatal
                                Case "Informational"
                                    lt.LogEventType = CRLogEvent.LogEventTypes.Informational
                                Case "Warning"
                                    lt.LogEventType = CRLogEvent.LogEventTypes.Warning
                            End Select
                        Else
                            ' A missing type is read as Informational. Unrecognised strings leave
                            ' the new event's default type.
                            lt.LogEventType = CRLogEvent.LogEventTypes.Informational
                        End If
                        msg = ltFunc.Column("LogEventMessage")

                        'Replace NewLine characters
                        msg = msg.Replace("<CRNL>", vbNewLine)
                        msg = msg.Replace("<CRCOMMA>", ",")
                        lt.LogEventMessage = msg

                        m_LogEvent.Add(lt)
                    End If
                End While
            Catch ex As Exception
                RaiseEvent LogErrorIssue(Me, "CRLogEventFunctions ClearLogEvents: " & ex.Message)
                m_LastError = ex.Message
                bRC = False
            End Try
        Finally
            InitTextClass(PelmeRix.CRTextFiles.CRTextClass.InitTypes.AppendMode)
        End Try

        Return bRC
    End Function

    ''' <summary>
    ''' Builds a table of the last LastNumEvents events, in file order. If loading fails, it returns
    ''' a table with no columns, and ClearLogEventsKeepLastXLines depends on that to detect a failed
    ''' load.
    ''' </summary>
    Public Function GetDataTable(ByVal LastNumEvents As Long) As DataTable
        Dim totEvents As Long
        Dim startLine As Long
        Dim currLine As Long
        Dim newRow As DataRow
        Dim lt As CRLogEvent
        Dim dTable As DataTable = Nothing

        m_LastError = ""
        Try
            If (Not LoadLogEventList()) Then
                GetDataTable = New DataTable("LogEvent")
                Exit Function
            End If

            totEvents = m_LogEvent.LogEventCount
            If (LastNumEvents > 0) Then
                ' If fewer events exist than requested, all of them are returned. With 5 events
                ' and 10 requested, startLine is 0.
                If (totEvents < LastNumEvents) Then
                    LastNumEvents = 0
                    startLine = 0
                Else
                    ' With 100 events and 10 requested, startLine is 90, so entries 90 through 99
                    ' are copied, which is 10 rows.
                    startLine = totEvents - LastNumEvents
                End If
            Else
                startLine = 0
            End If

            currLine = 0
            If Not m_LogEvent Is Nothing Then
                dTable = New DataTable("LogEvent")
                ' Columns get no data type, so every value is stored as text. That includes the
                ' enum type name written below.
                dTable.Columns.Add(New DataColumn("LogEventPID"))
                dTable.Columns.Add(New DataColumn("LogEventID"))
                dTable.Columns.Add(New DataColumn("LogEventJobName"))
                dTable.Columns.Add(New DataColumn("LogEventDateTime"))
                dTable.Columns.Add(New DataColumn("LogEventType"))
                dTable.Columns.Add(New DataColumn("LogEventMessage"))

                For Each lt In m_LogEvent
                    If (currLine >= startLine) Then
                        newRow = dTable.NewRow()
                        newRow("LogEventPID") = lt.LogEventPID
                        newRow("LogEventID") = lt.LogEventID
                        newRow("LogEventJobName") = lt.LogEventJobName
                        newRow("LogEventDateTime") = lt.LogEventDateTime
                        newRow("LogEventType") = lt.LogEventType.ToString
                        newRow("LogEventMessage") = lt.LogEventMessage
                        dTable.Rows.Add(newRow)
                    End If
                    currLine = currLine + 1
                Next
            Else
                dTable = New DataTable("LogEvent")
            End If
        Catch ex As Exception
            RaiseEvent LogErrorIssue(Me, "CRLogEventFunctions GetDataTable: " & ex.Message)
            m_LastError = ex.Message
        Finally
            ' Any exception before the table is built still yields a non-Nothing, column-less
            ' table.
            If (dTable Is Nothing) Then
                dTable = New DataTable()
            End If
        End Try

        Return dTable
    End Function

End Class
End Namespace
