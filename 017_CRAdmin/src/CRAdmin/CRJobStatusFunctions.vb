' Keeps a list of job status records in an XML file, one record per job name, and lets callers
' read, add, update or remove them. Every change is a full cycle: load the whole file into
' m_JobStatus, find the record by name, edit or append it, write the whole collection back, then
' drop the in-memory copy and close the stream. All file access goes through the single
' infile_stream field, opened by GetLockedFileHandle, which retries a failed open once a second
' until the timeout runs out. CRJobStatus is one record, stored as XML attributes, and
' CRJobStatusCollection is the typed list serialized as the file's root.
Imports System.IO
Imports System.Collections
Imports System.Threading
Imports System.Xml.Serialization

Namespace CRAdmin
Public Class CRJobStatusFunctions
    Private m_Filename As String
    ''' <summary>
    ''' Holds records only between a load and the next write; after any add, update or delete that
    ''' writes, it is set back to Nothing.
    ''' </summary>
    Private m_JobStatus As CRJobStatusCollection
    ''' <summary>
    ''' Seconds that GetLockedFileHandle keeps retrying an open before giving up.
    ''' </summary>
    Private m_FileTimeout As Integer
    Private infile_stream As FileStream  ' attempt at re-using filestream object to aid file open/close locks

    Sub New(ByVal filename As String, ByVal FileTimeout As Integer)
        m_Filename = filename
        m_JobStatus = Nothing
        ' Values under 30 are raised to 30, so 10 becomes 30 while 45 stays 45.
        If FileTimeout < 30 Then
            m_FileTimeout = 30
        Else
            m_FileTimeout = FileTimeout
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when no stream is open, so it can be called repeatedly. A successful
    ''' LoadJobStatusList leaves its read stream open, so after GetJobStatus or GetDataTable the
    ''' file stays open until this, or a later load or write, closes it.
    ''' </summary>
    Public Sub Cleanup()
        If Not (infile_stream Is Nothing) Then
            infile_stream.Close()
            infile_stream = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Overwrites any existing file with an empty collection, since the write uses FileMode.Create.
    ''' The write's own result isn't checked; success is judged by whether the file exists
    ''' afterwards, and m_JobStatus is left holding the empty collection.
    ''' </summary>
    Public Function CreateNew() As String
        Dim ErrorMessage As String
        ErrorMessage = "OK"
        Try
            m_JobStatus = New CRJobStatusCollection
            WriteJobStatusFile()
            Cleanup()
            If File.Exists(m_Filename) = False Then
                ErrorMessage = "Error Creating file"
            End If
        Catch ex As Exception
            ErrorMessage = ex.Message
        Finally
            Cleanup()
        End Try
        Return ErrorMessage
    End Function

    Public ReadOnly Property Filename() As String
        Get
            Return (m_Filename)
        End Get
    End Property

    Public ReadOnly Property FileTimeout() As Integer
        Get
            Return m_FileTimeout
        End Get
    End Property

    ''' <summary>
    ''' Returns whatever m_JobStatus holds at the moment: the loaded records after LoadJobStatusList
    ''' or GetJobStatus, but Nothing after AddOrUpdateStatus or DeleteJob has written the file back.
    ''' </summary>
    Public Property JobStatusCollection() As CRJobStatusCollection
        ' if data read, else return nothing (null)
        Get
            Return (m_JobStatus)
        End Get
        Set(ByVal Value As CRJobStatusCollection)
            m_JobStatus = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns Nothing only when the file can't be loaded; for a name not in the file, ItemData
    ''' returns a new default record with that name and status NotCompiled rather than Nothing.
    ''' </summary>
    Public Function GetJobStatus(ByVal JobName As String) As CRJobStatus
        Dim RetVal As CRJobStatus
        RetVal = Nothing
        If (LoadJobStatusList()) Then ' load from file (works out path etc)
            RetVal = m_JobStatus.ItemData(JobName)
        End If
        Return RetVal
    End Function
    ''' <summary>
    ''' A missing file is not an error: an empty collection is started and the write creates the
    ''' file. A failed load of an existing file returns False before any write, so a locked or
    ''' unreadable file is not overwritten with a partial list.
    ''' </summary>
    Public Function AddOrUpdateStatus(ByVal JobName As String, ByVal JobPath As String, _
                        ByVal JobType As CRJobStatus.JobTypes, ByVal JobStatus As CRJobStatus.StatusTypes, _
                        ByVal RunFromDate As String, ByVal RunFromTime As String, _
                        ByVal RunToDate As String, ByVal RunToTime As String) As Boolean
        Dim JobIndex As Integer
        Dim result As Boolean = True
        JobIndex = -1
        If File.Exists(m_Filename) Then
            If (LoadJobStatusList()) = False Then ' load from file (works out path etc)
                Return False
            End If
        Else
            m_JobStatus = New CRJobStatusCollection
        End If
        If Not (m_JobStatus Is Nothing) Then
            JobIndex = m_JobStatus.IndexOf(JobName)
            If JobIndex >= 0 Then
                'update
                m_JobStatus.Item(JobIndex).JobName = JobName
                ' Every field except ProcessID is overwritten; this overload leaves the stored
                ' ProcessID as it was.
                m_JobStatus.Item(JobIndex).JobPath = JobPath
                m_JobStatus.Item(JobIndex).JobType = JobType
                m_JobStatus.Item(JobIndex).JobStatus = JobStatus
                m_JobStatus.Item(JobIndex).RunFromDate = RunFromDate
                m_JobStatus.Item(JobIndex).RunFromTime = RunFromTime
                m_JobStatus.Item(JobIndex).RunToDate = RunToDate
                m_JobStatus.Item(JobIndex).RunToTime = RunToTime
                result = WriteJobStatusFile()
                m_JobStatus = Nothing
            Else
                ' append
                Dim LogRow As CRJobStatus = New CRJobStatus
                LogRow.JobName = JobName
                LogRow.JobPath = JobPath
                LogRow.JobType = JobType
                ' A new record always starts as NotCompiled; the JobStatus argument only takes
                ' effect when the job already exists.
                LogRow.JobStatus = CRJobStatus.StatusTypes.NotCompiled
                LogRow.RunFromDate = RunFromDate
                LogRow.RunFromTime = RunFromTime
                LogRow.RunToDate = RunToDate
                LogRow.RunToTime = RunToTime
                m_JobStatus.Add(LogRow)
                result = WriteJobStatusFile()
                m_JobStatus = Nothing
            End If

        End If
        Cleanup()
        Return result

    End Function
    ''' <summary>
    ''' Same load, find and write cycle as the other overload, but it also stores ProcessID and sets
    ''' only the date and time pair chosen by UpdateType.
    ''' </summary>
    Public Function AddOrUpdateStatus(ByVal JobName As String, _
        ByVal JobStatus As CRJobStatus.StatusTypes, ByVal JobType As CRJobStatus.JobTypes, _
        ByVal UpdateType As UpdateFromToFlag, _
        ByVal TheDate As String, ByVal TheTime As String, _
        ByVal sProcessID As String, _
        ByVal RelativePath As String) As Boolean
        Dim JobIndex As Integer
        Dim result As Boolean = True
        JobIndex = -1
        If File.Exists(m_Filename) Then
            If (LoadJobStatusList()) = False Then ' load from file (works out path etc)
                Return False
            End If
        Else
            m_JobStatus = New CRJobStatusCollection
        End If
        If Not (m_JobStatus Is Nothing) Then
            JobIndex = m_JobStatus.IndexOf(JobName)
            If JobIndex >= 0 Then
                'update
                m_JobStatus.Item(JobIndex).JobPath = RelativePath
                m_JobStatus.Item(JobIndex).JobName = JobName
                m_JobStatus.Item(JobIndex).JobStatus = JobStatus
                m_JobStatus.Item(JobIndex).ProcessID = sProcessID
                m_JobStatus.Item(JobIndex).JobType = JobType
                ' UpdateFrom touches only the RunFrom pair, UpdateTo only the RunTo pair, and
                ' UpdateBoth sets both pairs to the same date and time; the pair not chosen keeps
                ' its stored value.
                Select Case UpdateType
                    Case UpdateFromToFlag.UpdateFrom
                        m_JobStatus.Item(JobIndex).RunFromDate = TheDate
                        m_JobStatus.Item(JobIndex).RunFromTime = TheTime
                    Case UpdateFromToFlag.UpdateTo
                        m_JobStatus.Item(JobIndex).RunToDate = TheDate
                        m_JobStatus.Item(JobIndex).RunToTime = TheTime
                    Case UpdateFromToFlag.UpdateBoth
                        'update both
                        m_JobStatus.Item(JobIndex).RunFromDate = TheDate
                        m_JobStatus.Item(JobIndex).RunFromTime = TheTime
                        m_JobStatus.Item(JobIndex).RunToDate = TheDate
                        m_JobStatus.Item(JobIndex).RunToTime = TheTime
                End Select
                result = WriteJobStatusFile()
                m_JobStatus = Nothing
            Else
                ' append
                Dim LogRow As CRJobStatus = New CRJobStatus
                LogRow.JobName = JobName
                LogRow.JobPath = RelativePath
                ' As in the other overload, the JobStatus argument is ignored for a new record.
                LogRow.JobStatus = CRJobStatus.StatusTypes.NotCompiled
                LogRow.ProcessID = sProcessID
                LogRow.JobType = JobType
                ' For a new record the pair not chosen keeps the constructor's empty strings;
                ' UpdateTo on a new job, for example, leaves RunFromDate and RunFromTime empty.
                Select Case UpdateType
                    Case UpdateFromToFlag.UpdateFrom
                        LogRow.RunFromDate = TheDate
                        LogRow.RunFromTime = TheTime
                    Case UpdateFromToFlag.UpdateTo
                        LogRow.RunToDate = TheDate
                        LogRow.RunToTime = TheTime
                    Case UpdateFromToFlag.UpdateBoth
                        'update to and from on add
                        LogRow.RunFromDate = TheDate
                        LogRow.RunFromTime = TheTime
                        LogRow.RunToDate = TheDate
                        LogRow.RunToTime = TheTime
                End Select
                m_JobStatus.Add(LogRow)
                result = WriteJobStatusFile()
                m_JobStatus = Nothing
            End If

        End If
        Cleanup()
        Return result

    End Function
    ''' <summary>
    ''' Returns True when there is nothing to delete, either no file or no record with that name,
    ''' and then nothing is written. False comes only from a failed load of an existing file or a
    ''' failed write-back.
    ''' </summary>
    Public Function DeleteJob(ByVal JobName As String, ByVal RelativePath As String) As Boolean
        Dim JobIndex As Integer
        Dim result As Boolean = True
        JobIndex = -1
        If File.Exists(m_Filename) Then
            If (LoadJobStatusList()) = False Then ' load from file (works out path etc)
                Return False
            End If
        Else
            Return True
        End If

        If Not (m_JobStatus Is Nothing) Then
            JobIndex = m_JobStatus.IndexOf(JobName)
            If JobIndex >= 0 Then
                'remove
                m_JobStatus.Remove(JobIndex)
                result = WriteJobStatusFile()
                m_JobStatus = Nothing
            End If
        End If
        Cleanup()
        Return result

    End Function

    ''' <summary>
    ''' Starts from nothing, dropping the old collection and any open stream. The Finally block
    ''' makes the result follow m_JobStatus, so both a failed open and a deserialize exception give
    ''' False with m_JobStatus Nothing; on success the read stream stays open.
    ''' </summary>
    Public Function LoadJobStatusList() As Boolean
        Dim ReturnValue As Boolean
        ReturnValue = True
        m_JobStatus = Nothing
        Cleanup()
        Try
            ' FileShare.ReadWrite means this read handle doesn't stop other handles from opening
            ' the file later for reading or writing.
            If (GetLockedFileHandle(FileMode.Open, FileAccess.Read, FileShare.ReadWrite)) Then
                Dim theXMLDeserializer As XmlSerializer
                ' only attempt read if file exists.
                If infile_stream Is Nothing Then
                    'cant read; no file handle
                    ReturnValue = False
                Else
                    theXMLDeserializer = New XmlSerializer(GetType(CRJobStatusCollection))
                    m_JobStatus = CType(theXMLDeserializer.Deserialize(infile_stream), CRJobStatusCollection)
                    ReturnValue = True
                End If
            End If
        Catch ex As Exception
            ReturnValue = False
            m_JobStatus = Nothing ' destroy on error
            Cleanup()
        Finally
            If m_JobStatus Is Nothing Then
                ReturnValue = False
                Cleanup()
            Else
                ReturnValue = True
            End If
        End Try
        Return (ReturnValue)
    End Function
    ''' <summary>
    ''' Serializes the whole of m_JobStatus, which callers must set first; FileMode.Create truncates
    ''' the file, so any record not in the collection is gone afterwards. Exceptions become False,
    ''' and the stream is closed on every path.
    ''' </summary>
    Private Function WriteJobStatusFile() As Boolean
        Dim ReturnValue As Boolean
        ReturnValue = False
        Try
            Cleanup()
            ' While this handle writes, other handles may still open the file for reading but not
            ' for writing.
            If (GetLockedFileHandle(FileMode.Create, FileAccess.Write, FileShare.Read)) Then
                Dim theXMLSerializer As XmlSerializer
                theXMLSerializer = New XmlSerializer(GetType(CRJobStatusCollection))
                theXMLSerializer.Serialize(infile_stream, m_JobStatus)
                ReturnValue = True
            Else
                ReturnValue = False
            End If
        Catch ex As Exception
            ReturnValue = False
        Finally
            Cleanup()
        End Try
        Return (ReturnValue)
    End Function
    ''' <summary>
    ''' Opens m_Filename into infile_stream with the given mode, access and share flags. Returns
    ''' True with the stream set, or False with it Nothing; errors that waiting can't cure end the
    ''' loop at once.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess, ByVal fs As FileShare) As Boolean
        Dim ReturnValue As Boolean
        Dim RetryFlag As Boolean
        Dim RetryCount As Integer
        ReturnValue = False
        RetryFlag = True
        RetryCount = 0

        Do While (RetryFlag)
            Try
                infile_stream = New FileStream(m_Filename, fm, fa, fs)
                ReturnValue = True
                RetryFlag = False
            Catch ex As Exception
                infile_stream = Nothing
                ' A missing file or folder, or a path that cannot name a file, stays so: only other
                ' errors, such as a lock held by another process, are retried.
                RetryFlag = Not (TypeOf ex Is FileNotFoundException OrElse TypeOf ex Is DirectoryNotFoundException OrElse _
                                 TypeOf ex Is ArgumentException OrElse TypeOf ex Is NotSupportedException)
            Finally
                ' A success or a non-retryable error goes to the Else branch and ends the loop
                ' without sleeping.
                If Not (ReturnValue) AndAlso RetryFlag Then ' file could not be opened as required
                    RetryCount = RetryCount + 1
                    Thread.Sleep(1000)
                    ' Each failed open that is retried sleeps one second before this check, so the
                    ' timeout is a count of seconds spent retrying. With the minimum of 30, the open
                    ' is tried up to 31 times before giving up.
                    If (RetryCount > m_FileTimeout) Then
                        RetryFlag = False
                    End If
                Else
                    RetryFlag = False
                End If
            End Try
        Loop

        ' if, for whatever reason, stream object could not be set...
        If infile_stream Is Nothing Then
            ReturnValue = False
        End If

        Return (ReturnValue)
    End Function
    ''' <summary>
    ''' Builds a table named JobStatus with seven text columns; enums appear by name, so a Batch job
    ''' shows JobType as "Batch". JobPath and ProcessID are left out. When the load fails the table
    ''' has no columns, and a successful load leaves the read stream open.
    ''' </summary>
    Public Function GetDataTable() As DataTable
        ' read data, transfer to datatable, return datatable
        If (LoadJobStatusList() = False) Then ' read fails
            GetDataTable = New DataTable("JobStatus")
        Else
            Dim dt As DataTable
            If Not (m_JobStatus Is Nothing) Then
                dt = New DataTable("JobStatus")
                dt.Columns.Add(New DataColumn("JobName"))
                dt.Columns.Add(New DataColumn("JobType"))
                dt.Columns.Add(New DataColumn("JobStatus"))
                dt.Columns.Add(New DataColumn("JobRunFromDate"))
                dt.Columns.Add(New DataColumn("JobRunFromTime"))
                dt.Columns.Add(New DataColumn("JobRunToDate"))
                dt.Columns.Add(New DataColumn("JobRunToTime"))
                Dim JobInfo As CRJobStatus
                For Each JobInfo In m_JobStatus
                    Dim dr As DataRow = dt.NewRow()
                    dr("JobName") = JobInfo.JobName
                    dr("JobType") = JobInfo.JobType.ToString
                    dr("JobStatus") = JobInfo.JobStatus.ToString
                    dr("JobRunFromDate") = JobInfo.RunFromDate
                    dr("JobRunFromTime") = JobInfo.RunFromTime
                    dr("JobRunToDate") = JobInfo.RunToDate
                    dr("JobRunToTime") = JobInfo.RunToTime
                    dt.Rows.Add(dr)
                Next
            Else
                dt = New DataTable("JobStatus")
            End If
            GetDataTable = dt
        End If
    End Function

    ''' <summary>
    ''' Chooses which date and time pair the second AddOrUpdateStatus overload writes.
    ''' </summary>
    Public Enum UpdateFromToFlag
        UpdateFrom
        UpdateTo
        UpdateBoth
    End Enum

End Class

''' <summary>
''' XmlSerializer writes each public field as an XML attribute and enum fields by member name, so
''' renaming an enum member stops older files from loading. The ISerializable members serve runtime
''' formatters; XmlSerializer does not call them.
''' </summary>
<Serializable()> Public Class CRJobStatus
    Implements System.Runtime.Serialization.ISerializable

    Public Enum JobTypes
        Job
        Batch
    End Enum
    Public Enum StatusTypes
        Finished
        Running
        Aborted
        Stopped
        Ready
        NotCompiled
    End Enum
    <XmlAttribute("JobName")> Public JobName As String
    <XmlAttribute("JobType")> Public JobType As JobTypes
    <XmlAttribute("JobStatus")> Public JobStatus As StatusTypes
    <XmlAttribute("RunFromDate")> Public RunFromDate As String
    <XmlAttribute("RunFromTime")> Public RunFromTime As String
    <XmlAttribute("RunToDate")> Public RunToDate As String
    <XmlAttribute("RunToTime")> Public RunToTime As String
    <XmlAttribute("JobPath")> Public JobPath As String
    <XmlAttribute("ProcessID")> Public ProcessID As String

    ' Constructor needed to force defaults because of serialized hash-table read failure...
    Public Sub New()
        ' XmlSerializer builds each record through this constructor, so an attribute missing from
        ' the file keeps these defaults; a record without ProcessID reads back as "0".
        JobName = ""
        JobType = JobTypes.Job
        JobStatus = StatusTypes.NotCompiled
        RunFromDate = ""
        RunToDate = ""
        RunFromTime = ""
        RunToTime = ""
        JobPath = ""
        ProcessID = "0"
    End Sub

    ' deserialization constructor/function
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        ' derserialize CRJobStatus objects
        Try
            ' Each field is read in its own Try, so a missing or mistyped entry only affects that
            ' field; strings then fall back to Nothing, not to the empty defaults of the
            ' parameterless constructor.
            JobName = CStr(info.GetValue("JobName", GetType(String)))
        Catch ex As Exception
            JobName = Nothing
        End Try
        Try
            ' Codes follow the JobTypes declaration order, 0 for Job and 1 for Batch; any other
            ' code, or a missing entry, gives Job.
            Select Case CInt(info.GetValue("JobType", GetType(Integer)))
                Case 0
                    JobType = JobTypes.Job
                Case 1
                    JobType = JobTypes.Batch
                Case Else
                    JobType = JobTypes.Job
            End Select
        Catch ex As Exception
            JobType = JobTypes.Job
        End Try
        'job status
        Try
            ' Codes 0 to 5 match StatusTypes in declaration order; an out-of-range code such as 9
            ' gives Ready, but a missing or unreadable entry gives Finished.
            Select Case CInt(info.GetValue("JobStatus", GetType(Integer)))
                Case 0
                    JobStatus = StatusTypes.Finished
                Case 1
                    JobStatus = StatusTypes.Running
                Case 2
                    JobStatus = StatusTypes.Aborted
                Case 3
                    JobStatus = StatusTypes.Stopped
                Case 4
                    JobStatus = StatusTypes.Ready
                Case 5
                    JobStatus = StatusTypes.NotCompiled
                Case Else
                    JobStatus = StatusTypes.Ready
            End Select
        Catch ex As Exception
            JobStatus = StatusTypes.Finished
        End Try
        'dates etc
        Try
            RunFromDate = CStr(info.GetValue("RunFromDate", GetType(String)))
        Catch ex As Exception
            RunFromDate = Nothing
        End Try
        Try
            RunFromTime = CStr(info.GetValue("RunFromTime", GetType(String)))
        Catch ex As Exception
            RunFromTime = Nothing
        End Try
        Try
            RunToDate = CStr(info.GetValue("RunToDate", GetType(String)))
        Catch ex As Exception
            RunToDate = Nothing
        End Try
        Try
            RunToTime = CStr(info.GetValue("RunToTime", GetType(String)))
        Catch ex As Exception
            RunToTime = Nothing
        End Try
        Try
            JobPath = CStr(info.GetValue("JobPath", GetType(String)))
        Catch ex As Exception
            JobPath = Nothing
        End Try
        Try
            ProcessID = CStr(info.GetValue("ProcessID", GetType(String)))
        Catch ex As Exception
            ProcessID = Nothing
        End Try
    End Sub
    ' serialization function
    Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
        ' Enums are stored as Integer to match the CInt reads in the deserialization constructor;
        ' reordering either enum changes what stored codes mean.
        info.AddValue("JobName", JobName)
        info.AddValue("JobType", CInt(JobType))
        info.AddValue("JobStatus", CInt(JobStatus))
        info.AddValue("RunFromDate", RunFromDate)
        info.AddValue("RunFromTime", RunFromTime)
        info.AddValue("RunToDate", RunToDate)
        info.AddValue("RunToTime", RunToTime)
        info.AddValue("JobPath", JobPath)
        info.AddValue("ProcessID", ProcessID)
    End Sub
End Class

''' <summary>
''' Typed list kept in CollectionBase's InnerList; name lookups scan the whole list, and the
''' collection is the root object written to and read from the file.
''' </summary>
<Serializable(), XmlInclude(GetType(CRJobStatus))> Public Class CRJobStatusCollection
    Inherits CollectionBase

    ''' <summary>
    ''' Casts its Object argument, so anything other than a CRJobStatus throws InvalidCastException;
    ''' an argument typed CRJobStatus at compile time binds to the typed overload below, which also
    ''' returns the added record.
    ''' </summary>
    Public Sub Add(ByVal Value As Object)
        InnerList.Add(CType(Value, CRJobStatus))
    End Sub
    Public Function Add(ByVal Value As CRJobStatus) As CRJobStatus
        InnerList.Add(Value)
        Return Value
    End Function

    Public Function LogEventCount() As Integer
        Return InnerList.Count
    End Function

    Default Public Property Item(ByVal idx As Integer) As CRJobStatus
        Get
            Return CType(InnerList(idx), CRJobStatus)
        End Get
        Set(ByVal Value As CRJobStatus)
            InnerList(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' Finds the record by reference through InnerList.IndexOf; when le is not in the list the
    ''' index is -1 and the indexer throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Function ItemData(ByVal le As CRJobStatus) As CRJobStatus
        Dim i As Integer
        i = InnerList.IndexOf(le)
        ItemData = CType(InnerList(i), CRJobStatus)
    End Function
    ''' <summary>
    ''' An unknown name yields a new default record with JobName set, and that record is not added
    ''' to the list.
    ''' </summary>
    Public Function ItemData(ByVal JobName As String) As CRJobStatus
        Dim i As Integer
        i = Me.IndexOf(JobName)
        If i >= 0 Then
            Return CType(InnerList(i), CRJobStatus)
        Else
            Dim jsRet As New CRJobStatus
            jsRet.JobName = JobName
            Return jsRet
        End If
    End Function

    Public Function IndexOf(ByVal le As CRJobStatus) As Integer
        IndexOf = InnerList.IndexOf(le)
    End Function
    ''' <summary>
    ''' Compares JobName with = across the whole list and keeps the last match, so with duplicate
    ''' names the later record wins, and InnerList.IndexOf then finds that object's position by
    ''' reference. Returns -1 for no match or an empty list.
    ''' </summary>
    Public Function IndexOf(ByVal Index As String) As Integer
        Dim theIndex As Integer
        Dim theObject As CRJobStatus
        theIndex = -1
        For Each theObject In InnerList
            If theObject.JobName = Index Then
                theIndex = InnerList.IndexOf(theObject)
            End If
        Next
        IndexOf = theIndex
    End Function

    Public Sub Remove(ByVal le As CRJobStatus)
        InnerList.Remove(le)
    End Sub
    ''' <summary>
    ''' Fetches the item at Index and removes that object; an index outside 0 to Count-1, including
    ''' the -1 that IndexOf(String) gives for an unknown name, throws ArgumentOutOfRangeException,
    ''' which is why DeleteJob checks for &gt;= 0 first.
    ''' </summary>
    Public Sub Remove(ByVal Index As Integer)
        Dim le As CRJobStatus
        le = CType(InnerList.Item(Index), CRJobStatus)
        If Not le Is Nothing Then
            InnerList.Remove(le)
        End If
    End Sub

End Class
End Namespace
