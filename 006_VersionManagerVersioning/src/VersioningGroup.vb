' Keeps timestamped backup copies of files under a version folder and records them in an XML
' index, VersionInfo.xml, serialized from a VersionFiles collection. A caller starts a run with
' the constructor or ResetCreateNewVersionGroup, which fixes one stamp for the run. It then queues
' files with AddFile and commits them with CopyVersionFiles. Every query or change first reloads
' the whole index into vFiles through Read, and persists it through Write. Both go through
' GetLockedFileHandle, which retries opening the shared infile_stream once a second. Cleanup
' closes that stream after each operation.
Imports System.IO

Public Class VersioningGroup

    ''' <summary>
    ''' Always ends with a backslash, because file paths are built by plain concatenation.
    ''' </summary>
    Private m_VersionFolder As String
    Private m_VersionControlFile As String
    ''' <summary>
    ''' Number of one-second retries GetLockedFileHandle makes before giving up; never below 30.
    ''' </summary>
    Private m_FileTimeout As Integer

    Private vFiles As VersionFiles 'All VersionFile Objects
    Private vStamp As String  'Formatted string of Version Stamp for this instance of the group
    Private vStampFormatted As String  'Formated string of name to be displayed to the user
    Private vGroupName As String  'Name of Version Group
    Private vGroupStamp As String  'String of basic name appended with version time stamp
    Private vGroup As VersionFiles 'Group of VersionFile Objects to track Version Information


    ''' <summary>
    ''' The single open handle on the index file, shared by Read and Write and only opened by
    ''' GetLockedFileHandle; Cleanup must close it before the next open.
    ''' </summary>
    Private infile_stream As FileStream

    #Region " Constructors"
    Public Sub New(ByVal VersionGroupName As String, ByVal VersionFolder As String, ByVal FileTimeout As Integer)
        m_VersionFolder = VersionFolder
        ' VersionFolder must be non-empty, since Chars(Length - 1) is read without a length check.
        If m_VersionFolder.Chars(m_VersionFolder.Length - 1) <> "\" Then
            m_VersionFolder &= "\"
        End If
        m_VersionControlFile = m_VersionFolder & "VersionInfo.xml"
        vFiles = New VersionFiles
        ' Clamps the timeout, so a request of 5 still waits about 31 seconds in total before a
        ' lock attempt fails.
        If FileTimeout < 30 Then
            m_FileTimeout = 30
        Else
            m_FileTimeout = FileTimeout
        End If
        ' A missing folder or missing index both lead to CreateNew writing an empty index, so
        ' later Read calls have a file to deserialize.
        If Directory.Exists(m_VersionFolder) = False Then
            Directory.CreateDirectory(m_VersionFolder)
            Me.CreateNew()
        End If
        If File.Exists(m_VersionControlFile) = False Then
            Me.CreateNew()
        End If

        'Need to set vStamp, vStampFormatted, vGroupName and vGroupStamp
        Dim timeNow As DateTime = DateAndTime.Now

        'vStamp is YYYYMMDDHHMMSS with 2 decimal places.  
        vStamp = Format(timeNow, "yyyyMMddHHmmssff")
        'vStampFormatted is Date and Time in a readable format.
        vStampFormatted = Format(timeNow, "MMM dd, yyyy HH:mm:ss.ff")
        'Name of the group, not including the timestamp.
        vGroupName = VersionGroupName.Trim
        'Name including the time stamp appended.
        vGroupStamp = VersionGroupName.Trim & vStamp.Trim

        ' Files queued in this run are kept apart from vFiles, which holds the full index reloaded
        ' from disk.
        vGroup = New VersionFiles

    End Sub
#End Region

#Region "Properties"
    Public ReadOnly Property Stamp() As String
        Get
            Return vStamp
        End Get
    End Property
    Public ReadOnly Property StampFormatted() As String
        Get
            Return vStampFormatted
        End Get
    End Property
    Public Property VersionGroupName() As String
        Get
            Return vGroupName
        End Get
        Set(ByVal Value As String)
            vGroupName = Value
        End Set
    End Property

    Public Property VersionGroupStamp() As String
        Get
            Return vGroupStamp
        End Get
        Set(ByVal Value As String)
            vGroupStamp = Value
        End Set
    End Property

    Public Property Files() As VersionFiles
        Get
            Return vFiles
        End Get
        Set(ByVal Value As VersionFiles)
            vFiles = Value
        End Set
    End Property
#End Region

#Region "Public Methods"
    Public Sub Clear()
        ' An empty name gives a group stamp made of the 16-digit stamp alone.
        Me.ResetCreateNewVersionGroup("")
    End Sub
    ''' <summary>
    ''' Starts a new run: every file queued afterwards shares this stamp, and any files queued
    ''' before are dropped without being copied.
    ''' </summary>
    Public Sub ResetCreateNewVersionGroup(ByVal VersionGroupName As String)

        'Need to set vStamp, vStampFormatted, vGroupName and vGroupStamp
        Dim timeNow As DateTime = DateAndTime.Now

        'vStamp is YYYYMMDDHHMMSS with 2 decimal places.  
        vStamp = Format(timeNow, "yyyyMMddHHmmssff")
        'vStampFormatted is Date and Time in a readable format.
        vStampFormatted = Format(timeNow, "MMM dd, yyyy HH:mm:ss.ff")
        'Name of the group, not including the timestamp.
        vGroupName = VersionGroupName.Trim
        'Name including the time stamp appended.
        vGroupStamp = VersionGroupName.Trim & vStamp.Trim

        vGroup = Nothing
        ' The 16-digit stamp (hundredths of a second) sorts chronologically as a string, and
        ' appending it to the trimmed name keeps group stamps distinct between runs.
        vGroup = New VersionFiles

    End Sub
    Public Sub Cleanup()
        If Not (infile_stream Is Nothing) Then
            infile_stream.Close()
            infile_stream = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Returns False only when FilePath does not exist; a file whose InitVersionInfo fails is
    ''' silently left out of the queue, and True is still returned.
    ''' </summary>
    Public Function AddFile(ByVal FilePath As String) As Boolean
        Dim result As Boolean = True

        Dim newFile As VersionFile
        Try
            If File.Exists(FilePath) = True Then
                newFile = New VersionFile(m_VersionFolder, vGroupName, vGroupStamp, FilePath, vStamp, vStampFormatted)
                If newFile.InitVersionInfo() = True Then
                    vGroup.Add(newFile)
                End If
            Else
                result = False
            End If
        Catch ex As Exception
            Throw ex
        Finally
            ' The VersionFile constructor or InitVersionInfo could leave the shared stream open,
            ' so it is closed here whatever the outcome.
            Me.Cleanup()
        End Try
        Return result

    End Function

    ''' <summary>
    ''' Reloads the index first, so copies are appended to the current on-disk contents rather than
    ''' to a stale list. Only files whose CopyVersion succeeds get a clone recorded. When Read fails
    ''' nothing is copied and the initial True is returned; otherwise the result is that of Write.
    ''' </summary>
    Public Function CopyVersionFiles() As Boolean
        Dim result As Boolean = True
        Try
            If Me.Read = True Then
                For Each oFile As VersionFile In vGroup
                    If oFile.CopyVersion() = True Then
                        vFiles.Add(oFile.Clone)
                    End If
                Next
                result = Me.Write()
            End If
        Catch ex As Exception
            Throw ex
        Finally
            Me.Cleanup()
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Returns the number of error messages, so 0 means every file stamped with VersionGroupStamp
    ''' was restored. ErrorList is created when Nothing and emptied when it has entries, so the
    ''' caller always gets only this call's messages.
    ''' </summary>
    Public Function RollbackGroup(ByVal VersionGroupStamp As String, ByRef ErrorList As ArrayList) As Integer
        If ErrorList Is Nothing Then ErrorList = New ArrayList
        If ErrorList.Count > 0 Then ErrorList.Clear()
        If Me.Read() Then
            Dim oFile As VersionFile
            vGroup = Nothing
            ' Replaces the queue of the current run with the files recorded under the requested
            ' stamp.
            vGroup = vFiles.GetGroupStamps(VersionGroupStamp)
            For Each oFile In vGroup
                If oFile.RollbackOriginal() = False Then
                    If oFile.LastError IsNot Nothing Then
                        ' Failures without a message are not counted, so a failed restore can
                        ' still produce a return of 0.
                        If oFile.LastError.Trim <> "" Then ErrorList.Add(oFile.LastError)
                    End If
                End If
            Next
        Else
            ErrorList.Add("Unable to read version information file")
        End If
        Return ErrorList.Count
    End Function

    ''' <summary>
    ''' When the file cannot be deleted, the index entry is kept so a later cleanup can try again.
    ''' </summary>
    Private Sub RemoveVersionFile(ByVal FullPath As String)
        Try
            File.Delete(FullPath)
        Catch ex As Exception
            ' A failed delete only stops here when the file is still present.
            If File.Exists(FullPath) Then Exit Sub
        End Try
        ' Each removal reloads and rewrites the entire index, so removing n files costs n
        ' read/write cycles.
        If Me.Read Then
            vFiles.Remove(FullPath)
            Me.Write()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the newest KeepLastXVersions group stamps of the named group and deletes the rest.
    ''' Example: five stored stamps with KeepLastXVersions = 2 leaves sl with five entries; entries
    ''' 3 to 5 go into rg, and every file under those stamps is deleted. Returns False only when the
    ''' index cannot be read.
    ''' </summary>
    Public Function CleanupVersions(ByVal VersionGroupName As String, ByVal KeepLastXVersions As Integer) As Boolean

        Dim rg As ArrayList
        Dim path As String = ""
        If Me.Read = False Then Return False

        Dim x As Integer
        Dim oFile As VersionFile
        Dim v As VersionFiles = vFiles.GetGroup(VersionGroupName)
        Dim lastVersion As String = ""
        Dim sl As New SortedList(New DescendingComparer)
        Dim vgstamp As String = ""

        'Sort the files by the VersionGroupStamps in descending order.
        If v IsNot Nothing Then
            For Each oFile In v
                If oFile.VersionedStamp IsNot Nothing Then
                    If oFile.VersionGroupStamp IsNot Nothing Then
                        ' Only the first file of each run of consecutive equal VersionedStamp
                        ' values is considered. SortedList rejects a repeated key by throwing, and
                        ' the empty Catch skips it, so each group stamp appears once.
                        If lastVersion <> oFile.VersionedStamp Then
                            Try
                                sl.Add(oFile.VersionGroupStamp, oFile)
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                End If
                lastVersion = oFile.VersionedStamp
            Next

            If sl.Count > KeepLastXVersions Then
                x = 0
                rg = New ArrayList
                For Each oFile In sl.Values
                    ' Entries arrive in DescendingComparer order, so the first KeepLastXVersions
                    ' are kept and every later one is queued for removal.
                    If x >= KeepLastXVersions Then
                        rg.Add(oFile.VersionGroupStamp)
                    End If
                    x += 1
                Next
            End If

            Dim this As String = ""
            If rg IsNot Nothing Then
                For Each this In rg
                    v = vFiles.GetGroupStamps(this)
                    For Each oFile In v
                        RemoveVersionFile(oFile.VersionedFullPath)
                        ' Only the folder of the last file in each group is tried below.
                        path = oFile.VersionedFilePath
                    Next

                    Try
                        ' Directory.Delete without the recursive flag fails on a non-empty folder,
                        ' and the empty Catch leaves such folders in place.
                        Directory.Delete(path)
                    Catch ex As Exception
                    End Try
                Next
            End If

        End If

        Return True

    End Function

    Public Function GetDataTable(ByVal GroupName As String) As DataTable
        ' A failed read yields a table with no columns, unlike the three-column table returned on
        ' success.
        If Me.Read() = False Then Return New DataTable("Versioning")
        Dim vFile As VersionFile
        If vFiles IsNot Nothing Then
            Dim dt As New DataTable("Versioning")
            dt.Columns.Add(New DataColumn("GroupName"))
            dt.Columns.Add(New DataColumn("TimeStamp"))
            dt.Columns.Add(New DataColumn("GroupStamp"))
            Dim lastVersion As String = ""
            Dim row As DataRow

            For Each vFile In vFiles
                ' Names match case-insensitively. Files stored consecutively with the same
                ' VersionedStamp produce one row, so stored stamps A, A, B give two rows.
                If vFile.VersionGroupName.ToUpper = GroupName.ToUpper Then
                    If lastVersion <> vFile.VersionedStamp Then
                        row = dt.NewRow
                        row.Item("GroupName") = vFile.VersionGroupName
                        row.Item("TimeStamp") = vFile.VersionedStampFormatted
                        row.Item("GroupStamp") = vFile.VersionGroupStamp
                        dt.Rows.Add(row)
                    End If
                    lastVersion = vFile.VersionedStamp
                End If
            Next
            Return dt
        Else
            Return New DataTable("Versioning")
        End If
    End Function

    ''' <summary>
    ''' Applies the same filter and duplicate collapsing as GetDataTable, but returns clones of the
    ''' first file of each run, so changes to them do not touch vFiles.
    ''' </summary>
    Public Function GetVersions(ByVal GroupName As String) As VersionFiles
        Dim vFiles2 As New VersionFiles
        If Me.Read = False Then Return vFiles2
        Dim vFile As VersionFile
        If vFiles IsNot Nothing Then
            Dim lastVersion As String = ""
            For Each vFile In vFiles
                If vFile.VersionGroupName.ToUpper = GroupName.ToUpper Then
                    If lastVersion <> vFile.VersionedStamp Then
                        vFiles2.Add(vFile.Clone())
                    End If
                    lastVersion = vFile.VersionedStamp
                End If
            Next
        End If
        Return vFiles2
    End Function

#End Region 'Public Methods

#Region "Private Methods"
    ''' <summary>
    ''' Replaces the index on disk with an empty collection. Returns "OK", "Error Creating file"
    ''' when no file appears, or the exception message.
    ''' </summary>
    Public Function CreateNew() As String
        Dim result As String
        Try
            result = "OK"
            vFiles = New VersionFiles()
            Write()
            If File.Exists(m_VersionControlFile) = False Then
                result = "Error Creating file"
            End If
        Catch ex As Exception
            result = ex.Message
        Finally
            Me.Cleanup()
        End Try
        Return result
    End Function
    Public Function Read() As Boolean
        Dim outval As Boolean = True

        ' Clearing vFiles first means the Finally block can judge success by whether
        ' deserialization produced a collection. A lock timeout therefore also returns False.
        vFiles = Nothing
        Me.Cleanup()
        Try
            ' Read sharing lets other processes keep reading but keeps writers out while this one reads.
            If Me.GetLockedFileHandle(FileMode.Open, _
            FileAccess.Read, FileShare.Read) Then
                If Not infile_stream Is Nothing Then
                    Dim reader As System.Xml.Serialization.XmlSerializer = _
                        New System.Xml.Serialization.XmlSerializer( _
                            GetType(VersionFiles))
                    vFiles = _
                        CType(reader.Deserialize(infile_stream), _
                        VersionFiles)
                    outval = True
                Else
                    outval = False
                End If
            End If

        Catch ex As Exception
            outval = False
            vFiles = Nothing
        Finally
            Me.Cleanup()
            If vFiles Is Nothing Then
                outval = False
            Else
                outval = True
            End If
        End Try
        Return outval

    End Function

    Private Function Write() As Boolean

        Dim result As Boolean = False
        Try
            Me.Cleanup()
            ' FileMode.Create truncates the existing index before vFiles is serialized into it.
            If Me.GetLockedFileHandle(FileMode.Create, _
            FileAccess.Write, FileShare.Read) Then
                Dim writer As System.Xml.Serialization.XmlSerializer = _
                    New System.Xml.Serialization.XmlSerializer( _
                        GetType(VersionFiles))
                writer.Serialize(infile_stream, vFiles)
                result = True
            Else
                result = False
            End If
        Catch ex As Exception
            result = False
        Finally
            Me.Cleanup()
        End Try
        Return result

    End Function

    Private Function GetLockedFileHandle(ByVal fm As System.IO.FileMode, ByVal fa As FileAccess, ByVal fs As FileShare) As Boolean
        Dim result As Boolean = True

        Dim ErrorCount As Integer = 0

        Dim locked As Boolean = False
        ' Loops until the open succeeds or ErrorCount passes m_FileTimeout, sleeping one second
        ' after each failure. With the minimum of 30, it gives up after the 31st failed attempt.
        While (result)
            Try
                infile_stream = New FileStream(Me.m_VersionControlFile, _
                    fm, fa, fs)
                locked = True
                result = False
            Catch ex As Exception
                infile_stream = Nothing
                result = True
            Finally
                If locked = False Then
                    ErrorCount += 1
                    System.Threading.Thread.Sleep(1000)
                    If ErrorCount > m_FileTimeout Then
                        result = False
                        'a error occured trying to access file in time allowed.
                    End If
                Else
                    result = False
                End If
            End Try
        End While

        ' Returns True only when a stream was actually opened, leaving it in infile_stream for the
        ' caller to use and then close through Cleanup.
        If infile_stream Is Nothing Then
            locked = False
        End If

        GetLockedFileHandle = locked

    End Function
#End Region 'Private Functions 

End Class
