' Wraps the file-based interface to a cache-building job: it reads the job's status and statistics
' files, asks the job to stop through a control file and polls until it does, and reads the
' fixed-width cache file in blocks of records. Callers set the path fields before calling any
' method. Failures are reported through LastError rather than thrown, and each public method
' clears it first. Cache reads take every record to be as long as the first line plus a
' two-character CrLf, so counts and byte offsets come from that one measurement, retaken by
' GetRecordLength on every call.
Imports System.IO

Public Class CRCacheWorker

    ''' <summary>
    ''' Opened only through GetFileHandle, so every cache read here shares its open mode and sharing
    ''' settings.
    ''' </summary>
    Public JobCacheFile As String
    Public JobStatusFile As String
    Public JobStatisticsFile As String
    Public JobControlFile As String
    ''' <summary>
    ''' Holds the message from the most recent failing step. Helpers also clear it on entry, so
    ''' after a chain of calls it reflects only the last step that ran.
    ''' </summary>
    Public LastError As String = ""
    Public CacheJobName As String
    Public RecordBlockSize As Integer = 500
    ''' <summary>
    ''' Written only by GetTotalNumRecords, which resets it to 0 before counting, so a failed count
    ''' leaves 0 rather than a stale value.
    ''' </summary>
    Public CurrentNumRecords As Long


    ''' <summary>
    ''' Loads the job status list and returns a copy of the last entry it holds. It returns Nothing
    ''' if the file is absent, the load fails, the list is empty or an exception occurs, with
    ''' LastError saying which.
    ''' </summary>
    Public Function GetCacheJobStatus() As CRAdmin.CRAdmin.CRJobStatus

        Dim objCRC As New CRAppConfig.CR.CRConfigFile
        Dim objCRJobStatusTemp As CRAdmin.CRAdmin.CRJobStatus
        Dim intServerTimeout As Integer = objCRC.ConfigSettings.ServerTimeout
        objCRC.Cleanup()
        objCRC = Nothing
        ' Keeps the wait passed to the status loader at no less than 30 seconds, even when the
        ' configured value is lower or zero.
        If intServerTimeout < 30 Then
            intServerTimeout = 30
        End If
        Try
            Dim lRes As Boolean = True
            Dim objCRJobStatus As CRAdmin.CRAdmin.CRJobStatus
            Dim objCRJobStatusCollection As CRAdmin.CRAdmin.CRJobStatusCollection
            Dim objCRJobStatusFunctions As CRAdmin.CRAdmin.CRJobStatusFunctions
            objCRJobStatusTemp = Nothing
            LastError = ""

            objCRJobStatusFunctions = New CRAdmin.CRAdmin.CRJobStatusFunctions(JobStatusFile, intServerTimeout)
            ' The load is attempted before the existence check. When the file is present but the
            ' load returns False, the file is reported as missing or locked.
            lRes = objCRJobStatusFunctions.LoadJobStatusList()
            If System.IO.File.Exists(JobStatusFile) Then
                If lRes = True Then
                    objCRJobStatusCollection = objCRJobStatusFunctions.JobStatusCollection
                Else
                    LastError = "Job Status File does not exist or is currently locked by another process"
                    objCRJobStatusCollection = Nothing
                End If
                If Not (objCRJobStatusCollection Is Nothing) Then
                    ' Each pass replaces the previous copy, so with three entries only the third
                    ' is returned.
                    For Each objCRJobStatus In objCRJobStatusCollection
                        objCRJobStatusTemp = New CRAdmin.CRAdmin.CRJobStatus
                        objCRJobStatusTemp.JobName = objCRJobStatus.JobName
                        objCRJobStatusTemp.JobPath = objCRJobStatus.JobPath
                        objCRJobStatusTemp.JobStatus = objCRJobStatus.JobStatus
                        objCRJobStatusTemp.JobType = objCRJobStatus.JobType
                        objCRJobStatusTemp.ProcessID = objCRJobStatus.ProcessID
                        objCRJobStatusTemp.RunFromDate = objCRJobStatus.RunFromDate
                        objCRJobStatusTemp.RunFromTime = objCRJobStatus.RunFromTime
                        objCRJobStatusTemp.RunToDate = objCRJobStatus.RunToDate
                        objCRJobStatusTemp.RunToTime = objCRJobStatus.RunToTime
                    Next
                End If
            Else
                LastError = "Job Status File does not exist"
            End If

            objCRJobStatusFunctions.Cleanup()
            objCRJobStatusFunctions = Nothing

        Catch ex As Exception
            LastError = ex.Message
        End Try

        Return objCRJobStatusTemp

    End Function


    ''' <summary>
    ''' Works like GetCacheJobStatus, but only entries whose JobObj text contains "Temporary Cache
    ''' File" are copied. The last matching entry is returned, or Nothing if none match.
    ''' </summary>
    Public Function GetCacheJobStatistics() As CRAdmin.CRAdmin.CRJobStatistics
        Dim objCRC As New CRAppConfig.CR.CRConfigFile
        Dim objCRJobStatisticsTemp As CRAdmin.CRAdmin.CRJobStatistics
        Dim intServerTimeout As Integer = objCRC.ConfigSettings.ServerTimeout
        objCRC.Cleanup()
        objCRC = Nothing
        If intServerTimeout < 30 Then
            intServerTimeout = 30
        End If
        Try
            Dim lRes As Boolean = True
            Dim objCRJobStatistics As CRAdmin.CRAdmin.CRJobStatistics
            Dim objCRJobStatisticsCollection As CRAdmin.CRAdmin.CRJobStatisticsCollection
            Dim objCRJobStatisticsFunctions As CRAdmin.CRAdmin.CRJobStatisticsFunctions

            objCRJobStatisticsTemp = Nothing
            LastError = ""

            objCRJobStatisticsFunctions = New CRAdmin.CRAdmin.CRJobStatisticsFunctions(JobStatisticsFile, intServerTimeout)
            lRes = objCRJobStatisticsFunctions.LoadJobStatisticsList()
            If System.IO.File.Exists(JobStatisticsFile) Then
                If lRes = True Then
                    objCRJobStatisticsCollection = objCRJobStatisticsFunctions.JobStatisticsCollection
                Else
                    LastError = "Job Statistics File does not exist or is currently locked by another process"
                    objCRJobStatisticsCollection = Nothing
                End If
                If Not (objCRJobStatisticsCollection Is Nothing) Then
                    For Each objCRJobStatistics In objCRJobStatisticsCollection
                        ' InStr returns the 1-based position of the match, or 0 when the text is
                        ' absent, so > 0 means the phrase appears anywhere in JobObj.
                        If InStr(objCRJobStatistics.JobObj, "Temporary Cache File") > 0 Then
                            objCRJobStatisticsTemp = New CRAdmin.CRAdmin.CRJobStatistics
                            objCRJobStatisticsTemp.JobName = objCRJobStatistics.JobName
                            objCRJobStatisticsTemp.JobObj = objCRJobStatistics.JobObj
                            objCRJobStatisticsTemp.JobObjCurTime = objCRJobStatistics.JobObjCurTime
                            objCRJobStatisticsTemp.JobObjRecordCount = objCRJobStatistics.JobObjRecordCount
                            objCRJobStatisticsTemp.JobObjRecsPerSecond = objCRJobStatistics.JobObjRecsPerSecond
                            objCRJobStatisticsTemp.JobObjSecondsDiff = objCRJobStatistics.JobObjSecondsDiff
                            objCRJobStatisticsTemp.JobObjStartTime = objCRJobStatistics.JobObjStartTime
                            objCRJobStatisticsTemp.JobObjStatus = objCRJobStatistics.JobObjStatus
                            objCRJobStatisticsTemp.JobObjType = objCRJobStatistics.JobObjType
                        End If
                    Next
                End If
            Else
                LastError = "Job Statistics File does not exist"
            End If

            objCRJobStatisticsFunctions.Cleanup()
            objCRJobStatisticsFunctions = Nothing

        Catch ex As Exception
            LastError = ex.Message
        End Try

        Return objCRJobStatisticsTemp

    End Function

    ''' <summary>
    ''' Returns True only once the job is seen not running. Timeout is used both as the control
    ''' file's wait and as the number of one-second polls.
    ''' </summary>
    Public Function StopCacheJob(ByVal Timeout As Integer) As Boolean
        Dim intTimeout As Integer = Timeout
        Dim i As Integer
        LastError = ""
        StopCacheJob = False
        ' Without both the control file and the status file, it returns False without signalling
        ' the job.
        If File.Exists(JobControlFile) = False Then
            Exit Function
        End If
        If File.Exists(JobStatusFile) = False Then
            Exit Function
        End If
        Dim objCRJobControl As CRAdmin.CRAdmin.CRJobControl
        Dim objCRJobStatus As CRAdmin.CRAdmin.CRJobStatus = Nothing
        Try
            objCRJobStatus = GetCacheJobStatus()
            ' A job that is not running counts as already stopped, so no stop flag is written. A job
            ' whose status cannot be read is still asked to stop.
            If Not (objCRJobStatus Is Nothing) AndAlso objCRJobStatus.JobStatus <> CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Running Then
                Return True
            End If
            ' Writes the Exit_Job flag, which the job must pick up itself. This method only
            ' observes the result through the status file.
            objCRJobControl = New CRAdmin.CRAdmin.CRJobControl(JobControlFile, intTimeout)
            If Not (objCRJobControl Is Nothing) Then
                objCRJobControl.SetFlag(CRAdmin.CRAdmin.CRJobControl.ControlTypes.Exit_Job)
                objCRJobControl.CleanUp()
            End If
            objCRJobControl = Nothing
            ' The bounds are inclusive, so Timeout = 10 gives up to 11 status reads with a
            ' one-second sleep after each one that still shows Running.
            For i = 0 To intTimeout
                objCRJobStatus = Nothing
                objCRJobStatus = GetCacheJobStatus()
                ' If the status becomes unreadable after the flag is written, the loop stops and
                ' the method returns False.
                If objCRJobStatus Is Nothing Then
                    Exit For
                End If
                If objCRJobStatus.JobStatus <> CRAdmin.CRAdmin.CRJobStatus.StatusTypes.Running Then
                    StopCacheJob = True
                    Exit For
                End If
                Threading.Thread.Sleep(1000)
            Next
        Catch ex As Exception
            LastError = ex.Message
        Finally
            If Not (objCRJobControl Is Nothing) Then
                objCRJobControl.CleanUp()
                objCRJobControl = Nothing
            End If
            If Not (objCRJobStatus Is Nothing) Then
                objCRJobStatus = Nothing
            End If
        End Try
        Return StopCacheJob
    End Function
    ''' <summary>
    ''' Measures a record as the character count of the first line of the cache file, without its
    ''' line terminator. It returns 0 if the file cannot be opened or is empty. Byte offsets built
    ''' from it match the file only when each character is stored as one byte.
    ''' </summary>
    Private Function GetRecordLength() As Long
        Dim fs As FileStream
        Dim rs As StreamReader
        Dim lRecordLength As Long = 0
        Dim s As String = ""
        LastError = ""
        ' open the file
        Try
            fs = GetFileHandle(FileMode.Open, FileAccess.ReadWrite)
            If Not (fs Is Nothing) Then
                rs = New StreamReader(fs)
                If Not (rs Is Nothing) Then
                    ' Peek returns -1 at end of stream, so an empty file leaves the length at 0.
                    If rs.Peek > -1 Then
                        s = rs.ReadLine
                        lRecordLength = s.Length
                    End If
                End If
            End If
        Catch ex As Exception
            LastError = ex.Message
        Finally
            If Not (rs Is Nothing) Then
                rs.Close()
                rs = Nothing
            End If
            If Not (fs Is Nothing) Then
                fs.Close()
                fs = Nothing
            End If
        End Try
        Return lRecordLength
    End Function

    ''' <summary>
    ''' Returns records lFrom to lTo (1-based, inclusive) as raw bytes, without the CrLf after the
    ''' last record. With 98-character lines the step is 100 bytes. lFrom = 501 and lTo = 1000 then
    ''' give start 50000 and size 1000*100 - 2 - 50000 = 49998. Returns Nothing if the cache cannot
    ''' be opened or reading throws.
    ''' </summary>
    Public Function ReadBlock(ByVal lFrom As Long, ByVal lTo As Long) As MemoryStream
        Dim fs As FileStream
        Dim s As String = ""
        Dim lRecordLength As Long = 0
        Dim lBufferSize As Long
        Dim lFilePos As Long
        Dim lTestLen As Long
        Dim sBuffer() As Byte
        Dim lFileSize As Long
        Dim ms As MemoryStream
        Dim fsw As FileStream
        ' Record numbering starts at 1, so smaller values are treated as the first record.
        If lFrom < 1 Then
            lFrom = 1
        End If
        LastError = ""
        Try
            ' we will fist open the Cache file to find out how long each line is
            lRecordLength = GetRecordLength()
            ' since We will write a CrLf to the output buffer, we need to increase the record length by 2
            lRecordLength += 2
            ' find out the File Pos We should start at
            lFilePos = (lFrom - 1) * lRecordLength
            ' now find out how many bytes we need to read
            lBufferSize = ((lTo * lRecordLength) - 2) - lFilePos
            fs = GetFileHandle(FileMode.Open, FileAccess.ReadWrite)
            If Not (fs Is Nothing) Then
                lFileSize = fs.Length
                lTestLen = lFileSize - lFilePos
                ' This trims a request that runs past the end of the file to the bytes that
                ' remain. A start beyond the end gives a negative size, which is then floored at
                ' 0.
                If lTestLen < lBufferSize Then
                    lBufferSize = lTestLen
                End If
                If lBufferSize < 0 Then
                    lBufferSize = 0
                End If
                fs.Position = lFilePos
                ' With a size of 0 this declares an array of upper bound -1, which is empty, so an
                ' empty stream is returned rather than an error.
                ReDim sBuffer((lBufferSize - 1))
                fs.Read(sBuffer, 0, lBufferSize)
                ' After Write the stream's Position is at its end, so a caller must seek back to 0
                ' before reading the block.
                ms = New MemoryStream(lBufferSize)
                ms.Write(sBuffer, 0, sBuffer.Length)
            Else
                ms = Nothing
            End If
        Catch ex As Exception
            LastError = ex.Message
        Finally
            If Not (fs Is Nothing) Then
                fs.Close()
                fs = Nothing
            End If
        End Try
        ' In order to facilitate debugging, dump the memory stream to a file
        Dim s1 As String = System.AppDomain.CurrentDomain.BaseDirectory
        ' Ensures the base directory ends with a separator before the dump file name is appended.
        If s1(s1.Length - 1) <> "\" Then
            s1 &= "\"
        End If
        ' The dump file is replaced on every call. WriteTo copies the stream's whole contents
        ' regardless of Position. Any error while dumping is swallowed, so LastError still
        ' reflects the read.
        If Not (ms Is Nothing) Then
            Try
                If File.Exists(s1 & "CACHEDUMP.TXT") Then
                    File.Delete(s1 & "CACHEDUMP.TXT")
                End If
                fsw = New FileStream(s1 & "CACHEDUMP.TXT", FileMode.Create)
                If Not (fsw Is Nothing) Then
                    ms.WriteTo(fsw)
                    fsw.Flush()
                    fsw.Close()
                    fsw = Nothing
                End If
            Catch
            Finally
                If Not (fsw Is Nothing) Then
                    fsw.Close()
                    fsw = Nothing
                End If
            End Try
        Else
            ' When no block was produced, the dump file holds a single marker line instead, so it
            ' never keeps an earlier call's data.
            Dim srw As StreamWriter
            Try
                If File.Exists(s1 & "CACHEDUMP.TXT") Then
                    File.Delete(s1 & "CACHEDUMP.TXT")
                End If
                fsw = New FileStream(s1 & "CACHEDUMP.TXT", FileMode.Create)
                If Not (fsw Is Nothing) Then
                    srw = New StreamWriter(fsw)
                    srw.WriteLine("MemoryStream Is Nothing")
                    srw.Flush()
                    srw.Close()
                    fsw.Flush()
                    fsw.Close()
                End If
                fsw = Nothing
            Catch
            Finally
                If Not (fsw Is Nothing) Then
                    fsw.Close()
                    fsw = Nothing
                End If
                If Not (srw Is Nothing) Then
                    srw.Close()
                    srw = Nothing
                End If
            End Try
        End If
        Return ms
    End Function

    ''' <summary>
    ''' Estimates the record count from the file length and the first line's length, and stores it
    ''' in CurrentNumRecords as well as returning it.
    ''' </summary>
    Public Function GetTotalNumRecords() As Long
        Dim fs As FileStream
        Dim lRecordLength As Long = 0
        Dim lNumRecords As Long = 0
        CurrentNumRecords = lNumRecords
        LastError = ""
        ' open the file
        Try
            ' we will fist open the Cache file to find out how long each line is
            lRecordLength = GetRecordLength()
            ' add a CrLf
            lRecordLength += 2
            fs = GetFileHandle(FileMode.Open, FileAccess.ReadWrite)
            If Not (fs Is Nothing) Then
                If fs.Length > 0 And lRecordLength > 0 Then
                    ' The last record may lack its CrLf, so 2 is added before dividing. Three
                    ' 98-character records with two separators give (294 + 4 + 2) / 100 = 3. A
                    ' trailing CrLf gives 302 / 100, which CLng rounds to 3.
                    lNumRecords = CLng((fs.Length + 2) / lRecordLength)
                    CurrentNumRecords = lNumRecords
                End If
            End If
        Catch ex As Exception
            LastError = ex.Message
        Finally
            If Not (fs Is Nothing) Then
                fs.Close()
                fs = Nothing
            End If
        End Try
        Return lNumRecords
    End Function
    ''' <summary>
    ''' Opens the cache with the given mode and access. It returns Nothing and sets LastError when
    ''' the open fails, so callers test for Nothing instead of catching.
    ''' </summary>
    Private Function GetFileHandle(ByVal fm As FileMode, ByVal fa As FileAccess) As FileStream
        LastError = ""
        Try
            ' FileShare.ReadWrite lets this open succeed while another process, such as the
            ' running job, still has the cache open for writing.
            GetFileHandle = New FileStream(JobCacheFile, fm, fa, FileShare.ReadWrite)
        Catch ex As Exception
            LastError = ex.Message
            GetFileHandle = Nothing
        Finally
        End Try
    End Function
End Class
