' Shared client state and helper routines for a Windows client that talks to a server over a
' SmartConnection. Connection, server, client and role settings are public fields that the helpers
' read directly, such as MyConnection, ServerWaitTime, MetaDataPath and ClientTempDirectory. One
' group keeps plain-text list files in step: a per-path list of default namespace imports, and
' tReferences.txt in the application folder. GetReferencedAssembliesForIntellisense fills
' tReferences.txt after asking the server for its assembly list and downloading any missing
' assembly files as a zip. A second group builds HTML strings for a backup report and for job
' documentation, assembled from BuildObjectDocumentation, BuildHTMLFileStructure and
' BlankHTMLTableRow. The rest are small path, label and network-probe helpers.
Imports System.IO
Imports System.Text
Imports PelreTo.PririRia
Imports System.Net
Imports System.Net.Sockets
Imports ICSharpCode.SharpZipLib.Zip
Imports SmartX.VelleRio
Imports CRAdmin.CRAdmin
Imports System.Reflection

''' <summary>
''' As a Module, every member is shared and reachable without qualification from anywhere in the
''' project. That is why the code below uses Globals.MyConnection and plain MyConnection
''' interchangeably, and why any change to a field here is seen at once by every caller that reads
''' it.
''' </summary>
Module Globals

    'Version constants
    '=================
    Public Const ENT_VERSION As Short = 10
    ''' <summary>
    ''' These capability codes, together with ENT_VERSION above, are the values
    ''' GetClientCapabilityString translates into labels. They step by ten in the order Enterprise,
    ''' Professional, Personal, Trial, Expired, Invalid and Home, and any value outside this set
    ''' also reads as Invalid there. A new code must not reuse one of these numbers, or its label
    ''' would collide in that Select Case.
    ''' </summary>
    Public Const PRO_VERSION As Short = 20
    Public Const PERS_VERSION As Short = 30
    Public Const TRIAL_VERSION As Short = 40
    Public Const EXPIRED_VERSION As Short = 50
    Public Const INVALID_VERSION As Short = 60
    Public Const HOME_VERSION As Short = 70


    'Client global variables
    '========================
    Public ClientDNSName As String
    Public ClientIPAddress As String

    'Connection variables
    Public WithEvents MyConnection As PelreTo.PririRia.SmartConnection
    Public ValidConnection As Boolean
    ''' <summary>
    ''' The address is written verbatim into the Server row of both the backup report and the job
    ''' documentation. Nothing in this module checks whether it holds an IP address or a host name,
    ''' so whatever text is stored here appears in the HTML unchanged.
    ''' </summary>
    Public ServerIPAddress As String
    Public ServerPort As String
    ''' <summary>
    ''' Every CRSendAndWaitForm in this module receives this value, both when it is created and on
    ''' each Reset. Changing it therefore alters how long each request made by
    ''' GetReferencedAssembliesForIntellisense waits for its reply, for both the assembly list and
    ''' the zip download.
    ''' </summary>
    Public ServerWaitTime As Integer = 600
    Public CurrentUsername As String
    Public CurrentPassword As String

    'Server settings
    Public CurrentServerPath As String
    Public CurrentServerTempPath As String
    Public CurrentServerCachePath As String
    Public CurrentServerType As String
    Public CurrentSAPLicense As String
    Public CurrentDBBuilderLocation As String
    Public CurrentDBWatermarkLocation As String
    ''' <summary>
    ''' This is the folder prefix for downloaded assembly files and the temporary zip file. File
    ''' names are concatenated straight onto it with no separator added, so it must already end with
    ''' a backslash. Without one, a file such as Orders.dll would be written next to the folder
    ''' under a glued-together name instead of inside it.
    ''' </summary>
    Public MetaDataPath As String

    'Client settings
    Public ClientSystemPath As String
    ''' <summary>
    ''' This is the prefix for the job screenshot file jobscreen.jpg written by
    ''' BuildJobDocumentationHTML. Like MetaDataPath, it is joined by plain concatenation and needs
    ''' a trailing backslash for the image to land inside the folder.
    ''' </summary>
    Public ClientTempDirectory As String
    Public ClientDOCXTemplateDirectory As String
    ''' <summary>
    ''' It is declared Short, like the capability codes above and like the parameter of
    ''' GetClientCapabilityString, which turns such a code into its display label.
    ''' </summary>
    Public ClientCapability As Short
    Public ClientTrialDaysLeft As Integer
    Public ClientSerialNumber As String
    Public ClientSchemes As SmartX.VelleRio.VISSchemes
    Public ClientActivated As String
    Public ClientShowStartup As Boolean
    Public LastUsed_LocalEDIFilePath As String
    Public LastUsed_LocalEDITextFilePath As String

    'User role settings
    '==================
    Public IsUserAdmin As Boolean
    Public MyUserRoles As CRUsersRoles.CRAdmin.CRUsersAndRoleData
    Public MyCurrentRoles As ArrayList
    ''' <summary>
    ''' BuildBackupReport walks this array and writes one table row per element, using each
    ''' element's m_ApplicationDomainName and m_FilePath fields to show the folder that should be
    ''' backed up.
    ''' </summary>
    Public AppDomains() As CRApplicationDomain

    'Current Assemblies
    Public MyCurrentAssemblies As CRAdmin.CRAdmin.CRAssemblyCollection

    Public WasPropertiesUp As Boolean

    'Menu Constants
    Public Const MNU_FILE As Integer = 0
    ''' <summary>
    ''' Menu identifiers share one number space. The MNU_ group values and the FILE_, VIEW_, BUILD_
    ''' and SERVER_ items below are all distinct, and the values 29 to 34 sit after the other
    ''' numbers, out of group order. A new entry needs a number not already used by any of these
    ''' groups, or two items would be indistinguishable when compared against a menu identifier.
    ''' </summary>
    Public Const MNU_VIEW As Integer = 10
    Public Const MNU_BUILD As Integer = 14
    Public Const MNU_SERVER As Integer = 20
    Public Const MNU_WINDOW As Integer = 23
    Public Const MNU_HELP As Integer = 27

    ''' <summary>
    ''' The File menu items take the values 1 through 8, directly after MNU_FILE at 0, so the whole
    ''' group occupies 0 to 8 with no gaps.
    ''' </summary>
    Public Const FILE_NEW As Integer = 1
    Public Const FILE_OPEN As Integer = 2
    Public Const FILE_SAVE As Integer = 3
    Public Const FILE_SAVEAS As Integer = 4
    Public Const FILE_CLOSE As Integer = 5
    Public Const FILE_EXPORT As Integer = 6
    Public Const FILE_IMPORT As Integer = 7
    Public Const FILE_EXIT As Integer = 8

    Public Const VIEW_DESIGNER As Integer = 11
    Public Const VIEW_JOBCONTROL As Integer = 29
    Public Const VIEW_ADMINISTER As Integer = 12
    Public Const VIEW_PROPERTIES As Integer = 13
    Public Const VIEW_TOOLBAR As Integer = 33
    Public Const VIEW_SAMPLEDATA As Integer = 34

    Public Const BUILD_PRECOMPILE As Integer = 15
    Public Const BUILD_EXECUTABLE As Integer = 16
    Public Const BUILD_COMPONENT As Integer = 17
    Public Const BUILD_SOURCECODE As Integer = 18
    Public Const BUILD_EXECUTIONPATH As Integer = 19
    Public Const BUILD_REFERENCES As Integer = 30
    Public Const BUILD_IMPORTS As Integer = 31

    Public Const SERVER_SERVERSTATISTICS As Integer = 21
    Public Const SERVER_BACKUPREPORT As Integer = 32
    Public Const SERVER_CONNECT As Integer = 22

    'Toolbar Constants
    '=================
    Public Const TB_NEW As Integer = 48
    ''' <summary>
    ''' Toolbar button identifiers, including TB_NEW above, run from 48 to 66 and do not overlap any
    ''' menu number. The value 58 is not taken by any constant here.
    ''' </summary>
    Public Const TB_OPEN As Integer = 49
    Public Const TB_SAVE As Integer = 50
    Public Const TB_ADMINISTRATOR As Integer = 51
    Public Const TB_JOBCONTROL As Integer = 52
    Public Const TB_DESIGNER As Integer = 53
    Public Const TB_LINE As Integer = 54
    Public Const TB_ZOOM As Integer = 55
    Public Const TB_GRIDSIZE As Integer = 56
    Public Const TB_PROPERTIES As Integer = 57

    Public Const TB_PRECOMPILE As Integer = 59
    Public Const TB_BUILDEXECUTABLE As Integer = 60
    Public Const TB_BUILDCOMPONENT As Integer = 61
    Public Const TB_BUILDSOURCE As Integer = 62
    Public Const TB_BUILDEXECUTIONPATH As Integer = 63

    Public Const TB_REFERENCES As Integer = 64
    Public Const TB_IMPORTS As Integer = 65

    Public Const TB_VIEWDATA As Integer = 66

    ''' <summary>
    ''' Rewrites the list file at path so it holds exactly the entries of newList, compared
    ''' case-insensitively. The one exception is an existing line spelled mscorlib, which is kept
    ''' even when newList lacks it. When the file is absent or empty, it is first reset to the seven
    ''' default namespaces. Entries already in the file keep their spelling, and new entries are
    ''' appended in newList order. Any exception is swallowed, and the Finally block closes the
    ''' writer and stream whatever happened.
    ''' </summary>
    Sub SyncronizeDefaultLibsFile(ByVal path As String, ByVal newList As ArrayList)
        Dim fs As FileStream = Nothing
        Dim sw As StreamWriter = Nothing
        Dim ExtraLibs As ArrayList = Nothing
        Dim originalstr As String
        Dim exists As Boolean
        Dim newstr As String

        Try
            Dim FileList As ArrayList
            ' ReadDefaultLibsFile itself recreates a missing or unreadable file with the defaults,
            ' so this call may already have written to disk before the checks below run.
            FileList = ReadDefaultLibsFile(path)

            If FileList Is Nothing = True Then
                'Make sure that it exists
                CreateDefaultLibsFile(path)
                FileList = ReadDefaultLibsFile(path)
            End If

            ' A file that exists but has no lines reads back as an empty list, and the reader does
            ' not repair that case itself. This branch is what restores the defaults for an empty
            ' file before the merge.
            If FileList.Count = 0 Then
                'Make sure that it exists
                CreateDefaultLibsFile(path)
                FileList = ReadDefaultLibsFile(path)
            End If
            If FileList Is Nothing = True Then
                Exit Sub
            End If

            If FileList.Count = 0 Then
                Exit Sub
            End If

            ' A null or empty newList leaves the file as ReadDefaultLibsFile and the repairs above
            ' left it, rather than clearing it. An empty selection therefore cannot be saved
            ' through this method.
            If newList Is Nothing = True Then
                Exit Sub
            End If
            If newList.Count = 0 Then
                Exit Sub
            End If

            'Determine if any items were added to the original list
            Dim pathStr As String
            ' ExtraLibs collects the entries to drop. They are removed in a separate loop
            ' afterwards because removing items from an ArrayList while a For Each is enumerating
            ' it throws an InvalidOperationException.
            ExtraLibs = New ArrayList

            ' The first pass appends to FileList each new name not already present in any casing.
            ' For example, suppose the file holds System and System.IO, and newList holds
            ' system.io and System.Xml. Then system.io matches System.IO and is skipped, and
            ' System.Xml is appended, giving System, System.IO, System.Xml.
            For Each newstr In newList
                exists = False
                For Each originalstr In FileList
                    If originalstr.ToUpper = newstr.ToUpper Then
                        exists = True
                        Exit For
                    End If
                Next
                If exists = False Then
                    ' The append happens only after the inner For Each over FileList has ended
                    ' through Exit For or by running out. FileList is therefore never changed
                    ' while it is being enumerated.
                    FileList.Add(newstr)
                End If
            Next

            'Determine if any items were removed from new list
            For Each originalstr In FileList
                ' The second pass marks every FileList entry that has no case-insensitive match in
                ' newList, including entries just appended. Continuing the example, System is
                ' marked because newList lacks it, while System.IO and System.Xml stay.
                exists = False
                For Each newstr In newList
                    If originalstr.ToUpper = newstr.ToUpper Then
                        exists = True
                        Exit For
                    End If
                Next
                If exists = False Then
                    ExtraLibs.Add(originalstr)
                End If
            Next

            pathStr = ""
            ' Continuing the example, ExtraLibs holds System, so FileList becomes System.IO and
            ' System.Xml, and those two lines are what the file is rewritten with below.
            For Each newstr In ExtraLibs
                pathStr = newstr
                ' The exemption compares exactly, so only a line spelled mscorlib in lower case
                ' survives. ArrayList.Remove deletes the first entry equal to the string. Every
                ' string in ExtraLibs was taken from FileList itself, so each one finds its own
                ' match, and duplicates are removed once per listing.
                If pathStr <> "mscorlib" Then
                    FileList.Remove(pathStr)
                End If
            Next

            'Create new file
            fs = New FileStream(path, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            sw = New StreamWriter(fs)
            pathStr = ""
            For Each pathStr In FileList
                If pathStr <> "" Then
                    sw.WriteLine(pathStr)
                End If
            Next

        Catch ex As Exception
        Finally
            ' The writer is flushed and closed first so its buffered lines reach the file. The
            ' stream is then closed on its own as well, which covers the case where the Try failed
            ' after opening fs but before the writer was created.
            If sw Is Nothing = False Then
                sw.Flush()
                sw.Close()
            End If
            sw = Nothing

            If fs Is Nothing = False Then
                fs.Close()
            End If
            fs = Nothing

            If ExtraLibs Is Nothing = False Then
                ExtraLibs.Clear()
            End If
            ExtraLibs = Nothing


        End Try

    End Sub

    ''' <summary>
    ''' Returns the trimmed lines of the file at path, one entry per line, with blank lines included
    ''' as empty strings. When the file is missing, or reading throws part-way, it returns the seven
    ''' default namespaces instead and rewrites the file with them through CreateDefaultLibsFile.
    ''' FileList is created at declaration and only ever replaced by a new list, so the returned
    ''' value is never Nothing.
    ''' </summary>
    Function ReadDefaultLibsFile(ByVal path As String) As ArrayList
        Dim fs As FileStream
        Dim sr As StreamReader
        Dim FileList As New ArrayList    'Hold a list of files
        Dim readstrings As Boolean
        Dim readstring As String

        'Flag variable will turn on at the end if
        'there was a problem with the file so that
        'it will be fixed.  Either the file did not exist
        'or an exception occurred
        readstrings = False

        If File.Exists(path) = True Then
            Try
                ' FileShare.ReadWrite lets this read succeed while another handle on the same file
                ' is open for writing, and it does not block such handles while the read is in
                ' progress.
                fs = New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                sr = New StreamReader(fs)
                ' Peek returns -1 at the end of the stream, so the loop stops after the last line.
                ' Each line is trimmed, so a line containing spaces around System.IO becomes
                ' System.IO and can then be compared exactly elsewhere.
                While sr.Peek > -1
                    readstring = sr.ReadLine
                    readstring = readstring.Trim 'Remove leading/trailing white space
                    FileList.Add(readstring)
                End While
            Catch ex As Exception
                If FileList Is Nothing = True Then
                    FileList = New ArrayList
                End If
                ' On a read error, the partial list is cleared and replaced by the defaults, so
                ' lines read before the failure never mix with them in the returned list.
                FileList.Clear()
                FileList.Add("System")
                FileList.Add("System.IO")
                FileList.Add("System.Data")
                FileList.Add("System.Text")
                FileList.Add("System.Web")
                FileList.Add("System.Collections")
                FileList.Add("Microsoft.VisualBasic")
                readstrings = True
            Finally
                ' The reader is closed before the stream, and both are closed even when reading
                ' failed. The file is therefore no longer held open by this method when
                ' CreateDefaultLibsFile later reopens it in Create mode.
                If sr Is Nothing = False Then
                    sr.Close()
                End If
                sr = Nothing
                If fs Is Nothing = False Then
                    fs.Close()
                End If
                fs = Nothing
            End Try
        Else

            If FileList Is Nothing = True Then
                FileList = New ArrayList
            End If

            ' These seven names are the same ones CreateDefaultLibsFile writes, in the same order.
            ' The two lists must stay identical, or the list returned on first use would differ
            ' from what the file holds on the next read.
            FileList.Add("System")
            FileList.Add("System.IO")
            FileList.Add("System.Data")
            FileList.Add("System.Text")
            FileList.Add("System.Web")
            FileList.Add("System.Collections")
            FileList.Add("Microsoft.VisualBasic")
            readstrings = True
        End If

        ' The flag is set only on the two fallback paths, so an existing, readable file is never
        ' rewritten here. A failure while recreating the file is ignored, and the defaults are
        ' still returned to the caller.
        Try
            If readstrings = True Then
                'Either the file did not exist or there was a problem reading it
                CreateDefaultLibsFile(path)
            End If

        Catch ex As Exception
        End Try

        Return FileList
    End Function

    ''' <summary>
    ''' Overwrites path with the seven default namespace names, one per line. Errors such as a
    ''' missing folder or a locked file are swallowed, so the caller only finds out on a later read,
    ''' where ReadDefaultLibsFile falls back to the same defaults in memory.
    ''' </summary>
    Sub CreateDefaultLibsFile(ByVal path As String)
        Dim FileList As New ArrayList
        Dim fs As FileStream

        Dim sw As StreamWriter
        Try
            ' FileMode.Create makes a new file or truncates an existing one, so the list is
            ' written from scratch. FileShare.ReadWrite lets other readers and writers open the
            ' file at the same time.
            fs = New FileStream(path, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            sw = New StreamWriter(fs)

            sw.WriteLine("System")
            sw.WriteLine("System.IO")
            sw.WriteLine("System.Data")
            sw.WriteLine("System.Text")
            sw.WriteLine("System.Web")
            sw.WriteLine("System.Collections")
            sw.WriteLine("Microsoft.VisualBasic")

        Catch ex As Exception
        Finally
            If sw Is Nothing = False Then
                ' Flushing and closing the writer here pushes out any lines already buffered, even
                ' when the Try block left early because of an exception partway through the
                ' writes.
                sw.Flush()
                sw.Close()
            End If
            sw = Nothing
            If fs Is Nothing = False Then
                fs.Close()
            End If
            fs = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Refreshes the client's copy of server-side assemblies through two request-and-reply
    ''' exchanges on one CRSendAndWaitForm. The first asks for the assembly list. Every entry not
    ''' marked FromGAC goes into MyCurrentAssemblies and tReferences.txt, and those whose file name
    ''' is not already in MetaDataPath are collected. The second asks for those files as a zip,
    ''' which is written to a timestamped file in MetaDataPath, unpacked flat into that folder and
    ''' deleted. Every failure is swallowed, and the Finally block releases the zip reader, entry
    ''' file and dialog.
    ''' </summary>
    Sub GetReferencedAssembliesForIntellisense()

        Dim fs As FileStream
        Dim zf As ZipInputStream
        Dim sm As PelreTo.PririRia.CRSendAndWaitForm
        Dim fs2 As FileStream
        Dim ZipE As ZipEntry
        Dim strPath As String


        ' Checkedlist gathers the full names of assemblies that have no local copy and becomes the
        ' payload of the second request. FullpathAssembly gathers every non-GAC full name, present
        ' locally or not, for tReferences.txt.
        Dim Checkedlist As New ArrayList
        Dim tmpAssembly As CRAdmin.CRAdmin.CRAssembly
        Dim tmpAssemblys As CRAdmin.CRAdmin.CRAssemblyCollection = Nothing
        Dim count As Integer
        Dim cpc As PelreTo.PririRia.CRProcessCommand
        Dim dfo As DownloadFileObject

        Dim strFilePath As String
        Dim strFileName As String
        Dim AllAssembliesWeHave As New ArrayList
        Dim FullpathAssembly As New ArrayList

        strFilePath = ""
        strFileName = ""
        ' This is the buffer size in bytes for copying each zip entry. It is set back to 2048
        ' before every entry because the read loop reuses count to hold the number of bytes just
        ' read.
        count = 2048

        ' Without a connection there is nothing to ask, so MyCurrentAssemblies and tReferences.txt
        ' keep whatever they held from an earlier call.
        If MyConnection Is Nothing = True Then
            Exit Sub
        End If


        Try
            ' One dialog object serves both requests. It is built with the shared connection and
            ' ServerWaitTime, and between exchanges Reset is called with the same two values to
            ' prepare it for the next send.
            sm = New PelreTo.PririRia.CRSendAndWaitForm(Globals.MyConnection, ServerWaitTime)

            'Request Assemblies
            '------------------
            tmpAssemblys = Nothing
            ' The first request carries no payload. ExpectedReturnCommand names the reply
            ' PROCESSASSEMBLIES. After ShowDialog, the reply, if any, sits in ReturnObject, and
            ' TimedOutFlag tells whether the wait ran out.
            cpc = New PelreTo.PririRia.CRProcessCommand("ADMIN_REQUESTASSEMBLIES", PelreTo.PririRia.CRProcessCommand.CRCommandState.REQUEST)
            cpc.ObjectToProcess = Nothing
            sm.SendObject = cpc
            sm.SendOnShowDialog = True
            sm.ExpectedReturnCommand = "PROCESSASSEMBLIES"
            sm.ShowDialog()

            ' The reply is accepted only as a CRProcessCommand whose ObjectToProcess is a
            ' CRAssemblyCollection. A timeout, an empty reply or any other shape leaves
            ' tmpAssemblys Nothing, which skips the rest of the method.
            If sm.TimedOutFlag = False Then
                If sm.ReturnObject Is Nothing = False Then
                    If TypeOf sm.ReturnObject Is PelreTo.PririRia.CRProcessCommand Then
                        If TypeOf CType(sm.ReturnObject, PelreTo.PririRia.CRProcessCommand).ObjectToProcess Is CRAdmin.CRAdmin.CRAssemblyCollection Then
                            tmpAssemblys = CType(CType(sm.ReturnObject, PelreTo.PririRia.CRProcessCommand).ObjectToProcess, CRAdmin.CRAdmin.CRAssemblyCollection)
                        End If
                    End If
                End If
            End If
            ' This reset happens whether or not the first reply was usable, so the second exchange
            ' below always starts from a reset dialog.
            sm.Reset(Globals.MyConnection, ServerWaitTime)
            ' MyCurrentAssemblies is replaced with an empty collection before the reply is
            ' examined. After a timeout or an unusable reply it is left empty, not holding the
            ' previous list.
            MyCurrentAssemblies = Nothing
            MyCurrentAssemblies = New CRAdmin.CRAdmin.CRAssemblyCollection
            Checkedlist = New ArrayList

            If tmpAssemblys Is Nothing = False Then

                ' simpleMessage starts with an empty string and later carries Checkedlist in its
                ' Obj field. After the second reply, the same variable is reassigned to the
                ' message object the server sent back.
                Dim simpleMessage As New PelreTo.PririRia.CRSimpleMessage("")

                For Each tmpAssembly In tmpAssemblys
                    ' Assemblies flagged FromGAC are left out of all three lists:
                    ' MyCurrentAssemblies, the download list and tReferences.txt.
                    If tmpAssembly.FromGAC = False Then
                        MyCurrentAssemblies.Add(tmpAssembly)
                        ' Only the file-name part of AssemblyFullName decides whether a local copy
                        ' exists. For an entry whose full name is a path ending in Orders.dll, the
                        ' check looks for MetaDataPath followed by Orders.dll. The full name goes
                        ' into the download list only if that file is absent.
                        strFileName = Path.GetFileName(tmpAssembly.AssemblyFullName)
                        strFilePath = MetaDataPath & strFileName
                        If File.Exists(strFilePath) = False Then
                            Checkedlist.Add(tmpAssembly.AssemblyFullName)
                        End If

                        'Add to collection regardless
                        FullpathAssembly.Add(tmpAssembly.AssemblyFullName)
                    End If

                Next

                'Make a global collection of fully qualified names
                'So it can be used by the intelligence provider
                '----------------------------------------------

                CreateLocalReferencesFile(FullpathAssembly)

                ' The second request goes out even when Checkedlist is empty, since its count is
                ' not tested. Whatever the server returns is then processed the same way.
                simpleMessage.Obj = Checkedlist

                ' In the second exchange, the CRSimpleMessage wrapping the list of full names is
                ' the payload, and the reply is expected under PROCESSGETFILESINZIPFILE.
                cpc = New PelreTo.PririRia.CRProcessCommand("FILEIO_RETURNFILESINZIPFILE", PelreTo.PririRia.CRProcessCommand.CRCommandState.REQUEST)
                cpc.ObjectToProcess = simpleMessage
                sm.SendObject = cpc
                sm.SendOnShowDialog = True
                sm.ExpectedReturnCommand = "PROCESSGETFILESINZIPFILE"
                sm.ShowDialog()
                If sm.TimedOutFlag = False Then

                    ' The zip arrives as a DownloadFileObject inside a CRSimpleMessage inside a
                    ' CRProcessCommand. Each level is type-checked, and a mismatch at any level
                    ' skips extraction without an error or a message.
                    If sm.ReturnObject Is Nothing = False Then
                        If TypeOf sm.ReturnObject Is PelreTo.PririRia.CRProcessCommand Then
                            If TypeOf CType(sm.ReturnObject, PelreTo.PririRia.CRProcessCommand).ObjectToProcess Is PelreTo.PririRia.CRSimpleMessage Then
                                simpleMessage = CType(CType(sm.ReturnObject, PelreTo.PririRia.CRProcessCommand).ObjectToProcess, PelreTo.PririRia.CRSimpleMessage)
                                If simpleMessage.Obj IsNot Nothing Then
                                    If TypeOf simpleMessage.Obj Is PelreTo.PririRia.DownloadFileObject Then
                                        dfo = CType(simpleMessage.Obj, PelreTo.PririRia.DownloadFileObject)
                                        If dfo Is Nothing = False Then
                                            If dfo.MemStream Is Nothing = False Then
                                                Try
                                                    ' The temporary zip is named from the current time
                                                    ' down to fractions of a second, so calls at
                                                    ' different moments get different names. Format's
                                                    ' FFFF drops trailing zero digits, so the name
                                                    ' length can vary. The file sits in MetaDataPath
                                                    ' beside the files it will produce.
                                                    strPath = MetaDataPath & Format(Now, "yyyyMMddHHmmssFFFF").Replace("-", "") & ".zip"
                                                    fs = New FileStream(strPath, FileMode.Create)
                                                    ' MemoryStream.WriteTo copies the whole content of
                                                    ' the memory stream regardless of its current
                                                    ' position, so the position left by whoever filled
                                                    ' it does not matter.
                                                    dfo.MemStream.WriteTo(fs)

                                                Catch ex As Exception
                                                Finally
                                                    If fs Is Nothing = False Then
                                                        fs.Flush()
                                                        fs.Close()
                                                        fs.Dispose()
                                                    End If
                                                    fs = Nothing
                                                End Try
                                                ' The zip is reopened from disk for reading only
                                                ' after the Finally above has closed the write
                                                ' stream. If no file was written, OpenRead throws
                                                ' here and the outer Catch ends the method without
                                                ' extracting anything.
                                                zf = New ZipInputStream(File.OpenRead(strPath))


                                                ' GlobalInlineAssignHelper stores the next entry in
                                                ' ZipE and returns it, so the loop can assign and
                                                ' test in one expression. GetNextEntry returns
                                                ' Nothing after the last entry, which ends the loop.
                                                Do While GlobalInlineAssignHelper(ZipE, zf.GetNextEntry()) IsNot Nothing
                                                    ' Folder parts of entry names are dropped, so every
                                                    ' file lands directly in MetaDataPath. Entries whose
                                                    ' names end in a folder separator give an empty file
                                                    ' name and are skipped. Two entries with the same
                                                    ' file name in different folders end up as one file,
                                                    ' with the later one kept.
                                                    strFilePath = Path.GetDirectoryName(ZipE.Name)
                                                    strFileName = Path.GetFileName(ZipE.Name)
                                                    If strFileName <> String.Empty Then
                                                        strFilePath = MetaDataPath & strFileName

                                                        'Save back to temp file, then import
                                                        Try
                                                            ' File.Create replaces any existing file of that
                                                            ' name, so a newer copy sent by the server
                                                            ' overwrites the local one.
                                                            fs2 = File.Create(strFilePath)
                                                            count = 2048
                                                            ' Visual Basic array bounds give the upper index,
                                                            ' not the length, so count - 1 yields Dim
                                                            ' data(2047), which holds 2048 bytes.
                                                            Dim data(count - 1) As Byte
                                                            Do While True
                                                                ' Read returns decompressed bytes of the current
                                                                ' entry only, and 0 at its end, so this loop copies
                                                                ' exactly one entry in pieces of up to 2048 bytes. A
                                                                ' 5000-byte entry is written as 2048, 2048 and 904
                                                                ' bytes.
                                                                count = zf.Read(data, 0, data.Length)

                                                                If count <= 0 Then Exit Do
                                                                fs2.Write(data, 0, count)
                                                            Loop

                                                        Catch ex As Exception
                                                        Finally
                                                            ' Each entry's file is closed before the next entry
                                                            ' opens. An exception while writing one entry is
                                                            ' swallowed here, and extraction moves on to the
                                                            ' next entry.
                                                            If fs2 Is Nothing = False Then
                                                                fs2.Flush()
                                                                fs2.Close()
                                                                fs2.Dispose()
                                                            End If
                                                            fs2 = Nothing
                                                        End Try
                                                    End If
                                                Loop
                                                ' Closing the reader releases its handle on the zip
                                                ' file, which has to happen before the File.Delete
                                                ' below can remove the file.
                                                zf.Close()
                                                zf = Nothing

                                                Try
                                                    ' A failed delete is ignored and does not affect the
                                                    ' files already extracted into MetaDataPath.
                                                    If File.Exists(strPath) Then
                                                        File.Delete(strPath)
                                                    End If
                                                Catch ex As Exception
                                                End Try

                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' The dialog is reset after a completed second exchange. The Finally block resets
                ' it once more, then unhooks its events and disposes it.
                sm.Reset(Globals.MyConnection, ServerWaitTime)
            End If

        Catch ex As Exception
        Finally
            ' This cleanup covers exits through the outer Catch, which can happen mid-extraction
            ' with the zip reader or an entry file still open.
            If zf Is Nothing = False Then
                zf.Close()
                zf = Nothing
            End If
            If fs2 Is Nothing = False Then
                fs2.Flush()
                fs2.Close()
                fs2.Dispose()

            End If
            fs2 = Nothing

            ' On every exit path, including the early ones after a timeout or an unusable reply,
            ' the dialog is reset, has its events unhooked, and is disposed, in that order.
            If sm Is Nothing = False Then
                sm.Reset(Globals.MyConnection, ServerWaitTime)
                sm.UnHookEvents()
                sm.Dispose()
                sm = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes ReferencedFiles, one entry per line, to tReferences.txt in the application's base
    ''' folder, replacing any earlier contents. ReadLocalReferencesFile reads the same path back. If
    ''' the list is Nothing, the file has already been truncated when the For Each throws, and the
    ''' swallowed exception leaves it empty.
    ''' </summary>
    Sub CreateLocalReferencesFile(ByVal ReferencedFiles As ArrayList)
        Dim FileList As New ArrayList
        Dim eachpath As String = ""
        Dim fs As FileStream
        Dim dir As String = System.AppDomain.CurrentDomain.BaseDirectory
        ' The check guarantees exactly one backslash before the file name. A base folder of C:\App
        ' therefore becomes C:\App\tReferences.txt rather than C:\ApptReferences.txt.
        If dir(dir.Length - 1) <> "\" Then
            dir = dir & "\"
        End If
        Dim referencesFile As String = dir & "tReferences.txt"

        Dim sw As StreamWriter
        Try
            ' FileMode.Create truncates tReferences.txt, so the file mirrors only the latest list
            ' passed in, never a union with earlier calls.
            fs = New FileStream(referencesFile, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            sw = New StreamWriter(fs)

            ' Entries are written exactly as given, without trimming. ReadLocalReferencesFile
            ' trims each line when it reads them back.
            For Each eachpath In ReferencedFiles
                sw.WriteLine(eachpath)
            Next

        Catch ex As Exception
        Finally
            If sw Is Nothing = False Then
                sw.Flush()
                sw.Close()
            End If
            sw = Nothing
            If fs Is Nothing = False Then
                fs.Close()
            End If
            fs = Nothing


        End Try


    End Sub

    ''' <summary>
    ''' Assigns value to the caller's variable through the ByRef parameter and returns that same
    ''' value. An assignment can therefore sit inside a loop condition, as in the zip loop above. T
    ''' is inferred from the two arguments.
    ''' </summary>
    Public Function GlobalInlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function

    ''' <summary>
    ''' Returns the trimmed lines of tReferences.txt from the application base folder, the file
    ''' CreateLocalReferencesFile writes. A missing file gives an empty list. Unlike
    ''' ReadDefaultLibsFile, this method never writes defaults back to disk, and the list it returns
    ''' is created at declaration, so it is never Nothing.
    ''' </summary>
    Function ReadLocalReferencesFile() As ArrayList
        Dim FileList As New ArrayList
        Dim fs As FileStream
        Dim sr As StreamReader
        Dim readstring As String
        Try
            Dim dir As String = System.AppDomain.CurrentDomain.BaseDirectory
            If dir(dir.Length - 1) <> "\" Then
                dir = dir & "\"
            End If
            Dim referencesFile As String = dir & "tReferences.txt"

            ' A missing file is not treated as an error. The method returns an empty list and
            ' creates nothing.
            If File.Exists(referencesFile) = True Then
                Try
                    fs = New FileStream(referencesFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                    sr = New StreamReader(fs)
                    While sr.Peek > -1
                        readstring = sr.ReadLine
                        readstring = readstring.Trim 'Remove leading/trailing white space
                        FileList.Add(readstring)
                    End While
                Catch ex As Exception
                    ' Lines read before an exception stay in the returned list. Nothing here
                    ' replaces them with defaults, so a failed read can yield a shortened list.
                    If FileList Is Nothing = True Then
                        FileList = New ArrayList
                    End If
                Finally
                    If sr Is Nothing = False Then
                        sr.Close()
                        sr = Nothing
                    End If

                    If fs Is Nothing = False Then
                        fs.Close()
                        fs = Nothing
                    End If

                End Try
            End If

        Catch ex As Exception
        End Try
        Return FileList
    End Function

    ''' <summary>
    ''' Shows a critical message box listing the five fields of a CRServerError, one per line. Any
    ''' other object, including Nothing, is ignored without a message.
    ''' </summary>
    Sub BuildServerErrorMessage(ByVal obj As Object)
        Dim ServerError As PelreTo.PririRia.CRServerError
        Dim crlf As String = Chr(13) + Chr(10)
        Dim err As String = ""
        If TypeOf obj Is PelreTo.PririRia.CRServerError Then
            ServerError = CType(obj, PelreTo.PririRia.CRServerError)
            ' Str reserves a leading space for the sign of non-negative numbers. An ErrorCode of
            ' 42 therefore shows as "Error Code:" followed by two spaces and 42, while -42 shows
            ' with a single space before the minus sign.
            err = err & "Error Code: " & Str(ServerError.ErrorCode) & crlf
            err = err & "Error Message: " & ServerError.ErrorMessage & crlf
            err = err & "From Server Function: " & ServerError.FromServerFunction & crlf
            err = err & "Attempting: " & ServerError.AttemptingWhat & crlf
            err = err & "Other Info: " & ServerError.OtherInfo & crlf
            ' MsgBox is modal, so the caller continues only after the user dismisses the box.
            MsgBox(err, MsgBoxStyle.Critical, "Error occurred")
        End If
    End Sub

    ''' <summary>
    ''' Returns an HTML page telling the reader which server folders to back up: the server address,
    ''' CurrentServerPath, then one row per entry of AppDomains. It only reads module fields, writes
    ''' no files and has no other side effects.
    ''' </summary>
    Public Function BuildBackupReport() As String
        Dim rr As String
        Dim crlf As String

        ' The page refers to visheader.gif by bare file name, so the header image shows only when
        ' that file sits in the same folder as the saved HTML. The job documentation page uses the
        ' same reference.
        rr = "<html>" & crlf
        rr = rr & "<head>" & crlf
        rr = rr & "<title>BlueSky Integration Studio Backup Report</title>" & crlf
        rr = rr & "<meta http-equiv=""Content-Type"" content=""text/html; charset=iso-8859-1"">" & crlf
        rr = rr & "</head>" & crlf
        rr = rr & "" & crlf
        rr = rr & "<body>" & crlf
        rr = rr & "<p><img src=""visheader.gif"" width=""400"" height=""70""> " & crlf
        rr = rr & "</p>" & crlf
        rr = rr & "<table width=""80%"" border=""0"">" & crlf
        rr = rr & "  <tr> " & crlf
        rr = rr & "    <td colspan=""2""><font size=""5"">Backup Report</font></td>" & crlf
        rr = rr & "  </tr>" & crlf
        rr = rr & "  <tr> " & crlf
        rr = rr & "    <td height=""35"" colspan=""2""><b>Server:</b> " & ServerIPAddress & "</td>" & crlf
        rr = rr & "  </tr>" & crlf
        rr = rr & "  <tr> " & crlf
        rr = rr & "    <td colspan=""2"">Backup the following directories and all sub-directories below " & crlf
        rr = rr & "      them</td>" & crlf
        rr = rr & "  </tr>" & crlf
        rr = rr & "  <tr> " & crlf
        rr = rr & "    <td>&nbsp;</td>" & crlf
        rr = rr & "    <td>&nbsp;</td>" & crlf
        rr = rr & "  </tr>" & crlf
        rr = rr & "  <tr> " & crlf
        rr = rr & "    <td width=""23%""><b>Server Path:</b></td>" & crlf
        rr = rr & "    <td>" & CurrentServerPath & "</td>" & crlf
        rr = rr & "  </tr>" & crlf
        rr = rr & "  <tr> " & crlf
        rr = rr & "    <td>&nbsp;</td>" & crlf
        rr = rr & "    <td>&nbsp;</td>" & crlf
        rr = rr & "  </tr>" & crlf
        rr = rr & "  <tr> " & crlf
        rr = rr & "    <td><b>Application Domains:</b></td>" & crlf
        rr = rr & "    <td>&nbsp;</td>" & crlf
        rr = rr & "  </tr>" & crlf
        rr = rr & "  <tr> " & crlf
        rr = rr & "    <td>&nbsp;</td>" & crlf
        rr = rr & "    <td>&nbsp;</td>" & crlf
        rr = rr & "  </tr>" & crlf
        ' Each domain row shows the domain's name and a folder formed by m_FilePath followed by
        ' the name and a backslash. With m_FilePath C:\Srv\ and name Sales, the second cell reads
        ' C:\Srv\Sales\. The concatenation relies on m_FilePath already ending with a separator.
        Dim a As CRApplicationDomain
        For Each a In AppDomains
            rr = rr & "  <tr>" & crlf
            rr = rr & "    <td>" & a.m_ApplicationDomainName & "</td>" & crlf
            rr = rr & "    <td>" & a.m_FilePath & a.m_ApplicationDomainName & "\</td>" & crlf
            rr = rr & "  </tr>" & crlf
        Next
        rr = rr & "</table>" & crlf
        rr = rr & "<p>&nbsp; </p>" & crlf
        rr = rr & "</body>" & crlf
        rr = rr & "</html>" & crlf

        BuildBackupReport = rr


    End Function


    ''' <summary>
    ''' Returns an HTML description of the job in pDoc. It first captures the window behind hndl
    ''' into jobscreen.jpg in ClientTempDirectory. It then appends, in order, the comment objects,
    ''' the screenshot, one mapping section per join object, batch objects, execution objects and
    ''' the job-level code blocks. A failure while capturing is ignored. A failure while building
    ''' text shows a message box and returns what had been built up to that point.
    ''' </summary>
    Public Function BuildJobDocumentationHTML(ByVal hndl As IntPtr, ByVal pDoc As XDoc.CRDocument.XDocument) As String

        Dim rr As String
        Dim compiler As XDoc.CRDocument.CRCompiler
        Dim sg As ScreenshotGenerator
        Dim crlf As String = Chr(13) + Chr(10)
        Dim bmp As System.Drawing.Bitmap
        Dim bmp2 As System.Drawing.Bitmap


        'This takes the screenshot and saves it
        sg = New ScreenshotGenerator
        ' The compiler object is used only to pull typed collections out of the document: comment
        ' objects, join objects, and the batch and execution objects by their named positions.
        compiler = New XDoc.CRDocument.CRCompiler
        compiler.Document = pDoc

        Try

            sg.Window = hndl
            ' The capture is resized, and the resized bitmap is what gets saved as JPEG. Both
            ' bitmaps are disposed in the Finally block whether or not saving succeeded.
            bmp = sg.Capture()
            bmp2 = sg.ResizeBitmap640480(bmp)
            ' An older screenshot is deleted first. If that delete fails, Save still tries to
            ' write over it, and any failure there is swallowed by the Catch of this Try.
            If File.Exists(ClientTempDirectory & "jobscreen.jpg") = True Then
                Try
                    File.Delete(ClientTempDirectory & "jobscreen.jpg")
                Catch ex As Exception
                End Try
            End If
            bmp2.Save(ClientTempDirectory & "jobscreen.jpg", System.Drawing.Imaging.ImageFormat.Jpeg)
        Catch ex As Exception
        Finally
            If bmp Is Nothing = False Then
                bmp.Dispose()
            End If
            bmp = Nothing

            If bmp2 Is Nothing = False Then
                bmp2.Dispose()
            End If
            bmp2 = Nothing

            sg = Nothing
        End Try

        Try

            Dim initColl As XDoc.CRDocument.CRCollectionCRObjectIcon
            Dim outcoll As XDoc.CRDocument.CRCollectionCRObjectIcon

            ' From here on every section is appended to rr. Any exception jumps to the Catch, so a
            ' failure partway leaves rr holding only the sections built before it.
            rr = "<html>" & crlf
            rr = rr & "<head>" & crlf
            rr = rr & "<title>BlueSky Integration Studio Job Documentation</title>" & crlf
            rr = rr & "<meta http-equiv=""Content-Type"" content=""text/html; charset=iso-8859-1"">" & crlf
            rr = rr & "</head>" & crlf
            rr = rr & "" & crlf
            rr = rr & "<body>" & crlf
            rr = rr & "<p><img src=""visheader.gif"" width=""400"" height=""70""> " & crlf
            rr = rr & "</p>" & crlf
            rr = rr & "<table width=""80%"" border=""0"">" & crlf
            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""5"" face=""Arial, Helvetica, sans-serif"">Job Documentation: " & pDoc.DesignName & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td height=""35"" colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Server: </font>" & ServerIPAddress & "</td>" & crlf
            rr = rr & "  </tr>" & crlf
            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td>&nbsp;</td>" & crlf
            rr = rr & "    <td>&nbsp;</td>" & crlf
            rr = rr & "  </tr>" & crlf
            rr = rr & "</table>" & crlf

            rr = rr & "<table width=""80%"" border=""0"">" & crlf
            Dim CommentColl As XDoc.CRDocument.CRCollectionCRObjectIcon
            Dim RefCommentObj As XDoc.CRDocument.CRObjectIcon
            ' Each entry from BuildCommentsArray is cast to CommentCRObjectIcon. Its name always
            ' gets a row, while Comments and Documentation get rows only when they are not blank
            ' after trimming.
            CommentColl = compiler.BuildCommentsArray
            If CommentColl Is Nothing = False Then
                For Each RefCommentObj In CommentColl
                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" & CType(RefCommentObj, XDoc.CRDocument.CommentCRObjectIcon).Name & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                    If CType(RefCommentObj, XDoc.CRDocument.CommentCRObjectIcon).Comments.Trim <> "" Then
                        rr = rr & "  <tr> " & crlf
                        ' Line feeds become <br> and tabs become non-breaking spaces, so
                        ' multi-line text keeps its line breaks and indentation in the browser.
                        ' Carriage returns pass through and render as ordinary whitespace. The
                        ' same conversion is applied to every code and comment block in this file.
                        rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & CType(RefCommentObj, XDoc.CRDocument.CommentCRObjectIcon).Comments.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") & "</font></td>" & crlf
                        rr = rr & "  </tr>" & crlf
                    End If

                    If CType(RefCommentObj, XDoc.CRDocument.CommentCRObjectIcon).Documentation.Trim <> "" Then
                        rr = rr & "  <tr> " & crlf
                        rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & CType(RefCommentObj, XDoc.CRDocument.CommentCRObjectIcon).Documentation.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") & "</font></td>" & crlf
                        rr = rr & "  </tr>" & crlf
                    End If


                    rr = rr & "  <tr> " & crlf
                    rr = rr & "     <td>&nbsp;</td>" & crlf
                    rr = rr & "  </tr>" & crlf
                Next

            End If
            rr = rr & "</table>" & crlf

            rr = rr & "<table width=""80%"" border=""0"">" & crlf
            rr = rr & "  <tr> " & crlf
            rr = rr & "  <td> " & crlf
            ' The image is referenced by bare file name, so it displays only when the HTML is
            ' viewed from the folder holding jobscreen.jpg, which is ClientTempDirectory as saved
            ' above.
            rr = rr & "    <p><img src=""jobscreen.jpg"" width=""640"" height=""480""> " & crlf
            rr = rr & "  </td> " & crlf
            rr = rr & "  </tr>" & crlf
            rr = rr & "</table>" & crlf

            Dim joinObjects As XDoc.CRDocument.CRCollectionCRObjectIcon
            Dim joinObject As XDoc.CRDocument.JoinCRObjectIcon
            Dim connection As XDoc.CRDocument.Connections
            Dim objectIcon As XDoc.CRDocument.CRObjectIcon
            Dim otherEndTag As String
            Dim referenceObjects As XDoc.CRDocument.CRCollectionCRObjectIcon
            Dim outputObjects As XDoc.CRDocument.CRCollectionCRObjectIcon
            Dim inputObjects As XDoc.CRDocument.CRCollectionCRObjectIcon
            Dim FS As DrataRa.CRStructure.FileStructure

            ' BuildXFORMArray supplies the join objects. Each one gets its own mapping table, its
            ' own object documentation table, and optional pre-join and post-join code tables.
            joinObjects = compiler.BuildXFORMArray
            ' For each join object, every connection touching it is sorted by line kind. Outputs
            ' go to outputObjects, inputs to inputObjects and references to referenceObjects, each keyed by the
            ' object at the other end.
            For Each joinObject In joinObjects
                referenceObjects = Nothing
                ' The three collections are created fresh for each join object, so objects linked
                ' to one join never appear under the next.
                referenceObjects = New XDoc.CRDocument.CRCollectionCRObjectIcon

                outputObjects = Nothing
                outputObjects = New XDoc.CRDocument.CRCollectionCRObjectIcon
                inputObjects = Nothing
                inputObjects = New XDoc.CRDocument.CRCollectionCRObjectIcon

                For Each connection In pDoc.ConnectionArray
                    ' A connection counts when either of its ends is this join, and the other end
                    ' becomes otherEndTag. For a connection from Src1 to J1, examined for join J1,
                    ' otherEndTag is Src1. A connection with the join at both ends points back at
                    ' the join itself, because the second test runs last.
                    If connection.FromCRObject = joinObject.Tag Or connection.ToCRObject = joinObject.Tag Then
                        If connection.FromCRObject = joinObject.Tag Then
                            otherEndTag = connection.ToCRObject

                        End If
                        If connection.ToCRObject = joinObject.Tag Then
                            otherEndTag = connection.FromCRObject

                        End If
                        objectIcon = Nothing
                        ' The other end is looked up in the document's object array by tag. When
                        ' nothing is found, that connection is left out of all three lists.
                        objectIcon = pDoc.CRObjectArray.ItemData(otherEndTag)
                        If objectIcon Is Nothing = False Then
                            ' Connection kinds other than output, input and reference are ignored,
                            ' so such an object appears nowhere in this join's documentation.
                            Select Case connection.IOType
                                Case XDoc.CRDocument.cLine.cIOTypes.eOutput
                                    outputObjects.Add(objectIcon)
                                Case XDoc.CRDocument.cLine.cIOTypes.eInput
                                    inputObjects.Add(objectIcon)
                                Case XDoc.CRDocument.cLine.cIOTypes.eReference
                                    referenceObjects.Add(objectIcon)
                                Case Else
                                    'Do nothing
                            End Select

                        End If
                    End If
                Next

                rr = rr & "<table width=""80%"" border=""0"">" & crlf
                rr = rr & "  <tr> " & crlf
                ' The section title shows the join's name with its alias in brackets, for example
                ' "Mappings: Merge [M1]".
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""5"" face=""Arial, Helvetica, sans-serif"">Mappings: " & joinObject.Name & " [" & joinObject.Alias & "] </font></td>" & crlf
                rr = rr & "  </tr>" & crlf

                'Output first
                'Containers (output)
                For Each objectIcon In outputObjects

                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Output object: " & objectIcon.Name & " [" & objectIcon.Alias & "]</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf
                    ' For each output object, every column in its ColumnLayout becomes a row. The
                    ' left cell holds the column's Code expression, and the right cell names the
                    ' target as alias.column. An object aliased OUT with column Total gives "-->
                    ' OUT.Total".
                    For Each FS In objectIcon.ColumnLayout
                        rr = rr & "  <tr> " & crlf
                        rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & FS.Code.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") & "</font></td>" & crlf
                        rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">--> " & objectIcon.Alias & "." & FS.AliasColumnName & "</font></td>" & crlf
                        rr = rr & "  </tr>" & crlf
                    Next
                    rr = rr & BlankHTMLTableRow()
                Next
                rr = rr & "</table>"
                rr = rr & BlankHTMLTableRow()

                ' The object documentation table lists inputs, then references, then outputs, with
                ' a blank row between groups. BuildObjectDocumentation returns rows only, so its
                ' output is placed inside this table.
                rr = rr & "<table width=""80%"" border=""0"">" & crlf
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Object Documentation: </font></td>" & crlf
                rr = rr & "  </tr>" & crlf

                'Input lines
                For Each objectIcon In inputObjects

                    ' The label passed here prefixes the object title, and it also switches on the
                    ' Output-only and Input-only rows inside BuildObjectDocumentation.
                    rr = rr & BuildObjectDocumentation("Input", objectIcon)

                Next

                rr = rr & BlankHTMLTableRow()
                'References
                For Each objectIcon In referenceObjects

                    rr = rr & BuildObjectDocumentation("Reference", objectIcon)

                Next

                rr = rr & BlankHTMLTableRow()
                For Each objectIcon In outputObjects

                    rr = rr & BuildObjectDocumentation("Output", objectIcon)

                Next
                rr = rr & BlankHTMLTableRow()
                rr = rr & "</table>"

                ' Pre-join and post-join code are shown only when set and not blank, in a small
                ' monospace font with the same line-feed and tab conversion as other code blocks.
                If joinObject.InternalPreJoinCode Is Nothing = False Then
                    If joinObject.InternalPreJoinCode.Trim <> "" Then
                        rr = rr & "<table width=""80%"" border=""0"">" & crlf
                        rr = rr & "  <tr> " & crlf
                        rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Pre-Join Code: </font></td>" & crlf
                        rr = rr & "  </tr>" & crlf
                        rr = rr & "  <tr> " & crlf
                        rr = rr & "    <td><font color=""#000000"" size=""1"" face=""Courier New, Courier, mono"">" & joinObject.InternalPreJoinCode.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") & "</font></td>" & crlf
                        rr = rr & "  </tr>" & crlf
                        rr = rr & "</table>"
                    End If
                End If

                If joinObject.InternalPostJoinCode Is Nothing = False Then
                    If joinObject.InternalPostJoinCode.Trim <> "" Then
                        rr = rr & "<table width=""80%"" border=""0"">" & crlf
                        rr = rr & "  <tr> " & crlf
                        rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Post-Join Code: </font></td>" & crlf
                        rr = rr & "  </tr>" & crlf
                        rr = rr & "  <tr> " & crlf
                        rr = rr & "    <td><font color=""#000000"" size=""1"" face=""Courier New, Courier, mono"">" & joinObject.InternalPostJoinCode.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") & "</font></td>" & crlf
                        rr = rr & "  </tr>" & crlf
                        rr = rr & "</table>"
                    End If
                End If
            Next

            ' Batch objects are fetched by the names JobStarts and JobFinished. The header row is
            ' added only when both collections exist and at least one has items. Their entries are
            ' documented with an empty type label, so each title reads " Object: name [alias]"
            ' with a leading space.
            initColl = compiler.BuildBatchArray("JobStarts")
            outcoll = compiler.BuildBatchArray("JobFinished")
            If initColl Is Nothing = False Then
                If outcoll Is Nothing = False Then
                    If initColl.Count > 0 Or outcoll.Count > 0 Then
                        rr = rr & "<table width=""80%"" border=""0"">" & crlf
                        rr = rr & "  <tr> " & crlf
                        rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""5"" face=""Arial, Helvetica, sans-serif"">Batch Objects: </font></td>" & crlf
                        rr = rr & "  </tr>" & crlf
                    End If
                End If

            End If

            For Each objectIcon In initColl

                rr = rr & BuildObjectDocumentation("", objectIcon)
                rr = rr & BlankHTMLTableRow()
            Next

            For Each objectIcon In outcoll

                rr = rr & BuildObjectDocumentation("", objectIcon)
                rr = rr & BlankHTMLTableRow()
            Next
            rr = rr & "</table>"

            ' Execution objects follow the same pattern as batch objects, fetched by the names
            ' BeforeJob and AfterJob, with their own header row and an empty type label for each
            ' entry.
            initColl = compiler.BuildExecsArray("BeforeJob")
            outcoll = compiler.BuildExecsArray("AfterJob")
            If initColl Is Nothing = False Then
                If outcoll Is Nothing = False Then
                    If initColl.Count > 0 Or outcoll.Count > 0 Then
                        rr = rr & "<table width=""80%"" border=""0"">" & crlf
                        rr = rr & "  <tr> " & crlf
                        rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""5"" face=""Arial, Helvetica, sans-serif"">Execution Objects: </font></td>" & crlf
                        rr = rr & "  </tr>" & crlf
                    End If
                End If
            End If
            For Each objectIcon In initColl

                rr = rr & BuildObjectDocumentation("", objectIcon)
                rr = rr & BlankHTMLTableRow()
            Next

            For Each objectIcon In outcoll

                rr = rr & BuildObjectDocumentation("", objectIcon)
                rr = rr & BlankHTMLTableRow()
            Next
            rr = rr & "</table>"
            ' The four job-level code blocks follow in a fixed order: global variables,
            ' constructor code, pre-job code and post-job code. Each is skipped when it is Nothing
            ' or blank after trimming.
            If pDoc.GlobalVarCode Is Nothing = False Then
                If pDoc.GlobalVarCode.Trim <> "" Then
                    rr = rr & "<table width=""80%"" border=""0"">" & crlf
                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Global Variables: </font></td>" & crlf
                    rr = rr & "  </tr>" & crlf
                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""1"" face=""Courier New, Courier, mono"">" & pDoc.GlobalVarCode.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf
                    rr = rr & "</table>"
                End If
            End If

            If pDoc.GlobalNewCode Is Nothing = False Then
                If pDoc.GlobalNewCode.Trim <> "" Then
                    rr = rr & "<table width=""80%"" border=""0"">" & crlf
                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Constructor Code: </font></td>" & crlf
                    rr = rr & "  </tr>" & crlf
                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""1"" face=""Courier New, Courier, mono"">" & pDoc.GlobalNewCode.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf
                    rr = rr & "</table>"
                End If
            End If

            If pDoc.InternalPreJobCode Is Nothing = False Then
                If pDoc.InternalPreJobCode.Trim <> "" Then
                    rr = rr & "<table width=""80%"" border=""0"">" & crlf
                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Pre-Job Code: </font></td>" & crlf
                    rr = rr & "  </tr>" & crlf
                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""1"" face=""Courier New, Courier, mono"">" & pDoc.InternalPreJobCode.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf
                    rr = rr & "</table>"
                End If
            End If

            If pDoc.InternalPostJobCode Is Nothing = False Then
                If pDoc.InternalPostJobCode.Trim <> "" Then
                    rr = rr & "<table width=""80%"" border=""0"">" & crlf
                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Post-Job Code: </font></td>" & crlf
                    rr = rr & "  </tr>" & crlf
                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""1"" face=""Courier New, Courier, mono"">" & pDoc.InternalPostJobCode.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf
                    rr = rr & "</table>"
                End If
            End If

            rr = rr & "<p>&nbsp; </p>" & crlf
            rr = rr & "</body>" & crlf
            rr = rr & "</html>" & crlf


        Catch ex As Exception


            ' The message joins the exception text, the inner exception's text in brackets when
            ' there is one, and the stack trace after a blank line. After the box is dismissed,
            ' the function still returns rr.
            Dim txt As String
            If ex Is Nothing = False Then
                txt = ex.Message
                If ex.InnerException Is Nothing = False Then
                    txt = ex.Message & Chr(13) & Chr(10) & " [" & ex.InnerException.Message & "]"
                End If
                If ex.StackTrace Is Nothing = False Then
                    txt = txt & Chr(13) & Chr(10) & Chr(13) & Chr(10) & ex.StackTrace
                End If
            End If
            MsgBox(txt, MsgBoxStyle.Exclamation, "Error")


        End Try

        Return rr

    End Function

    ''' <summary>
    ''' Returns table rows, without an enclosing table, describing one designer object. A header row
    ''' shows ObjectType, name and alias. The rest depends on s.DataType. One large group of
    ''' data-source kinds shares connection, action, SQL and DML rows, and FILE_SAVE, VIEW_TOOLBAR,
    ''' FILE_SAVEAS, FILE_IMPORT, VIEW_DESIGNER, REFLECTION, FILE_EXIT and VIEW_PROPERTIES each have
    ''' their own block. A kind matching none of these gets only the header and a trailing blank
    ''' row.
    ''' </summary>
    Private Function BuildObjectDocumentation(ByVal ObjectType As String, ByVal s As XDoc.CRDocument.CRObjectIcon) As String
        Dim sql As String
        Dim Srvr As String
        Dim Catlog As String
        Dim crlf As String = Chr(13) + Chr(10)
        Dim rr As String = ""
        Dim TableName As String
        Dim UserName As String
        Dim ConnectString As String
        Dim Pwd As String

        Dim ObjectCopy As Object

        rr = rr & "  <tr> " & crlf
        rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""4"" face=""Arial, Helvetica, sans-serif"">" & ObjectType & " Object: " & s.Name & " [" & s.Alias & "]</font></td>" & crlf
        rr = rr & "  </tr>" & crlf

        ' ObjectCopy is declared As Object, so member accesses on it below, such as Comments,
        ' GetConnectionInfo, Action and PreDML, are resolved at run time against the object's
        ' actual class. A member that class lacks raises an exception here that this function does
        ' not catch, so it reaches the caller's Catch.
        ObjectCopy = System.Convert.ChangeType(s, s.GetType)
        ' Every kind in this list shares one layout. It shows comments, connection details, action
        ' and transaction rows for outputs, the select statement for inputs, pre-DML and post-DML
        ' code, bulk-load settings for BUILD_SOURCECODE, and finally the column layout.
        If s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.BUILD_EXECUTABLE _
                    Or s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.BUILD_PRECOMPILE _
                    Or s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.FILE_EXPORT _
                    Or s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.VIEW_ADMINISTER _
                    Or s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.FILE_NEW _
                    Or s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.FILE_OPEN _
                    Or s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.SERVER_BACKUPREPORT _
                    Or s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.VIEW_SAMPLEDATA _
                    Or s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.SERVER_SERVERSTATISTICS _
                    Or s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.JC_WATERMARK _
                    Or s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.JC_WATERMARKRESPONSE _
                    Or s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.JC_SHAREFUSION _
                    Or s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.FILE_EXPORT _
                    Or s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.BUILD_SOURCECODE Then

            ' Comments is trimmed directly, so the object must supply a string rather than Nothing
            ' for this block to build. The same holds for the other trimmed text properties read
            ' late-bound below.
            If ObjectCopy.Comments.Trim <> "" Then
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Comments</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & "  <tr> " & crlf
                rr = rr + "    <td colspan=""2""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Comments.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & BlankHTMLTableRow()
            End If

            ' The table, connect string, user, password, catalog, SQL and server values shown
            ' below are read from the variables passed in this call. Pwd is the one value among
            ' them that is never written into the HTML.
            ObjectCopy.GetConnectionInfo(TableName, ConnectString, UserName, Pwd, Catlog, sql, Srvr)
            ' SERVER_BACKUPREPORT objects are read as DBSwitchCRObjectIcon, and VIEW_SAMPLEDATA
            ' objects as DBSwitcherCRObjectIcon, to show their own ConnectString, DatabaseType and
            ' PreLoadKeysIntoMemory. Every other kind in this group uses the values from
            ' GetConnectionInfo. The CType casts throw if the object is not of the named class.
            If s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.SERVER_BACKUPREPORT Then
                If CType(ObjectCopy, XDoc.CRDocument.DBSwitchCRObjectIcon).ConnectString.Trim <> "" Then

                    rr = rr & "  <tr> "
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">ConnectString:</font></td>" & crlf
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & CType(ObjectCopy, XDoc.CRDocument.DBSwitchCRObjectIcon).ConnectString.Trim & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                End If
                If CType(ObjectCopy, XDoc.CRDocument.DBSwitchCRObjectIcon).DatabaseType <> "" Then

                    rr = rr & "  <tr> "
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">DatabaseType:</font></td>" & crlf
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & CType(ObjectCopy, XDoc.CRDocument.DBSwitchCRObjectIcon).DatabaseType & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                End If
                If TableName.Trim <> "" Then

                    rr = rr & "  <tr> "
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Table Name:</font></td>" & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & TableName & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                End If

                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">PreLoadKeysIntoMemory:</font></td>" & crlf
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & CType(ObjectCopy, XDoc.CRDocument.DBSwitchCRObjectIcon).PreLoadKeysIntoMemory.ToString & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf

            ElseIf s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.VIEW_SAMPLEDATA Then

                If CType(ObjectCopy, XDoc.CRDocument.DBSwitcherCRObjectIcon).ConnectString.Trim <> "" Then

                    rr = rr & "  <tr> "
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">ConnectString:</font></td>" & crlf
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & CType(ObjectCopy, XDoc.CRDocument.DBSwitcherCRObjectIcon).ConnectString.Trim & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                End If
                If CType(ObjectCopy, XDoc.CRDocument.DBSwitcherCRObjectIcon).DatabaseType <> "" Then

                    rr = rr & "  <tr> "
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">DatabaseType:</font></td>" & crlf
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & CType(ObjectCopy, XDoc.CRDocument.DBSwitcherCRObjectIcon).DatabaseType & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                End If
                If TableName.Trim <> "" Then

                    rr = rr & "  <tr> "
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Table Name:</font></td>" & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & TableName & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                End If

                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">PreLoadKeysIntoMemory:</font></td>" & crlf
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & CType(ObjectCopy, XDoc.CRDocument.DBSwitcherCRObjectIcon).PreLoadKeysIntoMemory.ToString & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf


            Else

                ' SERVER_SERVERSTATISTICS objects get an extra PreLoadKeysIntoMemory row, read
                ' through ODPNETCRObjectIcon, before the generic connection rows.
                If s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.SERVER_SERVERSTATISTICS Then
                    rr = rr & "  <tr> "
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">PreLoadKeysIntoMemory:</font></td>" & crlf
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & CType(ObjectCopy, XDoc.CRDocument.ODPNETCRObjectIcon).PreLoadKeysIntoMemory.ToString & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf
                End If

                ' Each generic row appears only when its value is not blank after trimming. The
                ' connect string is labeled Data Source, and the SQL value is labeled Other
                ' Params.
                If ConnectString.Trim <> "" Then

                    rr = rr & "  <tr> "
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Data Source:</font></td>" & crlf
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ConnectString & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                End If
                If sql.Trim <> "" Then

                    rr = rr & "  <tr> "
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Other Params:</font></td>" & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & sql & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                End If

                If Srvr.Trim <> "" Then

                    rr = rr & "  <tr> "
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Server:</font></td>" & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & Srvr & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                End If

                If Catlog.Trim <> "" Then

                    rr = rr & "  <tr> "
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Catalog:</font></td>" & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & Catlog & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                End If
                If TableName.Trim <> "" Then

                    rr = rr & "  <tr> "
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Table Name:</font></td>" & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & TableName & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                End If
                If UserName.Trim <> "" Then

                    rr = rr & "  <tr> "
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">User Name:</font></td>" & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & UserName & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                End If
            End If
            ' Outputs show their action. Every output except BUILD_SOURCECODE also shows
            ' RowsPerTransaction and, when it is set and not blank, the create-table statement.
            If ObjectType = "Output" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Action: </font></td>" & crlf

                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.Action.ToString & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf

                If s.DataType <> XDoc.CRDocument.CRObjectIcon.DataTypes.BUILD_SOURCECODE Then
                    rr = rr & "  <tr> "
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">RowsPerTransaction: </font></td>" & crlf

                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & CStr(ObjectCopy.RowsPerTransaction) & "</font></td>" & crlf
                    rr = rr & "  </tr></font>" & crlf
                    rr = rr & BlankHTMLTableRow()
                    If ObjectCopy Is Nothing = False Then
                        If ObjectCopy.CreateTable Is Nothing = False Then
                            If ObjectCopy.CreateTable.Trim <> "" Then
                                rr = rr & "  <tr> "
                                rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Create Table Statement: </font></td>" & crlf

                                rr = rr + "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.CreateTable + "</font></td>" + crlf
                                rr = rr & "  </tr>" & crlf
                                rr = rr & BlankHTMLTableRow()
                            End If
                        End If
                    End If
                End If
            End If

            ' For inputs, sql is overwritten with the object's SQLSelect and printed as one
            ' full-width row. This replaces the GetConnectionInfo value already shown as Other
            ' Params, but only for the rows after this point.
            If ObjectType = "Input" AndAlso s.DataType <> XDoc.CRDocument.CRObjectIcon.DataTypes.BUILD_SOURCECODE Then
                sql = ObjectCopy.SQLSelect

                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & sql & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & BlankHTMLTableRow()
            End If

            ' Pre-DML and post-DML code rows are skipped for BUILD_SOURCECODE objects, which show
            ' bulk-load settings in their place.
            If s.DataType <> XDoc.CRDocument.CRObjectIcon.DataTypes.BUILD_SOURCECODE Then
                If ObjectCopy.PreDML.Trim <> "" Then
                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Pre-DML Code</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf
                    rr = rr & "  <tr> " & crlf
                    rr = rr + "    <td colspan=""2""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.PreDML.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
                    rr = rr & "  </tr>" & crlf
                    rr = rr & BlankHTMLTableRow()
                End If
                If ObjectCopy.PostDML.Trim <> "" Then
                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Post-DML Code</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf
                    rr = rr & "  <tr> " & crlf
                    rr = rr + "    <td colspan=""2""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.PostDML.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
                    rr = rr & "  </tr>" & crlf
                    rr = rr & BlankHTMLTableRow()
                End If

            End If

            ' BUILD_SOURCECODE rows list each bulk-load setting without checking for blanks, so
            ' empty settings still get a row. FTP details follow when an FTPObject is attached.
            If s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.BUILD_SOURCECODE Then
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">LocalDataFile: </font></td>" & crlf

                rr = rr + "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.LocalDataFile + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf

                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">BulkInsertDataFile: </font></td>" & crlf

                rr = rr + "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.BulkInsertDataFile + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf

                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">BATCHSIZE: </font></td>" & crlf

                rr = rr + "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.BATCHSIZE + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf

                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">CHECK_CONSTRAINTS: </font></td>" & crlf

                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.CHECK_CONSTRAINTS.ToString & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf

                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">CODEPAGE: </font></td>" & crlf

                rr = rr + "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.CODEPAGE + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf

                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">FIELDTERMINATOR: </font></td>" & crlf

                rr = rr + "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.FIELDTERMINATOR + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf

                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">KEEPIDENTITY: </font></td>" & crlf

                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.KEEPIDENTITY.ToString & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf

                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">KEEPNULLS: </font></td>" & crlf

                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.KEEPNULLS.ToString & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf

                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">MAXERRORS: </font></td>" & crlf

                rr = rr + "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.MAXERRORS + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf

                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">ROWS_PER_BATCH: </font></td>" & crlf

                rr = rr + "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.ROWS_PER_BATCH + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf


                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">ROWTERMINATOR: </font></td>" & crlf

                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.ROWTERMINATOR.ToString & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf

                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">TABLOCK: </font></td>" & crlf

                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.TABLOCK.ToString & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & BlankHTMLTableRow()

                Dim FTP1 As XDoc.CRDocument.SimpleFTPInfo
                ' FTPObject is cast to SimpleFTPInfo. Its DoFTP flag, server, user name and server
                ' path each get a row.
                If ObjectCopy.FTPObject Is Nothing = False Then

                    FTP1 = CType(ObjectCopy.FTPObject, XDoc.CRDocument.SimpleFTPInfo)
                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">FTP File: </font></td>" & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & FTP1.DoFTP.ToString & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">FTP Server: </font></td>" & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & FTP1.FTPServer & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">FTP Username: </font></td>" & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & FTP1.FTPUsername & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">FTP Server Path: </font></td>" & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & FTP1.FTPServerPath & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                End If

            End If

            rr = rr & BlankHTMLTableRow()

            ' An exception while fetching the column layout is contained in this inner Try and
            ' drops only the layout row. BuildHTMLFileStructure already returns an empty string
            ' for its own failures.
            Try

                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2"">" & crlf
                rr = rr & BuildHTMLFileStructure(s.ColumnLayout)
                rr = rr & "    </td>" & crlf
                rr = rr & "  </tr>" & crlf

            Catch ex As Exception

            End Try

        End If

        ' FILE_SAVE objects document a file target: action, file name and path when set, layout
        ' type, delimiter type, the custom delimiter when the type is Other, and the end marker,
        ' followed by the column layout.
        If s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.FILE_SAVE Then

            If ObjectCopy.Comments.Trim <> "" Then
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Comments</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & "  <tr> " & crlf
                rr = rr + "    <td colspan=""2""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Comments.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & BlankHTMLTableRow()
            End If

            rr = rr & "  <tr> "
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Action:</font></td>" & crlf
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.Action.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            'Destination file/path
            If ObjectCopy.Filename Is Nothing = False Then
                If ObjectCopy.Filename.Trim <> "" Then
                    rr = rr & "  <tr> "
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Filename:</font></td>" & crlf
                    rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Filename + "</font></td>" + crlf
                    rr = rr & "  </tr>" & crlf
                End If
            End If

            If ObjectCopy.Path Is Nothing = False Then
                If ObjectCopy.Path.Trim <> "" Then
                    rr = rr & "  <tr> "
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Path:</font></td>" & crlf
                    rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Path + "</font></td>" + crlf
                    rr = rr & "  </tr>" & crlf
                End If
            End If


            rr = rr & "  <tr> "
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Layout Type:</font></td>" & crlf
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.LayoutType.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & "  <tr> "
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Delimiter Type:</font></td>" & crlf
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.DelimiterType.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            ' The test compares the enum member's name as text. Renaming the Other member would
            ' stop the custom delimiter row from appearing.
            If ObjectCopy.DelimiterType.ToString = "Other" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Delimiter:</font></td>" & crlf
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.DelimiterTypeOther.ToString & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
            End If

            rr = rr & "  <tr> "
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">EOLMarker:</font></td>" & crlf
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.EOFMarker.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & BlankHTMLTableRow()

            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td colspan=""2"">" & crlf
            rr = rr & BuildHTMLFileStructure(s.ColumnLayout)
            rr = rr & "    </td>" & crlf
            rr = rr & "  </tr>" & crlf


        End If

        ' VIEW_TOOLBAR objects show comments, description and descriptive name as full-width text
        ' blocks. Owner, book name, data file path and copy target follow when set, then FTP
        ' details and the column layout.
        If s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.VIEW_TOOLBAR Then

            If ObjectCopy.Comments.Trim <> "" Then
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Comments</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & "  <tr> " & crlf
                rr = rr + "    <td colspan=""2""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Comments.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & BlankHTMLTableRow()
            End If

            If ObjectCopy.Description.Trim <> "" Then
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Description</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & "  <tr> " & crlf
                rr = rr + "    <td colspan=""2""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Description.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & BlankHTMLTableRow()
            End If

            If ObjectCopy.DescriptiveName.Trim <> "" Then
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">DescriptiveName</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & "  <tr> " & crlf
                rr = rr + "    <td colspan=""2""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.DescriptiveName.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & BlankHTMLTableRow()
            End If

            If ObjectCopy.Owner Is Nothing = False Then
                If ObjectCopy.Owner.Trim <> "" Then
                    rr = rr & "  <tr> "
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Owner:</font></td>" & crlf
                    rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Owner + "</font></td>" + crlf
                    rr = rr & "  </tr>" & crlf
                End If
            End If


            If ObjectCopy.PerformanceBookName Is Nothing = False Then
                If ObjectCopy.PerformanceBookName.Trim <> "" Then
                    rr = rr & "  <tr> "
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">PerformanceBookName:</font></td>" & crlf
                    rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.PerformanceBookName + "</font></td>" + crlf
                    rr = rr & "  </tr>" & crlf
                End If
            End If


            If ObjectCopy.DataFilePath Is Nothing = False Then
                If ObjectCopy.DataFilePath.Trim <> "" Then
                    rr = rr & "  <tr> "
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">DataFilePath:</font></td>" & crlf
                    rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.DataFilePath + "</font></td>" + crlf
                    rr = rr & "  </tr>" & crlf
                End If
            End If

            If ObjectCopy.CopyFileTo Is Nothing = False Then
                If ObjectCopy.CopyFileTo.Trim <> "" Then

                    rr = rr & "  <tr> "
                    rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">CopyFileTo:</font></td>" & crlf
                    rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.CopyFileTo + "</font></td>" + crlf
                    rr = rr & "  </tr>" & crlf
                End If
            End If


            rr = rr & BlankHTMLTableRow()

            Dim FTP As XDoc.CRDocument.SimpleFTPInfo
            If ObjectCopy.FTPObject Is Nothing = False Then

                FTP = CType(ObjectCopy.FTPObject, XDoc.CRDocument.SimpleFTPInfo)
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">FTP File: </font></td>" & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & FTP.DoFTP.ToString & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf

                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">FTP Server: </font></td>" & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & FTP.FTPServer & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf

                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">FTP Username: </font></td>" & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & FTP.FTPUsername & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf

                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">FTP Server Path: </font></td>" & crlf
                rr = rr & "    <td><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & FTP.FTPServerPath & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf

            End If
            rr = rr & BlankHTMLTableRow()

            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td colspan=""2"">" & crlf
            rr = rr & BuildHTMLFileStructure(s.ColumnLayout)
            rr = rr & "    </td>" & crlf
            rr = rr & "  </tr>" & crlf


        End If

        ' FILE_SAVEAS objects show comments, action, and file name and path when not blank,
        ' followed by the column layout.
        If s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.FILE_SAVEAS Then

            If ObjectCopy.Comments.Trim <> "" Then
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Comments</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & "  <tr> " & crlf
                rr = rr + "    <td colspan=""2""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Comments.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & BlankHTMLTableRow()
            End If
            rr = rr & "  <tr> "
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Action:</font></td>" & crlf
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.Action.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            'Destination file/path
            If ObjectCopy.Filename.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Filename:</font></td>" & crlf
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Filename + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If

            If ObjectCopy.Path.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Path:</font></td>" & crlf
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Path + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If
            rr = rr & BlankHTMLTableRow()

            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td colspan=""2"">" & crlf
            rr = rr & BuildHTMLFileStructure(s.ColumnLayout)
            rr = rr & "    </td>" & crlf
            rr = rr & "  </tr>" & crlf


        End If
        ' FILE_IMPORT objects show bulk-load settings. String settings appear only when not blank,
        ' while EOLMarker and TerminatedBy appear whenever they are set, even to an empty value.
        If s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.FILE_IMPORT Then


            If ObjectCopy.Comments.Trim <> "" Then
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Comments</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & "  <tr> " & crlf
                rr = rr + "    <td colspan=""2""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Comments.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & BlankHTMLTableRow()
            End If

            rr = rr & "  <tr> "
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">BulkLoadType:</font></td>" & crlf
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.BulkLoadType.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            If ObjectCopy.ControlFilename.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">ControlFilename:</font></td>" & crlf
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.ControlFilename + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If

            If ObjectCopy.DateMask.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">DateMask:</font></td>" & crlf
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.DateMask + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If
            If ObjectCopy.EOLMarker Is Nothing = False Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">EOLMarker:</font></td>" & crlf
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.EOLMarker.ToString & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
            End If

            If ObjectCopy.OPTIONS.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">OPTIONS:</font></td>" & crlf
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.OPTIONS + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If

            If ObjectCopy.StringsEnclosedBy.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">StringsEnclosedBy:</font></td>" & crlf
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.StringsEnclosedBy + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If
            If ObjectCopy.Tablename.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Tablename:</font></td>" & crlf
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Tablename + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If
            If ObjectCopy.TerminatedBy Is Nothing = False Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">TerminatedBy:</font></td>" & crlf
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.TerminatedBy.ToString & "</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
            End If

            rr = rr & BlankHTMLTableRow()
            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td colspan=""2"">" & crlf
            rr = rr & BuildHTMLFileStructure(s.ColumnLayout)
            rr = rr & "    </td>" & crlf
            rr = rr & "  </tr>" & crlf

        End If


        ' VIEW_DESIGNER objects show when they run and their batch code in a monospace block. The
        ' code row is always written, even when the code is empty.
        If s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.VIEW_DESIGNER Then


            If ObjectCopy.Comments.Trim <> "" Then
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Comments</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & "  <tr> " & crlf
                rr = rr + "    <td colspan=""2""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Comments.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & BlankHTMLTableRow()
            End If

            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">RunWhen: </font></td>" & crlf

            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.RunWhen.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Batch Code: </font></td>" & crlf
            rr = rr & "  </tr>" & crlf
            rr = rr & "  <tr> " & crlf
            rr = rr + "    <td colspan=""2""><font color=""#000000"" size=""1"" face=""Courier New, Courier, mono"">" + ObjectCopy.NonVisibleCode.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
            rr = rr & "  </tr>" & crlf
            rr = rr & BlankHTMLTableRow()

        End If

        ' REFLECTION objects are assigned to wrlObject, a WRLCRObjectIcon, by implicit conversion
        ' from Object, so an object of another class throws at that assignment. Most setting rows
        ' come from the typed variable, while User name is read late-bound from ObjectCopy.
        If s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.REFLECTION Then


            If ObjectCopy.Comments.Trim <> "" Then
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Comments</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & "  <tr> " & crlf
                rr = rr + "    <td colspan=""2""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Comments.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & BlankHTMLTableRow()
            End If

            Dim wrlObject As XDoc.CRDocument.WRLCRObjectIcon
            wrlObject = ObjectCopy
            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">User name: </font></td>" & crlf

            rr = rr + "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.UserName + "</font></td>" + crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">DeleteZipFile: </font></td>" & crlf

            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" & wrlObject.DeleteZipFile.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">DataTimeFormat: </font></td>" & crlf

            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" & wrlObject.DateTimeFormat & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Execute: </font></td>" & crlf

            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" & wrlObject.Execute.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">ExecutionOrder: </font></td>" & crlf

            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" & wrlObject.ExecutionOrder.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">IfReportsDontDownload: </font></td>" & crlf

            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" & wrlObject.IfReportsDontDownload.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">RenameFile: </font></td>" & crlf

            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" & wrlObject.RenameFile.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">SubmitAndDownloadCheckEvery: </font></td>" & crlf

            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" & wrlObject.SubmitAndDownloadCheckEvery.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & "  <tr> " & crlf
            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">SubmitAndDownloadTimeout: </font></td>" & crlf

            rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" & wrlObject.SubmitAndDownloadTimeout.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf
            rr = rr & BlankHTMLTableRow()

            Dim report As RTL.RetailLinkFileDownload
            If wrlObject.Reports Is Nothing = False Then
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Reports to Download: </font></td>" & crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">-------------------------------------</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & BlankHTMLTableRow()
                ' Each entry in Reports produces five rows and a blank row: name, download folder,
                ' unzip flag, download type shown as Action, and the prepend text.
                For Each report In wrlObject.Reports

                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Report Name: </font></td>" & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" & report.ReportName & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Download Folder: </font></td>" & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" & report.DownloadFolder & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Unzip: </font></td>" & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" & report.AutoUnzipTheFile.ToString & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Action: </font></td>" & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" & report.DownloadType.ToString & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf

                    rr = rr & "  <tr> " & crlf
                    rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Prepend: </font></td>" & crlf

                    rr = rr & "    <td><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">" & report.PrependReportNameWith & "</font></td>" & crlf
                    rr = rr & "  </tr>" & crlf
                    rr = rr & BlankHTMLTableRow()
                Next
            End If

        End If


        ' FILE_EXIT objects document an external command: wait type, command and arguments when
        ' set, the execute flag, the execution order and the timeout.
        If s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.FILE_EXIT Then


            If ObjectCopy.Comments.Trim <> "" Then
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Comments</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & "  <tr> " & crlf
                rr = rr + "    <td colspan=""2""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Comments.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & BlankHTMLTableRow()
            End If



            rr = rr & "  <tr> "
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">WaitType:</font></td>" & crlf
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.WaitType.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            If ObjectCopy.Command.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Command:</font></td>" & crlf
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Command + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If

            If ObjectCopy.CommandLineArguments.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">CommandLineArguments:</font></td>" & crlf
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.CommandLineArguments + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If

            rr = rr & "  <tr> "
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Execute:</font></td>" & crlf
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.Execute.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & "  <tr> "
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Execution Order:</font></td>" & crlf
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & CStr(ObjectCopy.ExecutionOrder) & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & "  <tr> "
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Timeout:</font></td>" & crlf
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & CStr(ObjectCopy.Timeout) & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf
            rr = rr & BlankHTMLTableRow()

        End If


        ' VIEW_PROPERTIES objects document a file transfer: execute flag, execution order,
        ' direction, files, local path, server, server path, transfer type, user name, and the
        ' commands run before and after the transfer.
        If s.DataType = XDoc.CRDocument.CRObjectIcon.DataTypes.VIEW_PROPERTIES Then

            If ObjectCopy.Comments.Trim <> "" Then
                rr = rr & "  <tr> " & crlf
                rr = rr & "    <td colspan=""2""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Comments</font></td>" & crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & "  <tr> " & crlf
                rr = rr + "    <td colspan=""2""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Comments.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
                rr = rr & BlankHTMLTableRow()
            End If

            rr = rr & "  <tr> "
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Execute:</font></td>" & crlf
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.Execute.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & "  <tr> "
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Execution Order:</font></td>" & crlf
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & CStr(ObjectCopy.ExecutionOrder) & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            rr = rr & "  <tr> "
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Direction:</font></td>" & crlf
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.Direction.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf


            If ObjectCopy.Files.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Files:</font></td>" & crlf
                ' Files shows each line on its own line through <br>, but its tabs are not
                ' converted.
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Files.Replace(Chr(10), "<br>") + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If

            If ObjectCopy.LocalPath.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">LocalPath:</font></td>" & crlf
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.LocalPath + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If

            If ObjectCopy.Server.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">Server:</font></td>" & crlf
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.Server + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If

            If ObjectCopy.ServerPath.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">ServerPath:</font></td>" & crlf
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.ServerPath + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If

            rr = rr & "  <tr> "
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">TransferType:</font></td>" & crlf
            rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" & ObjectCopy.TransferType.ToString & "</font></td>" & crlf
            rr = rr & "  </tr>" & crlf

            If ObjectCopy.UserName.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">UserName:</font></td>" & crlf
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.UserName + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If

            If ObjectCopy.PreFTPOpSysCommands.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">PreFTPOpSysCommands:</font></td>" & crlf
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.PreFTPOpSysCommands.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If

            If ObjectCopy.PostFTPOpSysCommands.Trim <> "" Then
                rr = rr & "  <tr> "
                rr = rr & "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">PostFTPOpSysCommands:</font></td>" & crlf
                rr = rr + "    <td width ""50%""><font color=""#000000"" size=""2"" face=""Arial, Helvetica, sans-serif"">" + ObjectCopy.PostFTPOpSysCommands.Replace(Chr(10), "<br>").Replace(Chr(9), "&nbsp;&nbsp;&nbsp;&nbsp") + "</font></td>" + crlf
                rr = rr & "  </tr>" & crlf
            End If


            rr = rr & BlankHTMLTableRow()


        End If
        ' Every kind, matched or not, ends with this blank row, so consecutive objects in the
        ' caller's table stay visually separated.
        rr = rr & BlankHTMLTableRow()
        Return rr
    End Function


    ''' <summary>
    ''' Returns a bordered nine-column table with one row per column definition in fs. The columns
    ''' are alias, actual name, key flag, data type, size, decimals, write flag, the FixSingleQuote
    ''' flag under the Refactor heading, and comments. Any exception, including one from a Nothing
    ''' fs, gives an empty string rather than a partial table.
    ''' </summary>
    Public Function BuildHTMLFileStructure(ByVal fs As DrataRa.CRStructure.CRFileStructure) As String


        Dim crlf As String = Chr(13) + Chr(10)
        Dim tmp As String
        Dim ss As DrataRa.CRStructure.FileStructure
        Dim str1 As String
        Dim str2 As String
        Try

            ' str1 styles the data cells in small black text, and str2 styles the header cells in
            ' blue. Each cell closes the font tag it opens.
            str1 = "<font color=""#000000"" size=""1"" face=""Arial, Helvetica, sans-serif"">"
            str2 = "<font color=""#0000FF"" size=""2"" face=""Arial, Helvetica, sans-serif"">"

            tmp = ""
            tmp = tmp & "<table width=""90%"" border=""1"" cellpadding=""0"" cellspacing=""0"" bordercolor=""#CCCCCC"">" & crlf
            tmp = tmp & "  <tr> " & crlf
            ' The colspan of 9 matches the nine header cells below. Adding or removing a column
            ' means changing both the colspan and every row.
            tmp = tmp & "    <td colspan=""9""><font color=""#000000"" size=""3"" face=""Arial, Helvetica, sans-serif"">Column Layout: </font></td>" & crlf
            tmp = tmp & "  </tr>" & crlf
            'Output File Structure
            tmp = tmp & "  <tr> " & crlf
            tmp = tmp & "    <td bgcolor=""#99FFCC"">" & str2 & "Alias</font></td>" & crlf
            tmp = tmp & "    <td bgcolor=""#99FFCC"">" & str2 & "Actual</font></td>" & crlf
            tmp = tmp & "    <td bgcolor=""#99FFCC"">" & str2 & "Key</font></td>" & crlf
            tmp = tmp & "    <td bgcolor=""#99FFCC"">" & str2 & "Type</font></td>" & crlf
            tmp = tmp & "    <td bgcolor=""#99FFCC"">" & str2 & "Size</font></td>" & crlf
            tmp = tmp & "    <td bgcolor=""#99FFCC"">" & str2 & "Dec</font></td>" & crlf
            tmp = tmp & "    <td bgcolor=""#99FFCC"">" & str2 & "Write</font></td>" & crlf
            tmp = tmp & "    <td bgcolor=""#99FFCC"">" & str2 & "Refactor</font></td>" & crlf
            tmp = tmp & "    <td bgcolor=""#99FFCC"">" & str2 & "Comments</font></td>" & crlf
            tmp = tmp & "  </tr>" & crlf
            For Each ss In fs
                tmp = tmp & "  <tr> " & crlf
                tmp = tmp & "    <td>" & str1 & ss.AliasColumnName & "</font></td>" & crlf
                tmp = tmp & "    <td>" & str1 & ss.ActualColumnName & "</font></td>" & crlf
                ' Boolean columns print Yes for True and a non-breaking space for False, never No.
                If ss.IsKey Then
                    tmp = tmp & "    <td>" & str1 & "Yes</font></td>" & crlf
                Else
                    ' An empty cell gets &nbsp; so the bordered table still draws its border.
                    tmp = tmp & "    <td>" & str1 & "&nbsp;</font></td>" & crlf
                End If
                tmp = tmp & "    <td>" & str1 & ss.Datatype & "</font></td>" & crlf
                tmp = tmp & "    <td>" & str1 & ss.ColumnSize.ToString & "</font></td>" & crlf
                tmp = tmp & "    <td>" & str1 & ss.ColumnDecs.ToString & "</font></td>" & crlf
                If ss.ShouldWrite Then
                    tmp = tmp & "    <td>" & str1 & "Yes</font></td>" & crlf
                Else
                    tmp = tmp & "    <td>" & str1 & "&nbsp;</font></td>" & crlf
                End If
                If ss.FixSingleQuote Then
                    tmp = tmp & "    <td>" & str1 & "Yes</font></td>" & crlf
                Else
                    tmp = tmp & "    <td>" & str1 & "&nbsp;</font></td>" & crlf
                End If
                ' Comments that are only whitespace are treated as empty. Non-blank comments are
                ' inserted as they are, without the line-feed and tab conversion used elsewhere.
                If ss.Comments.Trim <> "" Then
                    tmp = tmp & "    <td>" & str1 & ss.Comments & "</font></td>" & crlf
                Else
                    tmp = tmp & "    <td>" & str1 & "&nbsp;</font></td>" & crlf
                End If
                tmp = tmp & "  </tr>" & crlf

            Next


            tmp = tmp & "</table>"
        Catch ex As Exception
            tmp = ""
        End Try
        BuildHTMLFileStructure = tmp

    End Function

    ''' <summary>
    ''' Returns one row of two empty cells, matching the two-column tables it is appended to
    ''' throughout this file.
    ''' </summary>
    Public Function BlankHTMLTableRow() As String
        Dim crlf As String = Chr(13) + Chr(10)
        Dim tmp As String = ""
        tmp = tmp & "  <tr> " & crlf
        tmp = tmp & "    <td>&nbsp;</td>" & crlf
        tmp = tmp & "    <td>&nbsp;</td>" & crlf
        tmp = tmp & "  </tr>" & crlf
        BlankHTMLTableRow = tmp

    End Function

    ''' <summary>
    ''' Returns everything up to and including the last backslash, so C:\Jobs\Load.job gives
    ''' C:\Jobs\. A string without a backslash gives an empty string, because pos stays -1 and
    ''' Substring(0, 0) is taken. Nothing gives a single backslash. Forward slashes are not treated
    ''' as separators.
    ''' </summary>
    Function ExtractPath(ByVal FullJobPathAndName As String) As String
        Dim strRetVal As String
        If FullJobPathAndName Is Nothing Then
            Return "\"
        End If
        Dim strText As String = FullJobPathAndName
        Dim i As Integer
        Dim pos As Integer = -1
        For i = strText.Length - 1 To 0 Step -1
            If strText(i) = "\" Then
                pos = i
                Exit For
            End If
        Next
        strRetVal = strText.Substring(0, pos + 1)
        Return strRetVal
    End Function

    ''' <summary>
    ''' Returns the text after the last backslash, so C:\Jobs\Load.job gives Load.job. A string
    ''' without a backslash is returned whole, since pos stays -1 and Substring(0) copies
    ''' everything. A trailing backslash gives an empty string. Nothing gives an empty string, and
    ''' so does an empty input, whichever branch handles it.
    ''' </summary>
    Function ExtractFileName(ByVal FullPathAndName As String) As String
        Dim strRetVal As String
        Dim pos As Integer = -1
        If FullPathAndName Is Nothing Then
            Return ""
        End If
        If FullPathAndName Is "" Then
            Return ""
        End If
        Try
            Dim strText As String = FullPathAndName
            'Removed negative sign from search to eliminate use
            'of periods in folder names
            For i As Integer = strText.Length - 1 To 0 Step -1
                If strText(i) = "\" Then
                    pos = i
                    Exit For
                End If
            Next
            strText = FullPathAndName.Substring(pos + 1)
            strRetVal = strText
            Return strRetVal
        Catch ex As Exception
            strRetVal = ""
            Return strRetVal
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Returns the file name after the last backslash with everything from its first dot removed.
    ''' The last backslash is found with the same backward scan as ExtractFileName. Nothing and
    ''' empty input give an empty string.
    ''' </summary>
    Function ExtractFileNameNoExt(ByVal FullPathAndName As String) As String
        Dim strRetVal As String
        Dim pos As Integer = -1
        If FullPathAndName Is Nothing Then
            Return ""
        End If
        If FullPathAndName Is "" Then
            Return ""
        End If
        Try
            Dim strText As String = FullPathAndName
            'Removed negative sign from search to eliminate use
            'of periods in folder names
            For i As Integer = strText.Length - 1 To 0 Step -1
                If strText(i) = "\" Then
                    pos = i
                    Exit For
                End If
            Next
            ' Takes the text from after the last backslash up to the first dot after that
            ' backslash. With "C:\Jobs\Load.job", pos = 7 and InStr gives 13, so this is Substring(8,
            ' 13 - 1 - 8) = "Load". "Load.tar.gz" gives "Load". A name with no dot makes num 0,
            ' the length goes negative, and the Catch returns "".
            ' num is declared String but holds InStr's 1-based position of that dot. The
            ' arithmetic below converts it back to a number at run time.
            Dim num As String = InStr(pos + 2, FullPathAndName, ".")
            strText = FullPathAndName.Substring(pos + 1, num - 1 - (pos + 1))
            strRetVal = strText
            Return strRetVal
        Catch ex As Exception
            strRetVal = ""
            Return strRetVal
        Finally

        End Try
    End Function

    ''' <summary>
    ''' Maps a capability code to its display name, so 20 gives Professional and 70 gives Home. Any
    ''' code without a constant above, such as 0 or 15, gives Invalid, the same text as
    ''' INVALID_VERSION.
    ''' </summary>
    Public Function GetClientCapabilityString(ByVal Capability As Short) As String

        Select Case Capability
            Case ENT_VERSION
                GetClientCapabilityString = "Enterprise"
            Case PRO_VERSION
                GetClientCapabilityString = "Professional"
            Case PERS_VERSION
                GetClientCapabilityString = "Personal"
            Case HOME_VERSION
                GetClientCapabilityString = "Home"
            Case TRIAL_VERSION
                GetClientCapabilityString = "Trial"
            Case EXPIRED_VERSION
                GetClientCapabilityString = "Expired"
            Case INVALID_VERSION
                GetClientCapabilityString = "Invalid"
            Case Else
                GetClientCapabilityString = "Invalid"
        End Select

    End Function

    ''' <summary>
    ''' Sends a single HTTP GET to a fixed page and treats getting a response stream as being
    ''' online. Any failure, including the timeout or an HTTP error status, which makes GetResponse
    ''' throw, sets Connected to False. The response is closed in the outer Finally whether or not a
    ''' stream was obtained.
    ''' </summary>
    Public Sub IsWebConnection()

        Dim request As System.Net.HttpWebRequest
        Dim s As System.IO.Stream
        Dim Connected As Boolean = False
        Dim Response As System.Net.HttpWebResponse
        Try
            Dim webUri As Uri
            Try
                webUri = New Uri("http://www.vendor-site.example/sitename.html")
                request = CType(WebRequest.Create(webUri), System.Net.HttpWebRequest)
                request.AllowAutoRedirect = True
                request.MaximumAutomaticRedirections = 10
                request.Method = "GET"
                ' The request uses HTTP 1.0, follows up to ten redirects and waits at most 30
                ' seconds. TimeSpan(0, 0, 30).TotalMilliseconds is 30000.0, which is converted to
                ' the Integer Timeout.
                request.ProtocolVersion = New Version(1, 0)
                request.Timeout = New TimeSpan(0, 0, 30).TotalMilliseconds
                request.UserAgent = "Mozilla/3.0 (compatible; My Browser/1.0)"
                Response = CType(request.GetResponse(), System.Net.HttpWebResponse)

                ' After any redirects, ResponseUri is the address that actually answered the
                ' request.
                webUri = Response.ResponseUri
                s = Response.GetResponseStream()
                If Not s Is Nothing Then Connected = True
            Catch ex As Exception
                Connected = False
            End Try

        Finally
            ' Closing the response also releases its stream and the underlying connection, so s
            ' needs no separate close.
            If Response Is Nothing = False Then
                Response.Close()
            End If
            Response = Nothing

            request = Nothing
        End Try

    End Sub

End Module
