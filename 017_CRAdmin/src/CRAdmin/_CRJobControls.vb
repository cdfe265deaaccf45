' Keeps two small shared files in step between processes: a control file whose first line holds
' one integer flag, and an XML file listing per-job progress records. Both file classes open their
' file exclusively (FileShare.None) through a retry loop that sleeps one second after each failed
' attempt, so readers and writers in different processes take turns. CRJobControl writes a flag
' and then reads it back. CRJobStatisticsFunctions loads the CRJobStatisticsCollection, merges
' incoming CRJobStatistics records keyed by job name and object, derives elapsed seconds and
' records per second, and rewrites the file while still holding the lock. Operations close their
' stream before returning, apart from the public statistics load, which leaves the file open until
' Cleanup is called.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Threading
Imports System.Xml
Imports System.IO
Imports System.Xml.Serialization
Imports System.Runtime.Serialization
Namespace CRAdmin

''' <summary>
''' Reads and writes one integer on the first line of a text file; a missing, unreadable, locked or
''' blank file reads as 1.
''' </summary>
Public Class CRJobControl

    ' The flags the server writes: a running job goes on while its flag is 1 and stops on any other, also within a step.
    Public Enum ControlTypes
        Exit_Job = 0
        Reset_Force = 1
    End Enum


    ''' <summary>
    ''' Open only between a GetLockedFileHandle call and the next CleanUp, and used for both reading
    ''' and writing.
    ''' </summary>
    Private infile_stream As FileStream
    Private m_FileName As String
    ''' <summary>
    ''' Number of one-second waits allowed before giving up on the file; unlike the statistics
    ''' class, no minimum is enforced here.
    ''' </summary>
    Private m_FileTimeout As Integer

    ''' <summary>
    ''' Creates the folder part of the path up front. A failure is ignored, so a bad path only shows
    ''' later, when GetFlag returns 1 after the full retry wait.
    ''' </summary>
    Public Sub New(ByVal Filename As String, ByVal Timeout As Integer)
        m_FileName = Filename
        m_FileTimeout = Timeout
        Try
            Dim sPath As String = ExtractLogPath(Filename)
            If Directory.Exists(sPath) = False Then
                Directory.CreateDirectory(sPath)
            End If
        Catch
            ' just catch and do nothing
        End Try
    End Sub
    ''' <summary>
    ''' Scans backward for the last backslash and returns the text before it, e.g. "C:\jobs\ctl.txt"
    ''' gives "C:\jobs". With no backslash the loop leaves i at -1, Substring throws and the result
    ''' is "". Forward slashes are not treated as separators.
    ''' </summary>
    Private Function ExtractLogPath(ByVal FullFileName As String) As String
        Dim sret As String
        Dim sPath As String
        Dim i As Int32
        Try
            sret = FullFileName
            For i = sret.Length - 1 To 0 Step -1
                If sret.Chars(i) = "\" Then
                    Exit For
                End If
            Next
            sret = FullFileName.Substring(0, i)
        Catch ex As Exception
            sret = ""
        Finally
            sPath = sret
        End Try
        Return sPath
    End Function

    ''' <summary>
    ''' Can be called any number of times; closing the stream is also what releases the exclusive
    ''' lock for other processes.
    ''' </summary>
    Public Sub CleanUp()

        If infile_stream Is Nothing Then
            ' we may have already disposed of this object
        Else
            infile_stream.Close()
        End If
        infile_stream = Nothing
    End Sub


    ''' <summary>
    ''' Opens the file read-only under the exclusive lock, reads the first line and parses its
    ''' trimmed text, so " 0 " gives 0. A missing file, a lock timeout, a read error or a blank
    ''' first line all give 1.
    ''' </summary>
    Public Function GetFlag() As Int32
        Dim tstr As String
        Try
            tstr = ""
            ' The Boolean result is not needed: the null check on infile_stream below makes the
            ' same decision.
            GetLockedFileHandle(FileMode.Open, FileAccess.Read)
            If Not infile_stream Is Nothing Then
                Dim infile_reader As StreamReader
                ' The reader is never closed itself; closing infile_stream in Finally releases the
                ' file and the lock.
                infile_reader = New StreamReader(infile_stream)
                tstr = infile_reader.ReadLine
            End If
        Catch ex As Exception
            tstr = ""
        Finally
            CleanUp()
        End Try
        If Not tstr Is Nothing AndAlso tstr.Trim <> "" Then
            GetFlag = CInt(tstr.Trim)
        Else
            GetFlag = 1
        End If


    End Function

    ''' <summary>
    ''' FileMode.Create truncates or creates the file, so the flag replaces any previous content.
    ''' The result is whatever GetFlag then reads back, so SetFlag(0) returns 0 only if the write
    ''' landed. A lock timeout or an error gives 1.
    ''' </summary>
    Public Function SetFlag(ByVal flag As Int32) As Int32
        Dim ret As Int32
        Try
            ret = 1
            GetLockedFileHandle(FileMode.Create, FileAccess.ReadWrite)
            If Not infile_stream Is Nothing Then
                Dim outfile_writer As StreamWriter
                outfile_writer = New StreamWriter(infile_stream)
                outfile_writer.WriteLine(CStr(flag))
                ' StreamWriter buffers its text, and closing the underlying FileStream does not
                ' push that buffer, so without Flush the file would stay empty.
                outfile_writer.Flush()
            End If
            ' Must close before GetFlag: GetFlag opens with FileShare.None and would wait against
            ' this process's own handle until the timeout ran out.
            CleanUp()
            ret = GetFlag()
        Catch ex As Exception
            ret = 1
        Finally
            CleanUp()
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Retries the open until it succeeds or the failures exceed m_FileTimeout. A timeout of 3
    ''' allows up to 4 attempts and about 4 seconds of sleeping. The stream lands in infile_stream,
    ''' and the returned Boolean is True only when that stream is set.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As System.IO.FileMode, ByVal fa As System.IO.FileAccess) As Boolean
        Dim Retrying As Boolean = True
        Dim fs_locked As Boolean = False
        Dim sleepcount As Integer = 0
        Do While Retrying
            Try
                ' With FileShare.None any second open, from this or another process, fails until
                ' Close; that failure is what turns this loop into a lock.
                infile_stream = New FileStream(m_FileName, fm, fa, FileShare.None)

                fs_locked = True
                Retrying = False
            Catch ex As Exception
                infile_stream = Nothing
                Retrying = True
            Finally
                ' Finally also runs after a successful open, so fs_locked is what separates
                ' success from a failure that must sleep and count.
                If fs_locked = False Then
                    sleepcount = sleepcount + 1
                    Thread.Sleep(1000)
                    If sleepcount > m_FileTimeout Then
                        Retrying = False
                    End If
                Else
                    Retrying = False
                End If
            End Try
        Loop
        If infile_stream Is Nothing Then
            fs_locked = False
        End If
        GetLockedFileHandle = fs_locked
    End Function

End Class

''' <summary>
''' Reads, merges and rewrites the XML statistics file. m_JobStatistics holds the list only for the
''' length of one call and is dropped after each write, so every update works on the file's current
''' content.
''' </summary>
Public Class CRJobStatisticsFunctions

    Private m_Filename As String
    Private m_JobStatistics As CRJobStatisticsCollection
    Private m_FileTimeout As Integer
    ''' <summary>
    ''' Defaults to True; decides whether an update replaces the stored start time of an existing
    ''' record.
    ''' </summary>
    Private m_UpdateStartTime As Boolean
    ''' <summary>
    ''' Within one update this stream can stay open from the load through to the write, so no other
    ''' process can change the file in between.
    ''' </summary>
    Private infile_stream As FileStream

    Public Sub New(ByVal filename As String, ByVal FileTimeout As Integer)
        m_Filename = filename
        m_JobStatistics = Nothing
        ' if true then set the start time and reset the counts and seconds
        m_UpdateStartTime = True
        Try
            Dim sPath As String = ExtractLogPath(filename)
            If Directory.Exists(sPath) = False Then
                Directory.CreateDirectory(sPath)
            End If
        Catch
            ' just catch and do nothing
        End Try
        ' Each unit is a one-second wait, so a value of 10 becomes 30 while 45 stays 45; a failing
        ' open therefore blocks for at least about 31 seconds.
        If FileTimeout < 30 Then
            m_FileTimeout = 30
        Else
            m_FileTimeout = FileTimeout
        End If
    End Sub
    ''' <summary>
    ''' Public so that callers of the public LoadJobStatisticsList can release the file lock when
    ''' they are done.
    ''' </summary>
    Public Sub Cleanup()
        If infile_stream Is Nothing Then
            ' do nothing, the stream is closed and removed
        Else
            infile_stream.Close()
            infile_stream = Nothing
        End If
    End Sub
    Public ReadOnly Property Filename() As String
        Get
            Filename = m_Filename
        End Get

    End Property
    Public ReadOnly Property FileTimeout() As Integer
        Get
            FileTimeout = m_FileTimeout
        End Get
    End Property

    Public Property UpdateStartTime() As Boolean
        Get
            UpdateStartTime = m_UpdateStartTime
        End Get
        Set(ByVal Value As Boolean)
            m_UpdateStartTime = Value
        End Set
    End Property

    ''' <summary>
    ''' Every load replaces this list, and each add, update or clear sets it to Nothing, so a value
    ''' assigned here is never written by them. After LoadJobStatisticsList or GetDataTable it holds
    ''' the loaded records.
    ''' </summary>
    Public Property JobStatisticsCollection() As CRJobStatisticsCollection
        Get
            JobStatisticsCollection = m_JobStatistics

        End Get
        Set(ByVal Value As CRJobStatisticsCollection)
            m_JobStatistics = Value
        End Set
    End Property

    ''' <summary>
    ''' The same backward scan for the last backslash as in CRJobControl; a name with no backslash
    ''' gives "".
    ''' </summary>
    Private Function ExtractLogPath(ByVal FullFileName As String) As String
        Dim sret As String
        Dim sPath As String
        Dim i As Int32
        Try
            sret = FullFileName
            For i = sret.Length - 1 To 0 Step -1
                If sret.Chars(i) = "\" Then
                    Exit For
                End If
            Next
            sret = FullFileName.Substring(0, i)
        Catch ex As Exception
            sret = ""
        Finally
            sPath = sret
        End Try
        Return sPath
    End Function
    ''' <summary>
    ''' Overwrites the file with a list holding one default record (unset names, zero counts, the
    ''' default DateTime, status Finished) rather than an empty list. Returns the write result, or
    ''' False on an exception.
    ''' </summary>
    Public Function ClearStatistics() As Boolean
        ClearStatistics = True
        Try
            m_JobStatistics = New CRJobStatisticsCollection
            Dim tjs As New CRJobStatistics
            m_JobStatistics.Add(tjs)
            ' No stream is open at this point, so the write path opens the file with
            ' FileMode.Create.
            ClearStatistics = WriteJobStatisticsFile()
            m_JobStatistics = Nothing
        Catch ex As Exception
            ClearStatistics = False
        Finally
            Me.Cleanup()
        End Try
    End Function
    ''' <summary>
    ''' Merges each record of jc into the stored list and rewrites the file; a jc of Nothing returns
    ''' True and leaves the file untouched.
    ''' </summary>
    Public Function AddOrUpdateStatistics(ByVal jc As CRJobStatisticsCollection) As Boolean
        If jc Is Nothing Then
            ' do nothing
            AddOrUpdateStatistics = True
            Exit Function
        End If
        ' File.Exists is checked first because opening a missing file with FileMode.Open would
        ' fail and wait out the whole timeout. If the load fails, the method returns False and the
        ' file is left unchanged. If there is no file, a fresh list is used and the write creates
        ' the file.
        If File.Exists(m_Filename) Then
            ' last try at loading the statistics file
            If LoadJobStatisticsList(FileAccess.ReadWrite) = False Then
                AddOrUpdateStatistics = False
                Exit Function
            End If
        Else
            m_JobStatistics = New CRJobStatisticsCollection
        End If
        Dim SecDiff As Int64
        Dim Index As Int32
        Index = -1
        AddOrUpdateStatistics = True
        If m_JobStatistics Is Nothing Then
        Else
            For Each tjs As CRJobStatistics In jc
                ' Records are matched on JobName together with JobObj; see IndexOf for how
                ' duplicates resolve.
                Index = m_JobStatistics.IndexOf(tjs.JobName, tjs.JobObj)
                If Index >= 0 Then
                    m_JobStatistics(Index).JobName = tjs.JobName
                    m_JobStatistics(Index).JobObj = tjs.JobObj
                    m_JobStatistics(Index).JobObjType = tjs.JobObjType
                    m_JobStatistics(Index).JobObjStatus = tjs.JobObjStatus
                    m_JobStatistics(Index).JobObjRecordCount = tjs.JobObjRecordCount
                    m_JobStatistics(Index).JobObjCurTime = tjs.JobObjCurTime

                    ' note that the start time should be set when the job starts, not when each unit of work starts..
                    ' so this flag will allow you to choose if you want to roll the start time or not
                    If m_UpdateStartTime Then
                        ' When the flag is False the stored start time is kept, so elapsed time
                        ' and rate are measured from when the record was first stored.
                        m_JobStatistics(Index).JobObjStartTime = tjs.JobObjStartTime
                    End If
                    Dim i As Int64 = tjs.JobObjRecordCount
                    ' Example: stored start 10:00:00, current 10:01:40, 5000 records gives SecDiff
                    ' 100 and a rate of 50. The division is floating point and is then rounded to
                    ' the nearest whole number, so 1000 records in 300 s gives 3. When SecDiff is
                    ' 0 or negative, the rate is just the record count.
                    Dim ts As TimeSpan = tjs.JobObjCurTime.Subtract(m_JobStatistics(Index).JobObjStartTime)
                    SecDiff = CType(ts.TotalSeconds, Int64)
                    If SecDiff > 0 Then
                        i = CType(tjs.JobObjRecordCount / SecDiff, Int64)
                    Else
                        i = tjs.JobObjRecordCount
                    End If
                    m_JobStatistics(Index).JobObjSecondsDiff = SecDiff
                    m_JobStatistics(Index).JobObjRecsPerSecond = i
                Else
                    Dim i As Int64 = tjs.JobObjRecordCount
                    Dim ts As TimeSpan = tjs.JobObjCurTime.Subtract(tjs.JobObjStartTime)
                    SecDiff = CType(ts.TotalSeconds, Int64)
                    If SecDiff > 0 Then
                        i = CType(tjs.JobObjRecordCount / SecDiff, Int64)
                    Else
                        i = tjs.JobObjRecordCount
                    End If
                    tjs.JobObjSecondsDiff = SecDiff
                    tjs.JobObjRecsPerSecond = i
                    ' The caller's own record object receives the derived fields and is the one
                    ' stored in the list.
                    m_JobStatistics.Add(tjs)
                End If
            Next
            ' The write result is passed on. The list is dropped so the next call rereads the file.
            AddOrUpdateStatistics = WriteJobStatisticsFile()
            m_JobStatistics = Nothing
        End If
        Cleanup()
    End Function
    ''' <summary>
    ''' Single-record form of the merge with the same key. Start times here come from Now rather
    ''' than from the caller, and a new record takes Now for its current time instead of the
    ''' JobObjCurTime argument.
    ''' </summary>
    Public Function AddOrUpdateStatistics(ByVal JobName As String, ByVal JobObj As String, ByVal JobObjType As String, ByVal JobObjStatus As CRJobStatistics.StatusTypes, ByVal JobObjRecordCount As Int64, ByVal JobObjCurTime As DateTime) As Boolean
        Dim tjs As CRJobStatistics = Nothing
        Dim Index As Int32
        If File.Exists(m_Filename) Then
            ' last try at loading the statistics file
            If LoadJobStatisticsList(FileAccess.ReadWrite) = False Then
                AddOrUpdateStatistics = False
                Exit Function
            End If
        Else
            m_JobStatistics = New CRJobStatisticsCollection
        End If

        Index = -1

        Dim SecDiff As Int64
        AddOrUpdateStatistics = True
        If Not m_JobStatistics Is Nothing Then
            Index = m_JobStatistics.IndexOf(JobName, JobObj)
            If Index >= 0 Then
                m_JobStatistics(Index).JobName = JobName
                m_JobStatistics(Index).JobObj = JobObj
                m_JobStatistics(Index).JobObjType = JobObjType
                m_JobStatistics(Index).JobObjStatus = JobObjStatus
                m_JobStatistics(Index).JobObjRecordCount = JobObjRecordCount
                m_JobStatistics(Index).JobObjCurTime = JobObjCurTime
                ' note that the start time should be set when the job starts, not when each unit of work starts..
                ' so this flag will allow you to choose if you want to roll the start time or not
                If m_UpdateStartTime Then
                    ' With the flag set, the start becomes Now, so SecDiff is JobObjCurTime minus
                    ' Now. When the caller passes the current time this is 0 or negative, and the
                    ' rate then equals the count.
                    m_JobStatistics(Index).JobObjStartTime = Now
                End If
                Dim i As Int64 = JobObjRecordCount
                SecDiff = CType(JobObjCurTime.Subtract(m_JobStatistics(Index).JobObjStartTime).TotalSeconds, Int64)
                If SecDiff > 0 Then
                    i = CType(JobObjRecordCount / SecDiff, Int64)
                Else
                    i = JobObjRecordCount
                End If
                m_JobStatistics(Index).JobObjSecondsDiff = SecDiff
                m_JobStatistics(Index).JobObjRecsPerSecond = i
            Else
                tjs = New CRJobStatistics
                tjs.JobName = JobName
                tjs.JobObj = JobObj
                tjs.JobObjType = JobObjType
                ' The two Now reads are only moments apart and round to 0 seconds, so a new record
                ' gets SecondsDiff 0 and a rate equal to its count; 250 records gives 250.
                tjs.JobObjCurTime = Now
                tjs.JobObjRecordCount = JobObjRecordCount
                tjs.JobObjStartTime = Now
                tjs.JobObjStatus = JobObjStatus
                Dim i As Int64 = tjs.JobObjRecordCount
                SecDiff = CType(tjs.JobObjCurTime.Subtract(tjs.JobObjStartTime).TotalSeconds, Int64)
                If SecDiff > 0 Then
                    i = CType(tjs.JobObjRecordCount / SecDiff, Int64)
                Else
                    i = tjs.JobObjRecordCount
                End If
                tjs.JobObjSecondsDiff = SecDiff
                tjs.JobObjRecsPerSecond = i

                m_JobStatistics.Add(tjs)
            End If
            ' When the file already existed, this write reuses the ReadWrite handle left open by
            ' the load.
            AddOrUpdateStatistics = WriteJobStatisticsFile()
            m_JobStatistics = Nothing
        End If
        Cleanup()
    End Function

    ''' <summary>
    ''' Loads with read access and, on success, leaves the file open and exclusively locked; the
    ''' caller must call Cleanup afterwards, as GetDataTable does.
    ''' </summary>
    Public Function LoadJobStatisticsList() As Boolean
        LoadJobStatisticsList = LoadJobStatisticsList(FileAccess.Read)
    End Function

    ''' <summary>
    ''' Discards the current list, closes any open stream, then opens with FileMode.Open and the
    ''' given access and deserializes. Returns True only if a list was produced. A missing file
    ''' counts as a failed open and waits through the full retry timeout.
    ''' </summary>
    Private Function LoadJobStatisticsList(ByVal fa As System.IO.FileAccess) As Boolean
        LoadJobStatisticsList = True
        m_JobStatistics = Nothing
        Cleanup()
        Try
            If Me.GetLockedFileHandle(FileMode.Open, fa) Then
                ' got open file handle 
                If Not infile_stream Is Nothing Then
                    Dim serializer As New XmlSerializer(GetType(CRJobStatisticsCollection))
                    ' Deserialize reads to the end of the stream, which is why the write path
                    ' resets the length and position before reusing the handle.
                    m_JobStatistics = CType(serializer.Deserialize(infile_stream), CRJobStatisticsCollection)
                    LoadJobStatisticsList = True
                Else
                    LoadJobStatisticsList = False
                End If
            End If
        Catch ex As Exception
            LoadJobStatisticsList = False
            m_JobStatistics = Nothing
            Cleanup()
        Finally
            ' The outcome is decided here from whether a list was loaded; on failure the stream is
            ' also closed, so only a successful load leaves the handle open.
            If m_JobStatistics Is Nothing Then
                LoadJobStatisticsList = False
                Cleanup()
            Else
                LoadJobStatisticsList = True
            End If
        End Try

    End Function

    ''' <summary>
    ''' Serializes m_JobStatistics as XML into the statistics file and returns True only if
    ''' serialization completed. The Finally close ends whatever lock the preceding load or the
    ''' Create open took.
    ''' </summary>
    Private Function WriteJobStatisticsFile() As Boolean
        WriteJobStatisticsFile = False
        Try
            ' A handle left open for writing by the update load is reused and truncated, so the
            ' lock is held from the read to the rewrite. Any other handle is closed first; with
            ' FileShare.None it would make the Create open below fail on every try until the
            ' timeout runs out.
            If Not infile_stream Is Nothing AndAlso infile_stream.CanWrite Then
                infile_stream.SetLength(0)
                infile_stream.Position = 0
            Else
                Cleanup()
                Me.GetLockedFileHandle(FileMode.Create, FileAccess.Write)
            End If
            If Not infile_stream Is Nothing Then
                ' got open file handle 
                Dim serializer As New XmlSerializer(GetType(CRJobStatisticsCollection))
                serializer.Serialize(infile_stream, m_JobStatistics)
                WriteJobStatisticsFile = True
            Else
                WriteJobStatisticsFile = False
            End If
        Catch ex As Exception
            ' There was an error during serialization process.
            WriteJobStatisticsFile = False
        Finally
            Me.Cleanup()
        End Try
    End Function

    ''' <summary>
    ''' The same one-second retry loop as in CRJobControl; with the constructor's minimum this means
    ''' at least 31 attempts before giving up.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As System.IO.FileMode, ByVal fa As System.IO.FileAccess) As Boolean
        Dim Retrying As Boolean = True
        Dim fs_locked As Boolean = False
        Dim sleepcount As Integer = 0
        Do While Retrying
            Try
                infile_stream = New FileStream(m_Filename, fm, fa, FileShare.None)
                fs_locked = True
                Retrying = False
            Catch ex As Exception
                infile_stream = Nothing
                Retrying = True
            Finally
                If fs_locked = False Then
                    sleepcount = sleepcount + 1
                    Thread.Sleep(1000)
                    If sleepcount > m_FileTimeout Then
                        Retrying = False
                    End If
                Else
                    Retrying = False
                End If
            End Try
        Loop
        If infile_stream Is Nothing Then
            fs_locked = False
        End If
        GetLockedFileHandle = fs_locked
    End Function

    ''' <summary>
    ''' Builds a flat table for display with nine columns. A DataColumn created without a type holds
    ''' strings, so every value is stored as text. When the load fails, the table comes back with
    ''' its columns and no rows.
    ''' </summary>
    Public Function GetDataTable() As DataTable
        Dim mydatatable As New DataTable("JobStatistics")
        Dim myDataRow As System.Data.DataRow

        ' note that new versions of the file may have columns 
        ' different than those defined below so we need to add
        ' a focious amount of error checking code everywhere we use this

        mydatatable.Columns.Add(New DataColumn("JobName"))
        mydatatable.Columns.Add(New DataColumn("JobObj"))
        mydatatable.Columns.Add(New DataColumn("JobObjType"))
        mydatatable.Columns.Add(New DataColumn("JobObjStatus"))
        mydatatable.Columns.Add(New DataColumn("JobObjRecordCount"))
        mydatatable.Columns.Add(New DataColumn("JobObjStartTime"))
        mydatatable.Columns.Add(New DataColumn("JobObjCurTime"))
        mydatatable.Columns.Add(New DataColumn("JobObjSecondsDiff"))
        mydatatable.Columns.Add(New DataColumn("JobObjRecsPerSecond"))

        If Me.LoadJobStatisticsList = False Then
            GetDataTable = mydatatable
            Exit Function
        End If
        If Not m_JobStatistics Is Nothing Then
            For Each tjs As CRJobStatistics In m_JobStatistics
                myDataRow = mydatatable.NewRow
                myDataRow("JobName") = tjs.JobName
                myDataRow("JobObj") = tjs.JobObj
                myDataRow("JobObjType") = tjs.JobObjType.ToString
                myDataRow("JobObjStatus") = tjs.JobObjStatus
                myDataRow("JobObjRecordCount") = tjs.JobObjRecordCount
                myDataRow("JobObjStartTime") = tjs.JobObjStartTime.ToString : myDataRow("JobObjCurTime") = tjs.JobObjCurTime.ToString
                myDataRow("JobObjSecondsDiff") = tjs.JobObjSecondsDiff : myDataRow("JobObjRecsPerSecond") = tjs.JobObjRecsPerSecond
                mydatatable.Rows.Add(myDataRow)
            Next
        End If
        ' Releases the read lock taken by the public load.
        Cleanup()
        GetDataTable = mydatatable
    End Function

End Class

''' <summary>
''' One progress record. XmlSerializer writes its public fields as attributes and builds it through
''' the parameterless constructor. The ISerializable members serve formatters that go through
''' SerializationInfo.
''' </summary>
<Serializable()> _
Public Class CRJobStatistics
    Implements ISerializable

    Public Enum StatusTypes
        Finished = 0
        Running = 1
        Aborted = 2
        Stopped = 3
        Ready = 4
        NotCompiled = 5
    End Enum

    <XmlAttribute("JobName")> _
    Public JobName As String
    <XmlAttribute("JobObj")> _
    Public JobObj As String
    <XmlAttribute("JobObjType")> _
    Public JobObjType As String
    <XmlAttribute("JobObjStatus")> _
    Public JobObjStatus As StatusTypes
    <XmlAttribute("JobObjRecordCount")> _
    Public JobObjRecordCount As Int64
    <XmlAttribute("JobObjStartTime")> _
    Public JobObjStartTime As DateTime
    <XmlAttribute("JobObjCurTime")> _
    Public JobObjCurTime As DateTime
    <XmlAttribute("JobObjSecondsDiff")> _
    Public JobObjSecondsDiff As Int64
    <XmlAttribute("JobObjRecsPerSecond")> _
    Public JobObjRecsPerSecond As Int64

    ''' <summary>
    ''' XmlSerializer requires a public parameterless constructor to create instances while reading.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Each value is read in its own Try, so a missing or wrongly typed entry falls back to a
    ''' default ("", 0, or the default DateTime) instead of failing the whole record.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Try
            JobName = CType(info.GetValue("JobName", GetType(String)), String)
        Catch
            JobName = ""
        End Try
        Try
            JobObj = CType(info.GetValue("JobObj", GetType(String)), String)
        Catch
            JobObj = ""
        End Try
        Try
            JobObjType = CType(info.GetValue("JobObjType", GetType(String)), String)
        Catch
            JobObjType = ""
        End Try
        Try
            ' The status is stored as an Int32; values outside 0–5 and read failures both become
            ' Ready, so 9 reads as Ready.
            Select Case CType(info.GetValue("JobObjStatus", GetType(Int32)), Int32)
                Case 0
                    JobObjStatus = StatusTypes.Finished
                Case 1
                    JobObjStatus = StatusTypes.Running
                Case 2
                    JobObjStatus = StatusTypes.Aborted
                Case 3
                    JobObjStatus = StatusTypes.Stopped
                Case 4
                    JobObjStatus = StatusTypes.Ready
                Case 5
                    JobObjStatus = StatusTypes.NotCompiled
                Case Else
                    JobObjStatus = StatusTypes.Ready
            End Select
        Catch
            JobObjStatus = StatusTypes.Ready
        End Try
        Try
            JobObjRecordCount = CType(info.GetValue("JobObjRecordCount", GetType(Int64)), Int64)
        Catch
            JobObjRecordCount = 0
        End Try
        Try
            JobObjStartTime = New DateTime
            JobObjStartTime = CType(info.GetValue("JobObjStartTime", GetType(DateTime)), DateTime)
        Catch
            JobObjStartTime = New DateTime
        End Try
        Try
            JobObjCurTime = New DateTime
            JobObjCurTime = CType(info.GetValue("JobObjCurTime", GetType(DateTime)), DateTime)
        Catch
            JobObjCurTime = New DateTime
        End Try
        Try
            JobObjSecondsDiff = CType(info.GetValue("JobObjSecondsDiff", GetType(Int64)), Int64)
        Catch
            JobObjSecondsDiff = 0
        End Try
        Try
            JobObjRecsPerSecond = CType(info.GetValue("JobObjRecsPerSecond", GetType(Int64)), Int64)
        Catch
            JobObjRecsPerSecond = 0
        End Try

    End Sub
    ''' <summary>
    ''' The names written here must match those read by the constructor above; writing the status as
    ''' Int32 pairs with the Int32 read there.
    ''' </summary>
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("JobName", JobName)
        info.AddValue("JobObj", JobObj)
        info.AddValue("JobObjType", JobObjType)
        info.AddValue("JobObjStatus", CType(JobObjStatus, Int32))
        info.AddValue("JobObjRecordCount", JobObjRecordCount)
        info.AddValue("JobObjStartTime", JobObjStartTime)
        info.AddValue("JobObjCurTime", JobObjCurTime)
        info.AddValue("JobObjSecondsDiff", JobObjSecondsDiff)
        info.AddValue("JobObjRecsPerSecond", JobObjRecsPerSecond)

    End Sub

End Class
''' <summary>
''' A list of CRJobStatistics built on CollectionBase. XmlSerializer reads and writes it through the
''' typed Add and the Item indexer, and XmlInclude names the element type.
''' </summary>
<Serializable(), _
 XmlInclude(GetType(CRJobStatistics))> _
Public Class CRJobStatisticsCollection
    Inherits CollectionBase

    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The cast rejects any object that is not a CRJobStatistics with an InvalidCastException
    ''' before anything is added; Nothing passes through and is stored.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)
        Me.InnerList.Add(CType(Value, CRJobStatistics))
    End Sub

    Public Function Add(ByVal Value As CRJobStatistics) As CRJobStatistics
        Me.InnerList.Add(Value)
        Add = Value
    End Function

    ''' <summary>
    ''' Number of stored records.
    ''' </summary>
    Public Function LogEventCount() As Int32
        LogEventCount = Me.InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Int32) As CRJobStatistics
        Get
            Item = CType(Me.InnerList.Item(idx), CRJobStatistics)
        End Get
        Set(ByVal Value As CRJobStatistics)
            Me.InnerList.Item(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' The class does not override Equals, so the match is by reference, and the result is le
    ''' itself when present. If le is absent, the index is -1 and Item throws
    ''' ArgumentOutOfRangeException.
    ''' </summary>
    Public Function ItemData(ByVal le As CRJobStatistics) As CRJobStatistics
        Dim ind As Int32 = Me.InnerList.IndexOf(le)
        ItemData = CType(Me.InnerList.Item(ind), CRJobStatistics)
    End Function

    Public Function IndexOf(ByVal le As CRJobStatistics) As Int32
        Dim ind As Int32 = Me.InnerList.IndexOf(le)
        IndexOf = ind
    End Function

    ''' <summary>
    ''' Scans the whole list and keeps the last match, so duplicate keys resolve to the later entry;
    ''' -1 means no match. The comparison is case-sensitive under the default Option Compare Binary,
    ''' and VB treats Nothing as "", so a record with no JobName matches "".
    ''' </summary>
    Public Function IndexOf(ByVal JobName As String, ByVal JobObj As String) As Int32
        Dim tjs As CRJobStatistics
        IndexOf = -1
        For Each tjs In Me.InnerList
            If tjs.JobName = JobName And tjs.JobObj = JobObj Then
                IndexOf = Me.InnerList.IndexOf(tjs)
            End If
        Next
    End Function

    ''' <summary>
    ''' Removes the first element that is the same object as le; an absent le leaves the list
    ''' unchanged.
    ''' </summary>
    Public Sub Remove(ByVal le As CRJobStatistics)
        Me.InnerList.Remove(le)
    End Sub

    ''' <summary>
    ''' Looks up the element, then removes it by reference, so if the same object also sits at an
    ''' earlier position, that earlier slot is the one removed. A Nothing entry is left in place,
    ''' and an index out of range throws.
    ''' </summary>
    Public Sub Remove(ByVal Index As Int32)
        Dim le As CRJobStatistics
        le = CType(Me.InnerList.Item(Index), CRJobStatistics)
        If le Is Nothing Then
            ' do nothing
        Else
            Me.InnerList.Remove(le)
        End If
    End Sub

End Class
End Namespace
