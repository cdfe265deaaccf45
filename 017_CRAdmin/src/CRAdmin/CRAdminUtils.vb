' Keeps named text parameters in an XML file, substitutes them into text, hands out increasing
' numbers from a second XML file, and starts external processes. CRParameterFunctions and
' CRUniqueId follow one pattern: a private GetLockedFileHandle opens the file with no sharing,
' retrying once a second until a timeout, and the stream it opens stays in infile_stream until
' Cleanup closes it. Read-modify-write calls load through a read-write stream and let the matching
' write method truncate and rewrite that same stream, so the exclusive lock covers the whole
' update. CRParametersCollection is the list serialized to the parameter file. CRProcess runs a
' command either waiting for its output, under an optional time limit, or without waiting.
Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Threading
Imports System.Runtime.Serialization


Namespace CRAdmin
''' <summary>
''' Each public operation loads or builds the collection in m_Parameter, works on it, writes it back
''' when it changes anything, then drops it and closes the file; Replace is the exception and keeps
''' what it loaded for later calls.
''' </summary>
Public Class CRParameterFunctions

    ''' <summary>
    ''' Full path of the XML parameter file; its folder is taken as the text before the last
    ''' backslash.
    ''' </summary>
    Private m_Filename As String
    Private m_Parameter As CRParametersCollection = Nothing
    ''' <summary>
    ''' Number of one-second retries GetLockedFileHandle allows before giving up on the lock.
    ''' </summary>
    Private m_FileTimeout As Integer
    ''' <summary>
    ''' Open stream on the parameter file; because it is opened with FileShare.None, no one else can
    ''' open the file while it is set.
    ''' </summary>
    Private infile_stream As FileStream
    ''' <summary>
    ''' Text built by ProcessException for the most recent error; it is only ever overwritten, never
    ''' cleared, so it can still describe an earlier failed lock attempt after a later call
    ''' succeeds.
    ''' </summary>
    Private m_LastError As String

#Region "Initialization Routines"

    Public Sub New(ByVal filename As String, ByVal FileTimeout As Integer)
        MyBase.New()
        m_Filename = filename
        m_Parameter = Nothing

        ' A failure to find or create the folder is ignored here; it shows up later when the file
        ' itself cannot be opened.
        Try
            Dim ParamPath As String = ExtractParamPath(filename)
            If Not Directory.Exists(ParamPath) Then
                Directory.CreateDirectory(ParamPath)
            End If
        Catch
        End Try

        ' Values below 30 are raised to 30, e.g. 5 becomes 30; the FileTimeout property setter
        ' applies no such floor.
        If FileTimeout < 30 Then
            m_FileTimeout = 30
        Else
            m_FileTimeout = FileTimeout
        End If
    End Sub

    Public Sub New()
        MyBase.New()
        m_Filename = ""
        m_Parameter = Nothing
        m_FileTimeout = 30
    End Sub

    ''' <summary>
    ''' Returns everything before the last backslash, e.g. C:\data\params.xml gives C:\data.
    ''' </summary>
    Private Function ExtractParamPath(ByVal FullFileName As String) As String
        Dim i As Integer
        Dim result As String

        Try
            result = FullFileName
            ' Scans backwards; if no backslash is found the loop ends with i at -1, Substring then
            ' throws, and the catch returns an empty string.
            For i = result.Length - 1 To 0 Step -1
                If result(i) = "\" Then
                    Exit For
                End If
            Next
            result = FullFileName.Substring(0, i)
        Catch ex As Exception
            result = ""
        Finally
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Closing the stream releases the exclusive lock; every public operation ends here so no lock
    ''' outlives a call.
    ''' </summary>
    Public Sub Cleanup()
        If Not infile_stream Is Nothing Then
            infile_stream.Close()
            infile_stream = Nothing
        End If
    End Sub


    Public Property Parameters() As CRParametersCollection

        Get
            Return m_Parameter
        End Get
        Set(ByVal Value As CRParametersCollection)
            m_Parameter = Value
        End Set
    End Property


    Public Property Filename() As String
        Get
            Return m_Filename
        End Get
        Set(ByVal Value As String)
            m_Filename = Value
        End Set
    End Property


    Public Property FileTimeout() As Integer
        Get
            Return m_FileTimeout
        End Get
        Set(ByVal Value As Integer)
            m_FileTimeout = Value
        End Set
    End Property

    Public ReadOnly Property LastError() As String
        Get
            Return m_LastError
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Builds the message from the exception text, then the inner exception text in brackets, then
    ''' the caller's note, then a blank line and the stack trace, each on its own line. The result
    ''' is stored in m_LastError.
    ''' </summary>
    Private Sub ProcessException(ByVal Ex As Exception, ByVal udf As String)
        Dim msg As String = ""
        Dim crLF As String = ControlChars.CrLf

        If Not Ex Is Nothing Then
            msg = Ex.Message
            If Not Ex.InnerException Is Nothing Then
                msg = msg + crLF + " [" + Ex.InnerException.Message + "]"
            End If
            If Not udf Is Nothing Then
                msg = msg + crLF + udf
            End If

            If Not Ex.StackTrace Is Nothing Then
                msg = msg + crLF + crLF + Ex.StackTrace
            End If
        End If

        m_LastError = msg
    End Sub

    ''' <summary>
    ''' Overwrites the file with the given collection, or with an empty one when Nothing is passed,
    ''' without reading what was there.
    ''' </summary>
    Public Function CreateParameters(ByVal crp As CRParametersCollection) As Boolean
        Dim result As Boolean

        Try
            result = True
            m_Parameter = crp
            If m_Parameter Is Nothing Then
                m_Parameter = New CRParametersCollection
            End If
            result = WriteParameterFile()

        Catch e As Exception
            ProcessException(e, "In CreateParameters")
            result = False
        Finally
            ' The collection is dropped after saving, so a later Replace rereads the file instead
            ' of using this list.
            m_Parameter = Nothing
            Cleanup()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Names match ignoring case and surrounding spaces, so AddParameter("PATH", v) updates an
    ''' existing entry " path ". Every matching entry gets the new value; otherwise a new entry is
    ''' appended with the name exactly as given.
    ''' </summary>
    Public Function AddParameter( _
        ByVal pName As String, _
        ByVal pValue As String) As Boolean

        Dim result As Boolean
        Dim exists As Boolean
        Dim p As CRParameter
        Dim curr As CRParameter

        Try
            result = True
            ' An existing file is loaded through a read-write stream so its lock is still held
            ' when WriteParameterFile rewrites it; a missing file starts from an empty list and is
            ' created on write.
            If System.IO.File.Exists(m_Filename) Then
                ' If an existing file cannot be loaded, nothing is written and False is returned.
                If Not LoadParameterListForUpdate() Then
                    result = False
                End If
            Else
                m_Parameter = New CRParametersCollection
            End If

            If Not m_Parameter Is Nothing Then
                exists = False
                For Each curr In m_Parameter
                    If (curr.pName.ToUpper().Trim() = pName.ToUpper().Trim()) Then
                        exists = True
                        curr.pValue = pValue
                    End If
                Next
                If Not exists Then
                    p = New CRParameter()
                    p.pName = pName
                    p.pValue = pValue
                    m_Parameter.Add(p)
                End If

                result = WriteParameterFile()
            End If

        Catch e As Exception
            ProcessException(e, "In AddParameter")
            result = False
        Finally
            m_Parameter = Nothing
            Cleanup()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Replaces each token of the form &lt;CRP&gt;name&lt;/CRP&gt; with that parameter's value,
    ''' e.g. with Env=PROD the text "db-&lt;CRP&gt;Env&lt;/CRP&gt;" becomes "db-PROD". Names are
    ''' trimmed but matched with exact case. Parameters are applied in list order, so a value that
    ''' itself contains a later token is replaced too.
    ''' </summary>
    Public Function Replace(ByVal sText As String) As String
        Dim p As CRParameter
        Dim Result As String

        Try
            If sText = "" Then
                Return sText
            End If

            ' Unlike the other public methods, Replace leaves the loaded list in m_Parameter, so
            ' later calls on the same instance reuse it without rereading the file until another
            ' method clears it.
            If m_Parameter Is Nothing Then
                LoadParameterList()
            End If

            If Not m_Parameter Is Nothing Then
                Result = sText

                For Each p In m_Parameter
                    Result = Result.Replace("<CRP>" + p.pName.Trim() + "</CRP>", p.pValue)
                Next
            Else
                Result = sText
            End If
        Catch e As Exception
            ProcessException(e, "In CRParameters.Replace")
            ' On any error the input text is returned unchanged and the error is kept in
            ' LastError.
            Result = sText
        Finally
            p = Nothing
            Cleanup()
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' Writes an empty collection; FileMode.Create truncates the file, so all stored parameters are
    ''' lost.
    ''' </summary>
    Public Function ClearParameters() As Boolean
        Dim result As Boolean = True

        Try
            m_Parameter = New CRParametersCollection
            result = WriteParameterFile()
        Catch e As Exception
            ProcessException(e, "In ClearParameters")
            result = False
        Finally
            m_Parameter = Nothing
            Cleanup()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Loads the whole file into m_Parameter under a read lock; a missing file is first created
    ''' holding an empty list. The return value is decided in Finally, purely by whether m_Parameter
    ''' ended up set.
    ''' </summary>
    Public Function LoadParameterList() As Boolean
        Dim result As Boolean = True

        m_Parameter = Nothing
        Cleanup()
        Try
            If Not System.IO.File.Exists(m_Filename) Then
                m_Parameter = New CRParametersCollection
                ' WriteParameterFile closes its stream when it is done, so the file is reopened
                ' for reading below.
                WriteParameterFile()
            End If

            If GetLockedFileHandle(System.IO.FileMode.Open, System.IO.FileAccess.Read) Then
                If Not infile_stream Is Nothing Then
                    Dim xs As New XmlSerializer(GetType(CRParametersCollection))
                    m_Parameter = CType(xs.Deserialize(infile_stream), CRParametersCollection)
                    result = True
                Else
                    result = False
                End If
            End If
        Catch e As Exception
            ProcessException(e, "In LoadParameterList")
            result = False
            m_Parameter = Nothing
        Finally
            If m_Parameter Is Nothing Then
                result = False
            Else
                result = True
            End If
            Cleanup()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' FileMode.Open fails on a missing file, so every retry fails until the timeout runs out and
    ''' False comes back.
    ''' </summary>
    Private Function LoadParameterListForUpdate() As Boolean
        m_Parameter = Nothing
        Cleanup()
        Try
            ' The stream stays open, keeping the exclusive lock, until WriteParameterFile has
            ' rewritten the file.
            If GetLockedFileHandle(System.IO.FileMode.Open, System.IO.FileAccess.ReadWrite) Then
                Dim xs As New XmlSerializer(GetType(CRParametersCollection))
                m_Parameter = CType(xs.Deserialize(infile_stream), CRParametersCollection)
            End If
        Catch e As Exception
            ProcessException(e, "In LoadParameterList")
            m_Parameter = Nothing
        End Try
        ' On failure the stream is closed here so no lock is left behind.
        If m_Parameter Is Nothing Then
            Cleanup()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Serializes m_Parameter into the file under an exclusive lock, and closes the stream
    ''' afterwards whether or not the write worked.
    ''' </summary>
    Private Function WriteParameterFile() As Boolean
        Dim result As Boolean = False

        Try
            ' A writable stream is still open only after LoadParameterListForUpdate; a read-only
            ' one is closed so the file can be reopened for writing.
            If Not infile_stream Is Nothing AndAlso infile_stream.CanWrite Then
                infile_stream.SetLength(0)
            Else
                Cleanup()
            End If
            ' FileMode.Create truncates an existing file, and a writable stream kept open from
            ' loading is truncated, so the whole collection is rewritten on each save.
            If Not infile_stream Is Nothing OrElse GetLockedFileHandle(System.IO.FileMode.Create, System.IO.FileAccess.Write) Then
                Dim sx As New System.Xml.Serialization.XmlSerializer(GetType(CRParametersCollection))
                sx.Serialize(infile_stream, m_Parameter)
                result = True
            Else
                result = False
            End If
        Catch e As Exception
            ProcessException(e, "In CRParameters.WriteParameterFile")
            result = False
        Finally
            Cleanup()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Tries to open the file with no sharing, sleeping one second after each failure, and stops
    ''' once the failure count exceeds m_FileTimeout. A timeout of 30 therefore allows 31 attempts,
    ''' about 31 seconds. The opened stream is left in infile_stream for the caller.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As System.IO.FileMode, ByVal fa As System.IO.FileAccess) As Boolean
        Dim Result As Boolean = True

        Dim gotit As Boolean = False
        Dim SleepCount As Integer = 0
        While Result
            Try
                infile_stream = New System.IO.FileStream(m_Filename, fm, fa, System.IO.FileShare.None)
                gotit = True
                Result = False
            Catch e As Exception
                ' Each failed attempt overwrites LastError, so after a lock timeout it holds the
                ' last open error.
                ProcessException(e, "In CRParameters.GetLockedFileHandle")
                infile_stream = Nothing
                Result = True
            Finally
                If Not gotit Then
                    SleepCount += 1
                    Thread.Sleep(1000)
                    If SleepCount > m_FileTimeout Then
                        Result = False
                    End If
                Else
                    Result = False
                End If
            End Try
        End While

        If infile_stream Is Nothing Then
            gotit = False
        End If

        Return gotit
    End Function

    ''' <summary>
    ''' Returns a table named Parameter, with Name and Value columns, holding the last LastNumEvents
    ''' entries in file order. For example, with 10 parameters and LastNumEvents 3, LastIdx is 7 and
    ''' entries 7 to 9 are copied. Zero, a negative number or more than the count gives all entries.
    ''' </summary>
    Public Function GetDataTable(ByVal LastNumEvents As Long) As DataTable
        Dim curRow As DataRow
        Dim dt As DataTable
        Dim curIdx As Long
        Dim LastIdx As Long
        Dim numParameters As Long

        Dim p As CRParameter

        Try
            If Not LoadParameterList() Then
                ' A list that cannot be loaded gives an empty table with no columns.
                Return New DataTable("Parameter")
            End If

            numParameters = m_Parameter.ParameterCount()
            If LastNumEvents > 0 Then
                If numParameters < LastNumEvents Then
                    LastNumEvents = 0
                    LastIdx = 0
                Else
                    LastIdx = numParameters - LastNumEvents
                End If
            Else
                LastIdx = 0
            End If
            curIdx = 0

            If Not m_Parameter Is Nothing Then
                dt = New DataTable("Parameter")
                dt.Columns.Add(New DataColumn("Name"))
                dt.Columns.Add(New DataColumn("Value"))
                For Each p In m_Parameter
                    If curIdx >= LastIdx Then
                        curRow = dt.NewRow()
                        curRow.Item("Name") = p.pName
                        curRow.Item("Value") = p.pValue
                        dt.Rows.Add(curRow)
                    End If
                    curIdx += 1
                Next
            Else
                dt = New DataTable("Parameter")
            End If
        Catch ex As Exception
            ' Errors also give an empty table with no columns; unlike the other methods, this one
            ' does not record them in LastError.
            dt = New DataTable("Parameter")
        Finally
            m_Parameter = Nothing
            Cleanup()
        End Try

        GetDataTable = dt
    End Function

End Class

''' <summary>
''' A name/value pair. XmlSerializer stores its public fields pName and pValue, while the
''' ISerializable members serve .NET runtime serialization.
''' </summary>
<Serializable()> _
Public Class CRParameter
    Implements System.Runtime.Serialization.ISerializable

    Public pName As String
    Public pValue As String

    Public Sub New()
        MyBase.New()
        pName = ""
        pValue = ""
    End Sub

    Public Sub New(ByVal Name As String, ByVal Value As String)
        MyBase.New()
        pName = Name
        pValue = Value
    End Sub

    ''' <summary>
    ''' Runtime deserialization constructor; a missing entry makes GetValue throw, and that field is
    ''' then left as Nothing.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New()
        Try
            pName = CType(info.GetValue("pName", GetType(String)), String)
        Catch ex As Exception
            pName = Nothing
        End Try
        Try
            pValue = CType(info.GetValue("pValue", GetType(String)), String)
        Catch ex As Exception
            pValue = Nothing
        End Try
    End Sub

    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("pName", pName)
        info.AddValue("pValue", pValue)
    End Sub

End Class


''' <summary>
''' The list written to the parameter file; XmlInclude registers CRParameter with XmlSerializer.
''' Positions matter, because GetDataTable takes entries from the end and MoveUp and MoveDown
''' reorder them.
''' </summary>
<Serializable(), _
XmlInclude(GetType(CRParameter))> _
Public Class CRParametersCollection
    Inherits CollectionBase

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Accepts any object but casts it to CRParameter first, so a value of another type throws
    ''' InvalidCastException and is not added.
    ''' </summary>
    Public Overloads Sub Add(ByVal Value As Object)
        Me.InnerList.Add(CType(Value, CRParameter))
    End Sub

    Public Overloads Function Add(ByVal Value As CRParameter) As CRParameter
        Me.InnerList.Add(Value)
        Return Value
    End Function

    Public Function ParameterCount() As Integer
        Return InnerList.Count
    End Function

    ''' <summary>
    ''' Matches the name exactly, with case, unlike the case-insensitive matching in AddParameter.
    ''' </summary>
    Public Function DoesParameterExist(ByVal pName As String) As Boolean
        Dim result As Boolean = False
        Dim idx As Integer = -1
        Dim curParam As CRParameter

        For Each curParam In Me.InnerList
            If curParam.pName = pName Then
                idx = Me.InnerList.IndexOf(curParam)
            End If
        Next

        If idx <> -1 Then
            result = True
        End If

        Return result
    End Function

    ''' <summary>
    ''' Same token substitution as CRParameterFunctions.Replace, but on this in-memory list, and
    ''' errors are rethrown to the caller instead of being swallowed.
    ''' </summary>
    Public Function Replace(ByVal sText As String) As String
        Dim p As CRParameter
        Dim Result As String

        Try
            If sText = "" Then
                Return sText
            End If

            If Me.InnerList Is Nothing Then
                Return sText
            End If

            If Not Me.InnerList Is Nothing Then
                Result = sText

                For Each p In Me.InnerList
                    Result = Result.Replace("<CRP>" + p.pName.Trim() + "</CRP>", p.pValue)
                Next
            Else
                Result = sText
            End If
        Catch e As Exception
            Throw e
        Finally
            p = Nothing
        End Try

        Return Result
    End Function

    ''' <summary>
    ''' An index outside 0 to Count-1 throws from the underlying ArrayList.
    ''' </summary>
    Default Public Property Item(ByVal idx As Integer) As CRParameter
        Get
            Return CType(Me.InnerList(idx), CRParameter)
        End Get
        Set(ByVal Value As CRParameter)
            Me.InnerList(idx) = Value
        End Set
    End Property

    ''' <summary>
    ''' The parameter is found by reference; one that is not in the list gives index -1, and reading
    ''' that index throws.
    ''' </summary>
    Public Function ItemData(ByVal p As CRParameter) As CRParameter
        Dim idx As Integer = Me.InnerList.IndexOf(p)
        Return CType(Me.InnerList(idx), CRParameter)
    End Function

    ''' <summary>
    ''' Returns Nothing when no entry has exactly this name.
    ''' </summary>
    Public Function ItemData(ByVal pName As String) As CRParameter
        Dim result As CRParameter = Nothing
        Dim idx As Integer

        idx = Me.IndexOf(pName)
        If idx >= 0 Then
            result = CType(Me.InnerList(idx), CRParameter)
        End If

        Return result
    End Function

    ' Succinct call to IndexOf
    Public Function IndexOf(ByVal p As CRParameter) As Integer
        Return Me.InnerList.IndexOf(p)
    End Function 'IndexOf

    ''' <summary>
    ''' Keeps scanning after a match, so with duplicate names the position of the last one is
    ''' returned; gives -1 when none matches.
    ''' </summary>
    Public Function IndexOf(ByVal pName As String) As Integer
        Dim result As Integer = -1
        Dim curParam As CRParameter

        For Each curParam In Me.InnerList
            If curParam.pName = pName Then
                result = Me.InnerList.IndexOf(curParam)
            End If
        Next

        Return result
    End Function 'IndexOf

    ''' <summary>
    ''' Swaps the named entry with the one above it. For example, in [A, B, C] MoveUp("C") finds
    ''' index 2, removes C and B to leave [A], then inserts C at 1 and B at 2, giving [A, C, B].
    ''' Returns False for an unknown name or the first entry.
    ''' </summary>
    Public Function MoveUp(ByVal pName As String) As Boolean
        Dim result As Boolean = False

        Dim job As CRParameter = Me.ItemData(pName)
        If job Is Nothing Then
            Return False
        End If
        Dim CurIdx As Integer = Me.IndexOf(pName)
        If CurIdx <= 0 Then
            Return False
        End If
        Dim jobm As CRParameter = Me.Item(CurIdx - 1)
        If jobm Is Nothing Then
            Return False
        End If

        ' Both entries are removed before either is reinserted, so the insert positions line up
        ' with the list as it stood before the swap.
        Me.Remove(job)
        Me.Remove(jobm)
        Me.InnerList.Insert(CurIdx - 1, job)
        Me.InnerList.Insert(CurIdx, jobm)

        result = True

        Return result
    End Function

    ''' <summary>
    ''' Mirror of MoveUp: in [A, B, C] MoveDown("A") removes A and B, leaving [C], then inserts B at
    ''' 0 and A at 1, giving [B, A, C]. Returns False for an unknown name or the last entry.
    ''' </summary>
    Public Function MoveDown(ByVal pName As String) As Boolean
        Dim result As Boolean = False

        Dim job As CRParameter = Me.ItemData(pName)
        If job Is Nothing Then
            Return False
        End If
        Dim CurIdx As Integer = Me.IndexOf(pName)
        If CurIdx >= (Me.InnerList.Count - 1) Then
            Return False
        End If
        Dim jobm As CRParameter = Me.Item(CurIdx + 1)
        If jobm Is Nothing Then
            Return False
        End If

        Me.Remove(job)
        Me.Remove(jobm)
        Me.InnerList.Insert(CurIdx, jobm)
        Me.InnerList.Insert(CurIdx + 1, job)

        result = True

        Return result
    End Function

    Public Overloads Sub Remove(ByVal p As CRParameter)
        Me.InnerList.Remove(p)
    End Sub

    ''' <summary>
    ''' Looks up the entry at Index and removes it by reference, which removes the first occurrence
    ''' of that same object; an index out of range throws.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Index As Integer)
        Dim p As CRParameter = CType(Me.InnerList(Index), CRParameter)
        If Not p Is Nothing Then
            Me.InnerList.Remove(p)
        End If
    End Sub

End Class

''' <summary>
''' Wraps a command line for starting an external process. The four-argument constructor also builds
''' a CRJobWorld, uses its JobPath as the command, and lets RunJobAndWait read the job's status
''' afterwards.
''' </summary>
Public Class CRProcess

    Private m_Command As String
    Private m_CommandLineArgs As String
    ''' <summary>
    ''' When positive, only this many trailing characters of captured output are kept.
    ''' </summary>
    Private m_Tail As Integer
    ''' <summary>
    ''' Seconds RunAndWait waits for the process to exit; 0 means wait with no limit.
    ''' </summary>
    Private m_Timeout As Integer
    Private m_LastOutput As String
    Private m_JobWorld As CRJobWorld
    ''' <summary>
    ''' Id of the process last started by RunAndWait; 0 until then.
    ''' </summary>
    Private m_ProcessId As Integer

    Public Sub New(ByVal cmd As String, ByVal Args As String)
        MyBase.New()
        m_Command = cmd
        m_CommandLineArgs = Args
        m_Tail = 0
        m_Timeout = 0
        m_LastOutput = ""
        m_ProcessId = 0
    End Sub

    Public Sub New(ByVal JobName As String, ByVal RelativePath As String, _
        ByVal AppDomainName As String, ByVal AppDomainPath As String)

        MyBase.New()
        m_JobWorld = New CRJobWorld(JobName, RelativePath, AppDomainName, AppDomainPath)
        m_Command = m_JobWorld.JobPath
        m_CommandLineArgs = ""
        m_Tail = 0
        m_Timeout = 0
        m_LastOutput = ""
        m_ProcessId = 0
    End Sub

    Public Property Command() As String
        Get
            Return m_Command
        End Get
        Set(ByVal Value As String)
            m_Command = Value
        End Set
    End Property


    Public Property CommandLineArgs() As String
        Get
            Return m_CommandLineArgs
        End Get
        Set(ByVal Value As String)
            m_CommandLineArgs = Value
        End Set
    End Property


    Public Property TailOutput() As Integer
        Get
            Return m_Tail
        End Get
        Set(ByVal Value As Integer)
            m_Tail = Value
        End Set
    End Property

    Public Property Timeout() As Integer
        Get
            Return m_Timeout
        End Get
        Set(ByVal Value As Integer)
            m_Timeout = Value
        End Set
    End Property

    Public Property Output() As String
        Get
            Return m_LastOutput
        End Get
        Set(ByVal Value As String)
            m_LastOutput = Value
        End Set
    End Property

    Public ReadOnly Property ProcessId() As Integer
        Get
            Return m_ProcessId
        End Get
    End Property

    ''' <summary>
    ''' A timeout of 0 is turned into 600 seconds before running, so this path always waits with a
    ''' limit. The job's status is read from its status file after the process ends; without a
    ''' CRJobWorld, or when no status is found, NotCompiled is returned.
    ''' </summary>
    Public Function RunJobAndWait() As CRJobStatus.StatusTypes
        Dim result As CRJobStatus.StatusTypes
        Dim crs As CRJobStatusFunctions = Nothing
        Dim cr As CRJobStatus = Nothing
        Dim Output As String

        If m_Timeout = 0 Then
            m_Timeout = 600
        End If
        If (Not m_JobWorld Is Nothing) Then
            crs = New CRJobStatusFunctions(m_JobWorld.JobStatusFileName, m_Timeout)
        End If

        ' The captured text is not used here; it stays available through the Output property.
        Output = Me.RunAndWait()

        If (Not crs Is Nothing) Then
            cr = crs.GetJobStatus(m_JobWorld.JobName)
        End If

        result = CRJobStatus.StatusTypes.NotCompiled
        If Not cr Is Nothing Then
            result = cr.JobStatus
        End If

        If Not crs Is Nothing Then
            crs.Cleanup()
            crs = Nothing
        End If

        cr = Nothing

        Return result
    End Function

    ''' <summary>
    ''' Starts the command without the shell so its standard output can be redirected, captures that
    ''' output, stores it in Output and returns it. Any failure is rethrown, wrapped in an exception
    ''' that names the command and arguments.
    ''' </summary>
    Public Function RunAndWait() As String
        Dim p As Process = Nothing
        ' StreamReader.Null lets the Finally block close srOut even when the process never
        ' started.
        Dim result As String = "", srOut As StreamReader = StreamReader.Null
        Dim gotoutput As Boolean = False

        Try
            p = New Process
            p.StartInfo.FileName = m_Command
            p.StartInfo.Arguments = m_CommandLineArgs
            p.StartInfo.UseShellExecute = False
            p.StartInfo.CreateNoWindow = True
            p.StartInfo.RedirectStandardOutput = True
            p.Start()
            m_ProcessId = p.Id

            ' With no timeout, all output is read to the end before waiting for exit. With a
            ' timeout, output is read while waiting and kept only if the process exits within
            ' the limit; otherwise the process is stopped.
            If 0 = m_Timeout Then
                srOut = p.StandardOutput
                result = srOut.ReadToEnd()
                p.WaitForExit()
            Else
                srOut = p.StandardOutput
                ' Reading starts before waiting, so the pipe keeps draining and a process that
                ' writes a lot of output is not blocked waiting for a reader.
                Dim readTask As System.Threading.Tasks.Task(Of String) = srOut.ReadToEndAsync()
                ' The timeout is in seconds, e.g. 600 gives a 600000 ms wait.
                gotoutput = p.WaitForExit(m_Timeout * 1000)
                If gotoutput Then
                    result = readTask.Result
                Else
                    Try
                        ' Kill can fail if the process ended just after the wait; that failure is
                        ' ignored and the time-out message is returned.
                        p.Kill()
                    Catch
                    End Try
                    result = "Timed out at " & m_Timeout & " seconds waiting for " & m_Command & " " & m_CommandLineArgs & " to exit."
                End If
            End If
        Catch e As Exception
            Throw New Exception("An error occurred running " + m_Command + " " + m_CommandLineArgs, e)
        Finally
            srOut.Close()
            If Not p Is Nothing Then
                p.Dispose()
            End If
        End Try

        ' Keeps only the last m_Tail characters, e.g. 100 characters with a tail of 20 keeps
        ' Substring(80); shorter output is kept whole. The time-out message is trimmed the same
        ' way.
        If m_Tail > 0 Then
            If result.Length - m_Tail >= 0 Then
                Try
                    result = result.Substring(result.Length - m_Tail)
                Catch e As Exception
                Finally
                End Try
            End If
        End If

        m_LastOutput = result
        Return result
    End Function

    ''' <summary>
    ''' Starts the command through the shell with a hidden window and returns without waiting or
    ''' keeping the process. True means only that it started; a start failure is rethrown wrapped.
    ''' </summary>
    Public Function RunNoWait() As Boolean
        Dim p As Process
        Dim result As Boolean = True

        Try
            p = New Process
            ' A job's path is built with backslashes; where the system separates folders otherwise (Mono on Linux, where
            ' starting a program takes no mapped path) they are turned into its separator.
            p.StartInfo.FileName = m_Command.Replace("\"c, IO.Path.DirectorySeparatorChar)
            p.StartInfo.Arguments = m_CommandLineArgs
            p.StartInfo.UseShellExecute = True
            p.StartInfo.CreateNoWindow = True
            p.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            p.Start()
        Catch e As Exception
            result = False
            Throw New Exception("An error occurred running " + m_Command + " " + m_CommandLineArgs, e)
        Finally
            p = Nothing
        End Try

        Return result
    End Function


    ''' <summary>
    ''' Same as RunNoWait, but with a normal window, and the command path is used as given without
    ''' changing separators.
    ''' </summary>
    Public Function RunNoWaitNotHidden() As Boolean
        Dim p As Process
        Dim result As Boolean = True

        Try
            p = New Process
            p.StartInfo.FileName = m_Command
            p.StartInfo.Arguments = m_CommandLineArgs
            p.StartInfo.UseShellExecute = True
            p.StartInfo.CreateNoWindow = True
            p.StartInfo.WindowStyle = ProcessWindowStyle.Normal
            p.Start()
        Catch e As Exception
            result = False
            Throw New Exception("An error occurred running " + m_Command + " " + m_CommandLineArgs, e)
        Finally
            p = Nothing
        End Try

        Return result
    End Function
End Class

''' <summary>
''' Hands out increasing numbers kept in a small XML file. It uses the same exclusive-lock retry
''' scheme as CRParameterFunctions, so each NextVal reads, increments and rewrites the value while
''' holding the lock.
''' </summary>
Public Class CRUniqueId
    Private m_Filename As String
    ''' <summary>
    ''' Retry count in seconds for the lock. It is used as given, with no minimum, so 0 allows a
    ''' single attempt.
    ''' </summary>
    Private m_FileTimeout As Integer
    Private infile_stream As FileStream
    Private m_Object As UniqueIdObject


    Public Sub New(ByVal Filename As String, ByVal timeout As Integer)
        MyBase.New()
        m_Filename = Filename
        m_FileTimeout = timeout

        ' Only a missing file is seeded, and only while it is still empty under the lock, so a
        ' counter that another process has just seeded is never reset.
        If Not System.IO.File.Exists(Filename) Then
            If GetLockedFileHandle(System.IO.FileMode.OpenOrCreate, System.IO.FileAccess.ReadWrite) AndAlso infile_stream.Length = 0 Then
                m_Object = New UniqueIdObject()
                m_Object.CurVal = 1
                WriteFile()
            End If
            Cleanup()
        End If
    End Sub

    Public Function NextVal() As Long
        Dim result As Long

        If LoadFile() Then
            ' The file is seeded with 1 and incremented before it is returned, so the first value
            ' handed out is 2. If the file cannot be read or locked, result stays 0 and nothing is
            ' written. If the new value cannot be written, 0 is returned.
            result = m_Object.CurVal + 1
            m_Object.CurVal = result
            If Not WriteFile() Then
                result = 0
            End If
            Cleanup()
        End If

        Return result
    End Function

    Public Sub Cleanup()
        If Not infile_stream Is Nothing Then
            infile_stream.Close()
            infile_stream = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Opens the existing file read-write and deserializes it. FileMode.Open fails on a missing
    ''' file, so in that case the retries run until the timeout.
    ''' </summary>
    Private Function LoadFile() As Boolean
        Dim result As Boolean = True

        m_Object = Nothing
        Cleanup()
        Try
            ' On success the stream stays open, keeping the exclusive lock, until WriteFile has
            ' rewritten the file and calls Cleanup.
            If GetLockedFileHandle(System.IO.FileMode.Open, System.IO.FileAccess.ReadWrite) Then
                If Not infile_stream Is Nothing Then
                    Dim xs As New XmlSerializer(GetType(UniqueIdObject))
                    m_Object = CType(xs.Deserialize(infile_stream), UniqueIdObject)
                    result = True
                Else
                    result = False
                End If
            End If
        Catch e As Exception
            result = False
            m_Object = Nothing
        Finally
            If m_Object Is Nothing Then
                result = False
                Cleanup()
            Else
                result = True
            End If
        End Try

        Return result
    End Function

    ''' <summary>
    ''' As in CRParameterFunctions.WriteParameterFile, the stream left open by LoadFile is truncated
    ''' and reused; otherwise the file is reopened with FileMode.Create. The stream is closed in
    ''' every case.
    ''' </summary>
    Private Function WriteFile() As Boolean
        Dim result As Boolean = False

        Try
            If Not infile_stream Is Nothing AndAlso infile_stream.CanWrite Then
                infile_stream.SetLength(0)
            Else
                Cleanup()
            End If
            If Not infile_stream Is Nothing OrElse GetLockedFileHandle(System.IO.FileMode.Create, System.IO.FileAccess.Write) Then
                Dim sx As New System.Xml.Serialization.XmlSerializer(GetType(UniqueIdObject))
                sx.Serialize(infile_stream, m_Object)
                result = True
            Else
                result = False
            End If
        Catch e As Exception
            result = False
        Finally
            Cleanup()
        End Try

        Return result
    End Function

    ''' <summary>
    ''' Same retry loop as CRParameterFunctions.GetLockedFileHandle, but failures are not recorded
    ''' anywhere.
    ''' </summary>
    Private Function GetLockedFileHandle(ByVal fm As System.IO.FileMode, ByVal fa As System.IO.FileAccess) As Boolean
        Dim result As Boolean = True

        Dim gotit As Boolean = False
        Dim SleepCount As Integer = 0
        While result
            Try
                infile_stream = New System.IO.FileStream(m_Filename, fm, fa, System.IO.FileShare.None)
                gotit = True
                result = False
            Catch e As Exception
                infile_stream = Nothing
                result = True
            Finally
                If Not gotit Then
                    SleepCount += 1
                    Thread.Sleep(1000)
                    If SleepCount > m_FileTimeout Then
                        result = False
                    End If
                Else
                    result = False
                End If
            End Try
        End While

        If infile_stream Is Nothing Then
            gotit = False
        End If

        Return gotit
    End Function

End Class

''' <summary>
''' The value stored in the counter file; XmlSerializer writes its public field CurVal.
''' </summary>
<Serializable()> _
Public Class UniqueIdObject
    Public CurVal As Long

    Public Sub New()
        MyBase.New()
        CurVal = 0
    End Sub
End Class

End Namespace
