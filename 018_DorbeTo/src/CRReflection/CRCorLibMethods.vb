' Builds and serves an in-memory catalogue of .NET types and members for a code-completion editor.
' Initialize reflects over an assembly and adds Method entries for its public constructors, enums,
' methods, properties and fields to MethodList, and WriteFile and ReadFile save and reload that
' catalogue as one XML file per assembly. Startup goes either through the single-argument
' constructor, which reflects a fixed set of framework assemblies at once, or through the path
' constructor and InitControl, which first writes any missing XML files and then loads the names
' listed in DefaultLibs.txt. Both load paths end by adding VB keyword aliases, filling Preloads
' and Namespaces and setting DoneLoading, optionally on a worker thread. The Get functions answer
' editor queries through an ordered chain of lookups, while CreateProperty, CreateCodeVar and
' _ParseVBCodeBlock register user variables whose completions are copied from their declared
' type's entries.
Option Explicit On
Option Strict On
Imports System
Imports System.Xml
Imports System.Reflection
Imports System.Xml.Serialization
Imports System.IO

Namespace CRReflection
''' <summary>
''' MethodList is shared by the loading thread and by callers of the lookup methods without locking,
''' so callers should wait for DoneLoading before querying when loading runs on a worker thread.
''' </summary>
Public Class CRCorLibMethods
    ''' <summary>
    ''' Only VisualBasic changes behaviour: it enables the Short, Integer, Long and Date aliases,
    ''' the CType entry and the Microsoft.VisualBasic fallback in GetMethodCompletion. As the first
    ''' member it is also the value m_language holds until InitControl sets it.
    ''' </summary>
    Public Enum SyntaxLanguages
        VisualBasic
        CSharp
    End Enum
    ''' <summary>
    ''' Can be Nothing between steps: the path constructor never creates it, and
    ''' CreateStandardAssemblyFiles and ReflectAndCreateFile drop it. Initialize, ReadFile and
    ''' CreateProperty recreate it when needed, so those are the only safe first writers.
    ''' </summary>
    Private MethodList As Methods
    Private m_DoneLoading As Boolean
    Private m_Path As String
    Private m_LoadOnNewThread As Boolean
    Private m_language As SyntaxLanguages
    ''' <summary>
    ''' Maps a namespace name to its cached trigger list; only System, System.IO and System.Data are
    ''' filled, by LoadPreloads, and GetTriggerList checks it before any other lookup. Keys are
    ''' matched case-sensitively.
    ''' </summary>
    Private Preloads As New Hashtable
    ''' <summary>
    ''' Used as a set of known namespace names; every value is an empty string and only the keys
    ''' carry meaning.
    ''' </summary>
    Public Namespaces As New Hashtable

    ''' <summary>
    ''' Raised on whichever thread does the loading, which is a worker thread when loading was
    ''' started on a new thread, so UI handlers must marshal to their own thread.
    ''' </summary>
    Public Event LoadMessage(ByVal sender As Object, ByVal msg As String)

    ' Constructors
    Public Sub New(ByVal LoadOnNewThread As Boolean)
        ' This constructor loads straight away with m_Path left Nothing and m_language at its
        ' default of VisualBasic; it neither reads DefaultLibs.txt nor writes XML files, and
        ' InitControl is not needed after it.
        MethodList = New Methods
        If LoadOnNewThread Then
            ' The constructor returns before loading finishes. The thread is not a background
            ' thread, so the process stays alive until loading ends.
            Dim t As New Threading.Thread(AddressOf LoadStandardAssemblies)
            t.Start()

        Else
            LoadStandardAssemblies()
        End If
    End Sub
    ''' <summary>
    ''' Only stores settings: MethodList stays Nothing and nothing is loaded until InitControl is
    ''' called.
    ''' </summary>
    Public Sub New(ByVal p As String, ByVal LoadOnNewThread As Boolean)
        m_Path = p
        m_LoadOnNewThread = LoadOnNewThread
    End Sub

    ' Property Accessors
    Public ReadOnly Property TheMethods() As Methods
        Get
            Return MethodList
        End Get
    End Property
    Public ReadOnly Property DoneLoading() As Boolean
        Get
            Return m_DoneLoading
        End Get
    End Property

    ''' <summary>
    ''' The language is stored first because the loaders read it to decide on VB aliases.
    ''' CreateStandardAssemblyFiles always runs on the calling thread, so on a first run the
    ''' reflection and XML writing block the caller even when a worker thread was requested. Only
    ''' the reading of the libraries afterwards is moved to the thread.
    ''' </summary>
    Public Sub InitControl(ByVal language As SyntaxLanguages)
        m_language = language
        CreateStandardAssemblyFiles()

        If m_LoadOnNewThread Then
            Dim t As New Threading.Thread(AddressOf LoadStandardAssemblyFiles)
            t.Start()
        Else
            LoadStandardAssemblyFiles()
        End If
    End Sub

    ' Support Routines
    Private Sub LoadPreloads()
        ' A single Try covers every step, so the first failure silently skips the rest.
        ' Hashtable.Add throws on an existing key, so calling this twice on one instance ends in
        ' the catch before Namespaces is filled again.
        Try
            ' Runs before the key is stored, so GetTriggerList finds no preload and computes the
            ' list from MethodList. The preloads are only as complete as the catalogue at this
            ' moment.
            Dim list As ArrayList = GetTriggerList("System")
            Preloads.Add("System", list)
            list = GetTriggerList("System.IO")
            Preloads.Add("System.IO", list)
            list = GetTriggerList("System.Data")
            Preloads.Add("System.Data", list)

            'Here retrieve list of all NameSpaces in ML and add to hash
            Dim nscol As ArrayList = MethodList.GetNamespaces()
            Dim s As String
            ' A null or empty namespace collection leaves Namespaces unchanged. Duplicate names
            ' would make Add throw and end the whole routine.
            If nscol IsNot Nothing Then
                If nscol.Count > 0 Then
                    For Each s In nscol
                        Namespaces.Add(s, "")
                    Next
                End If
            End If
            nscol = Nothing
        Catch ex As Exception

        End Try
    End Sub
    ' create File
    Public Sub WriteFile(ByVal p As String)
        Dim ser As XmlSerializer
        Dim fs As FileStream = Nothing
        Try
            ' FileMode.CreateNew below throws if the file still exists, so the old file is deleted
            ' first. If the delete fails, that throw is reported by the message box in the outer
            ' catch.
            If File.Exists(p) Then
                Try
                    File.Delete(p)
                Catch ex As Exception

                End Try
            End If
            ' Serializes the whole current MethodList, so the file holds whatever has been loaded
            ' into it, not one assembly, unless the list was cleared beforehand as
            ' CreateStandardAssemblyFiles does.
            ser = New XmlSerializer(GetType(Methods))
            fs = New FileStream(p, FileMode.CreateNew)
            ser.Serialize(fs, MethodList)

        Catch ex As Exception
            ' Errors are shown in message boxes rather than thrown, so callers cannot tell whether
            ' the write worked. On a loading thread the dialog appears from that thread.
            MsgBox(ex.Message + vbCrLf + ex.StackTrace)
            If ex.InnerException IsNot Nothing Then
                MsgBox(ex.InnerException.Message + vbCrLf + ex.InnerException.StackTrace)
            End If
        Finally
            If fs IsNot Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End Try
    End Sub
    ' Read File
    Public Sub ReadFile(ByVal fname As String)
        Dim fs As FileStream = Nothing
        Dim fname2 As String
        Dim m As Methods = Nothing

        fname2 = fname
        Try
            ' Needed after the path constructor and after CreateStandardAssemblyFiles, both of
            ' which leave MethodList Nothing.
            If MethodList Is Nothing Then
                MethodList = New Methods
            End If

            Dim ser As New XmlSerializer(GetType(Methods))
            ' FileMode.Open throws for a missing file. That error goes to the message boxes, and
            ' MethodList keeps its earlier entries.
            fs = New FileStream(fname2, FileMode.Open)
            m = CType(ser.Deserialize(fs), Methods)
            ' This Ensures that all original assemblies loaded upon system
            ' start are not lost on load of other Methods (LiveCode, etc)
            MethodList.AddRange(m)

        Catch ex As Exception
            MsgBox(ex.Message + vbCrLf + ex.StackTrace)
            If ex.InnerException IsNot Nothing Then
                MsgBox(ex.InnerException.Message + vbCrLf + ex.InnerException.StackTrace)
            End If

        Finally
            ' Clears only the temporary deserialized list once its entries have been merged. On
            ' failure it is Nothing or partly filled and is not merged.
            If m IsNot Nothing Then
                m.Clear()
                m = Nothing
            End If
            If fs IsNot Nothing Then
                fs.Close()
                fs = Nothing
            End If

        End Try
    End Sub
    ''' <summary>
    ''' Each assembly has its own Try, so one that fails to load skips only itself and its message.
    ''' The message is raised after Initialize returns, so it reports a finished load rather than
    ''' one about to start.
    ''' </summary>
    Public Sub LoadStandardAssemblies()
        Try
            Initialize("mscorlib")
            RaiseEvent LoadMessage(Me, "Loading mscorlib")
        Catch ex As Exception
        End Try
        Try
            Initialize("System")
            RaiseEvent LoadMessage(Me, "Loading System")
        Catch ex As Exception
        End Try
        Try
            Initialize("System.Windows.Forms")
            RaiseEvent LoadMessage(Me, "Loading System.Windows.Forms")
        Catch ex As Exception
        End Try
        Try
            Initialize("System.Drawing")
            RaiseEvent LoadMessage(Me, "Loading System.Drawing")
        Catch ex As Exception
        End Try
        Try
            Initialize("System.Data")
            RaiseEvent LoadMessage(Me, "Loading System.Data")
        Catch ex As Exception
        End Try
        Try
            Initialize("System.Xml")
            RaiseEvent LoadMessage(Me, "Loading System.Xml")
        Catch ex As Exception
        End Try
        Try
            Initialize("System.Web")
            RaiseEvent LoadMessage(Me, "Loading System.Web")
        Catch ex As Exception
        End Try
        Try
            Initialize("Microsoft.VisualBasic")
            RaiseEvent LoadMessage(Me, "Loading Microsoft.VisualBasic")
        Catch ex As Exception
        End Try
        Try
            ' The aliases copy members from Int16, Int32, Int64 and DateTime, so they must run
            ' after mscorlib has been reflected above. If they ran earlier, GetTypesListFull would
            ' find nothing to copy.
            If m_language = SyntaxLanguages.VisualBasic Then
                CreateInternalCodeVar("Short", "Int16")
                CreateInternalCodeVar("Integer", "Int32")
                CreateInternalCodeVar("Long", "Int64")
                CreateInternalCodeVar("Date", "DateTime")
            End If
        Catch ex As Exception

        End Try
        Try
            LoadPreloads()
        Catch ex As Exception
        End Try

        ' Here the flag is set before the final message, so a handler reacting to "Done" sees
        ' DoneLoading as True.
        m_DoneLoading = True
        RaiseEvent LoadMessage(Me, "Done")
    End Sub
    ''' <summary>
    ''' Entries removed this way stay gone until that assembly is loaded again; DefaultLibs.txt is
    ''' not changed.
    ''' </summary>
    Public Sub RemoveNamespace(ByVal ns As String)
        MethodList.RemoveByNamespace(ns)
    End Sub

    Public Sub LoadStandardAssemblyFiles()
        Dim tc As ArrayList
        Dim s As String
        Dim str As String = "DefaultLibs.txt"
        Dim sPath As String
        ' Appends a backslash when one is missing. For example, "C:\meta" becomes "C:\meta\", so
        ' the list file is "C:\meta\DefaultLibs.txt". A Nothing path concatenates as an empty
        ' string, so the file names become relative to the current directory.
        sPath = m_Path
        If sPath IsNot Nothing Then
            If sPath.Length > 0 Then
                Dim c As String = sPath.Chars(sPath.Length - 1)
                If Not c = "\" Then
                    sPath += "\"
                End If
            End If
        End If

        tc = ReadDefaultLibsFile(sPath + str)
        For Each s In tc
            Try
                RaiseEvent LoadMessage(Me, "Loading " + s)
                ' A saved XML file is preferred over reflection. When no file exists the assembly
                ' is reflected into MethodList, but no XML is written for it here.
                If Not File.Exists(sPath + s + ".xml") Then
                    Initialize(s)
                Else
                    ReadFile(sPath + s + ".xml")
                End If

            Catch ex As Exception
            End Try
        Next
        Try
            If m_language = SyntaxLanguages.VisualBasic Then
                RaiseEvent LoadMessage(Me, "Loading VB.NET Types")
                CreateInternalCodeVar("Short", "Int16")
                CreateInternalCodeVar("Integer", "Int32")
                CreateInternalCodeVar("Long", "Int64")
                CreateInternalCodeVar("Date", "DateTime")

                ' The CType entry is added only on this load path, not in LoadStandardAssemblies.
                AddVBFunctions()
            End If
        Catch ex As Exception
        End Try
        Try
            RaiseEvent LoadMessage(Me, "Loading Namespaces")
            LoadPreloads()
        Catch ex As Exception
        End Try

        RaiseEvent LoadMessage(Me, "Done")
        ' Set only after the "Done" message has been raised, unlike LoadStandardAssemblies.
        m_DoneLoading = True
    End Sub

    ''' <summary>
    ''' Returns the library names one per line and never returns Nothing. When the file is missing
    ''' or cannot be read, it returns the six built-in defaults and rewrites the file with them. An
    ''' existing empty file gives an empty list and is left as it is.
    ''' </summary>
    Public Function ReadDefaultLibsFile(ByVal path As String) As ArrayList
        Dim tmpString As String
        Dim CreateDefFile As Boolean
        Dim fs As FileStream = Nothing
        Dim outFile As String
        Dim sw As StreamReader = Nothing
        Dim list As New ArrayList

        outFile = path

        CreateDefFile = False
        If File.Exists(outFile) Then
            Try


                ' FileShare.ReadWrite lets the file be read while another stream has it open for
                ' writing.
                fs = New FileStream(outFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                sw = New StreamReader(fs)
                ' Each line is trimmed, but blank lines are kept as empty strings. Writers that
                ' rewrite the file drop them.
                While (sw.Peek() > -1)
                    tmpString = sw.ReadLine()
                    tmpString = tmpString.Trim()
                    list.Add(tmpString)
                End While

            Catch ex As Exception
                ' Names read before the error are discarded, so a failed read yields exactly the
                ' defaults, never a mix.
                If list Is Nothing Then
                    list = New ArrayList
                End If

                list.Clear()
                list.Add("mscorlib")
                list.Add("System")
                list.Add("System.Data")
                list.Add("System.Xml")
                list.Add("System.Web")
                list.Add("Microsoft.VisualBasic")

                CreateDefFile = True

            Finally
                If Not sw Is Nothing Then
                    sw.Close()
                    sw = Nothing
                End If
                If Not fs Is Nothing Then
                    fs.Close()
                    fs = Nothing
                End If
            End Try
        Else
            If list Is Nothing Then
                list = New ArrayList
            End If

            list.Add("mscorlib")
            list.Add("System")
            list.Add("System.Data")
            list.Add("System.Xml")
            list.Add("System.Web")
            list.Add("Microsoft.VisualBasic")

            CreateDefFile = True
        End If


        ' Failure to write the defaults is ignored; the list is still returned, and the next call
        ' will try to create the file again.
        Try
            If CreateDefFile Then
                CreateDefaultLibsFile(outFile)

            End If
        Catch ex As Exception
        End Try

        Return list
    End Function
    ''' <summary>
    ''' FileMode.Create truncates any existing file, so this overwrites the list with the six
    ''' defaults. That set does not include System.Windows.Forms or System.Drawing. Write errors are
    ''' swallowed.
    ''' </summary>
    Public Sub CreateDefaultLibsFile(ByVal path As String)
        Dim fs As FileStream = Nothing
        Dim outFile As String
        Dim sw As StreamWriter = Nothing
        Dim list As New ArrayList

        outFile = path

        Try

            fs = New FileStream(outFile, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            sw = New StreamWriter(fs)


            sw.WriteLine("mscorlib")
            sw.WriteLine("System")
            sw.WriteLine("System.Data")
            sw.WriteLine("System.Xml")
            sw.WriteLine("System.Web")
            sw.WriteLine("Microsoft.VisualBasic")
        Catch ex As Exception
        Finally
            If Not sw Is Nothing Then
                sw.Flush()
                sw.Close()
                sw = Nothing
            End If
            If Not fs Is Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End Try

    End Sub
    Public Sub AddToDefaultLibsFile(ByVal path As String, ByVal value As String)
        Dim fs As FileStream = Nothing
        Dim outFile As String
        Dim sw As StreamWriter = Nothing
        Dim list As New ArrayList
        Dim s As String

        outFile = path
        Try


            ' The list must be read before the FileMode.Create open below, because that open
            ' truncates the file. The read also rewrites the file with defaults if it was missing.
            list = ReadDefaultLibsFile(path)

            fs = New FileStream(outFile, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            sw = New StreamWriter(fs)

            s = ""
            For Each s In list
                ' Blank lines are dropped on rewrite. The new value is appended after the existing
                ' names without comparing it to them.
                If Not s = "" Then
                    sw.WriteLine(s)
                End If
            Next

            sw.WriteLine(value)
        Catch ex As Exception
        Finally
            If Not sw Is Nothing Then
                sw.Flush()
                sw.Close()
                sw = Nothing
            End If
            If Not fs Is Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Rewrites the list without every line that matches value, compared case-insensitively. For
    ''' example, removing "system.xml" also drops a line "System.Xml". Blank lines are dropped too.
    ''' </summary>
    Public Sub RemoveFromDefaultLibsFile(ByVal path As String, ByVal value As String)
        Dim fs As FileStream = Nothing
        Dim outFile As String
        Dim sw As StreamWriter = Nothing
        Dim list As New ArrayList
        Dim s As String

        outFile = path
        Try

            ' Read before the truncating open for the same reason as in AddToDefaultLibsFile.
            list = ReadDefaultLibsFile(path)

            fs = New FileStream(outFile, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            sw = New StreamWriter(fs)

            s = ""
            For Each s In list
                If s <> "" AndAlso s.ToUpper <> value.ToUpper Then
                    sw.WriteLine(s)
                End If
            Next
        Catch ex As Exception
        Finally
            If Not sw Is Nothing Then
                sw.Flush()
                sw.Close()
                sw = Nothing
            End If
            If Not fs Is Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Makes the file's list match newList, case-insensitively, while always keeping mscorlib and
    ''' VISBaseClasses. Example: file {mscorlib, System, System.Web} and newList {System, Foo} give
    ''' {mscorlib, System, Foo, VISBaseClasses}. The file is not touched when newList is Nothing or
    ''' empty.
    ''' </summary>
    Public Sub SyncronizeDefaultLibsFile(ByVal path As String, ByVal newList As ArrayList)
        Dim s2 As String
        Dim b As Boolean
        Dim fs As FileStream = Nothing
        Dim outFile As String
        Dim sw As StreamWriter = Nothing
        Dim listN As ArrayList = Nothing
        Dim s As String
        Dim rList As ArrayList = Nothing


        listN = Nothing
        rList = Nothing
        outFile = path
        Try

            listN = ReadDefaultLibsFile(path)
            If listN Is Nothing Then
                CreateDefaultLibsFile(path)
                listN = ReadDefaultLibsFile(path)
            End If
            ' An existing empty file is replaced with the defaults before merging, so the merge
            ' starts from the default list.
            If listN.Count = 0 Then ' re-Create file
                CreateDefaultLibsFile(path)
                listN = ReadDefaultLibsFile(path)
            End If
            If listN Is Nothing Then Exit Sub 'can happen if file was being used by another function
            If listN.Count = 0 Then Exit Sub 'can happen if file was being used by another function
            If newList Is Nothing Then Exit Sub
            If newList.Count = 0 Then Exit Sub

            rList = New ArrayList
            'check if any lines are in the new list, that are missing from the file
            'remove any lines not in new list
            For Each s In newList
                ' The first pass appends names from newList that are not already in the file, so
                ' names already in the file keep their original spelling and order.
                b = False
                For Each s2 In listN
                    If s2.ToUpper = s.ToUpper Then
                        b = True
                        Exit For
                    End If
                Next
                If Not b Then
                    listN.Add(s) 'Add missing 
                End If
            Next
            ' The second pass collects the names that newList lacks. They are removed afterwards,
            ' because removing them from listN while looping over it would break the For Each.
            For Each s In listN
                b = False
                For Each s2 In newList
                    If s2.ToUpper = s.ToUpper Then
                        b = True
                        Exit For
                    End If
                Next
                If Not b Then
                    rList.Add(s)
                End If
            Next

            s2 = ""
            For Each s2 In rList
                ' only remove libs if they are not mscorlibs
                If Not s2 = "mscorlib" Then
                    ' Only the exact lowercase "mscorlib" is protected here. Another casing such
                    ' as "MSCORLIB" is removed, and the check below then adds "mscorlib" back, so
                    ' the file still lists it.
                    listN.Remove(s2)
                End If

            Next
            ' Makes sure mscorlib is present whether or not newList named it.
            b = False
            For Each s2 In listN
                If s2.ToUpper = "MSCORLIB" Then
                    b = True
                End If
            Next
            If Not b Then listN.Add("mscorlib")
            b = False
            For Each s2 In listN
                If s2.ToUpper = "VISBASECLASSES" Then
                    b = True
                End If
            Next
            ' VISBaseClasses is added whenever it is missing, matched case-insensitively, so every
            ' synchronized file lists it.
            If Not b Then listN.Add("VISBaseClasses")

            ' Blank names are skipped while writing, so empty lines read from the old file do not
            ' survive.
            fs = New FileStream(outFile, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            sw = New StreamWriter(fs)
            s2 = ""
            For Each s2 In listN
                If Not s2 = "" Then sw.WriteLine(s2)
            Next

        Catch ex As Exception
        Finally
            If Not sw Is Nothing Then
                sw.Flush()
                sw.Close()
                sw = Nothing
            End If
            If Not fs Is Nothing Then
                fs.Close()
                fs = Nothing
            End If
            If Not rList Is Nothing Then
                rList.Clear()
                rList = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' For each of eight fixed assemblies that has no XML file in the metadata folder, reflects it,
    ''' saves it and drops the list. After this runs, MethodList is Nothing if any file was created.
    ''' Each assembly has its own Try, so one failure does not stop the others.
    ''' </summary>
    Public Sub CreateStandardAssemblyFiles()
        Dim sPath As String
        sPath = m_Path
        If sPath IsNot Nothing Then
            If sPath.Length > 0 Then
                Dim c As String = sPath.Chars(sPath.Length - 1)
                If Not c = "\" Then
                    sPath += "\"
                End If
            End If
        End If

        Try
            If Not File.Exists(sPath + "mscorlib.xml") Then
                RaiseEvent LoadMessage(Me, "Creating Metadata: mscorlib")
                Initialize("mscorlib")
                WriteFile(sPath + "mscorlib.xml")

                ' Clearing and dropping the list after each write keeps the next file limited to
                ' its own assembly. Without this, System.xml would also contain all of mscorlib.
                MethodList.Clear()
                MethodList = Nothing
            End If
        Catch ex As Exception
        End Try
        Try
            If Not File.Exists(sPath + "System.xml") Then
                RaiseEvent LoadMessage(Me, "Creating Metadata: System")
                Initialize("System")
                WriteFile(sPath + "System.xml")
                MethodList.Clear()
                MethodList = Nothing
            End If
        Catch ex As Exception
        End Try
        Try
            If Not File.Exists(sPath + "System.Windows.Forms.xml") Then
                RaiseEvent LoadMessage(Me, "Creating Metadata: System.Windows.Forms")
                Initialize("System.Windows.Forms")
                WriteFile(sPath + "System.Windows.Forms.xml")
                MethodList.Clear()
                MethodList = Nothing
            End If
        Catch ex As Exception
        End Try
        Try
            If Not File.Exists(sPath + "System.Drawing.xml") Then
                RaiseEvent LoadMessage(Me, "Creating Metadata: System.Drawing")
                Initialize("System.Drawing")
                WriteFile(sPath + "System.Drawing.xml")
                MethodList.Clear()
                MethodList = Nothing
            End If
        Catch ex As Exception
        End Try
        Try
            If Not File.Exists(sPath + "System.Data.xml") Then
                RaiseEvent LoadMessage(Me, "Creating Metadata: System.Data")
                Initialize("System.Data")
                WriteFile(sPath + "System.Data.xml")
                MethodList.Clear()
                MethodList = Nothing
            End If
        Catch ex As Exception
        End Try
        Try
            If Not File.Exists(sPath + "System.Xml.xml") Then
                RaiseEvent LoadMessage(Me, "Creating Metadata: System.Xml")
                Initialize("System.Xml")
                WriteFile(sPath + "System.Xml.xml")
                MethodList.Clear()
                MethodList = Nothing
            End If
        Catch ex As Exception
        End Try
        Try
            If Not File.Exists(sPath + "System.Web.xml") Then
                RaiseEvent LoadMessage(Me, "Creating Metadata: System.Web")
                Initialize("System.Web")
                WriteFile(sPath + "System.Web.xml")
                MethodList.Clear()
                MethodList = Nothing
            End If
        Catch ex As Exception
        End Try
        Try
            If Not File.Exists(sPath + "Microsoft.VisualBasic.xml") Then
                RaiseEvent LoadMessage(Me, "Creating Metadata: Microsoft.VisualBasic")
                Initialize("Microsoft.VisualBasic")
                WriteFile(sPath + "Microsoft.VisualBasic.xml")
                MethodList.Clear()
                MethodList = Nothing
            End If
        Catch ex As Exception
        End Try
    End Sub

    Public Function ReflectAndCreateFile(ByVal MetaDataPath As String, ByVal sAssemblyPath As String) As String
        Dim SrcFileToRead As String
        Dim DestFileToCreate As String = Nothing
        Try

            ' Drops the current catalogue so the file holds only this assembly. MethodList remains
            ' Nothing after the call, so completion data must be reloaded afterwards.
            If Not MethodList Is Nothing Then
                MethodList.Clear()
                MethodList = Nothing
            End If

            ' Only a path that contains both ".DLL", in any case, and a backslash is reduced to
            ' its file name. Example: "C:\libs\Foo.dll" with MetaDataPath "C:\meta\" gives
            ' "C:\meta\Foo.xml". Any other input, such as "System.Data", is used as it is.
            If InStr(sAssemblyPath.ToUpper, ".DLL") > 0 And InStr(sAssemblyPath, "\") > 0 Then
                SrcFileToRead = ExtractAssemblyName(sAssemblyPath)
            Else
                SrcFileToRead = sAssemblyPath
            End If

            ' MetaDataPath is joined directly, so it must already end with a separator.
            DestFileToCreate = MetaDataPath + SrcFileToRead.Trim + ".xml"

            Initialize(sAssemblyPath)

            ' When the assembly cannot be loaded, Initialize returns without creating MethodList.
            ' The write is then skipped, but the path computed above is still returned. An empty
            ' result only means an exception occurred.
            If Not MethodList Is Nothing Then
                WriteFile(DestFileToCreate)
            End If

            If Not MethodList Is Nothing Then
                MethodList = Nothing
            End If
        Catch ex As Exception
            DestFileToCreate = ""
        End Try
        Return DestFileToCreate
    End Function

    Public Function ReadFileIntoMemoryStream(ByVal MetaDataFilePath As String) As MemoryStream
        Dim fs As FileStream
        Dim sr As StreamReader
        Dim src As String
        Dim ms As MemoryStream
        If Not File.Exists(MetaDataFilePath) Then
            Return Nothing
        End If
        Try
            ' The reader detects the file's encoding, and the text is then re-encoded with
            ' Encoding.Default, the system code page. Characters that code page cannot hold are
            ' replaced in the returned bytes.
            fs = New FileStream(MetaDataFilePath, FileMode.Open, FileAccess.Read)
            sr = New StreamReader(fs)
            src = ""
            src = sr.ReadToEnd
            fs.Close()
            sr.Close()

            ms = New MemoryStream(System.Text.Encoding.Default.GetBytes(src))
        Catch ex As Exception
            ' A missing file or any read error gives Nothing rather than an exception.
            ms = Nothing
        End Try
        Return ms
    End Function
    ''' <summary>
    ''' A Nothing stream is ignored. Errors from opening or writing the file are not caught and
    ''' reach the caller.
    ''' </summary>
    Public Sub DumpMemoryStreamToFile(ByVal sFullPath As String, ByVal ms As MemoryStream)
        Dim fs As FileStream
        If Not ms Is Nothing Then

            If File.Exists(sFullPath) Then
                Try
                    File.Delete(sFullPath)
                Catch ex As Exception

                End Try
            End If

            fs = New FileStream(sFullPath, FileMode.Create)
            ' WriteTo writes the stream's whole buffer whatever its Position is, so the stream
            ' does not need rewinding first.
            ms.WriteTo(fs)
            If Not fs Is Nothing Then
                fs.Close()
                fs = Nothing
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns the text between the last backslash and the last dot. Example: "C:\libs\Foo.Bar.dll"
    ''' has its last dot at 15 and last backslash at 7, giving Substring(8, 7) = "Foo.Bar". Input
    ''' with no dot gives "" when there is no backslash either, and a negative length, and so "",
    ''' when there is one.
    ''' </summary>
    Public Function ExtractAssemblyName(ByVal FullJobPathAndName As String) As String
        Dim s As String
        Dim index, index2, c As Integer
        If FullJobPathAndName Is Nothing Then Return ""
        If FullJobPathAndName = "" Then Return ""
        Try


            s = FullJobPathAndName
            ' Scans from the end, so only the final extension is cut off and dots inside the name
            ' are kept.
            For c = s.Length - 1 To 0 Step -1
                If s.Chars(c) = "." Then
                    index = c
                    Exit For
                End If
            Next
            s = FullJobPathAndName
            ' -1 means no backslash, so index2 + 1 starts the name at the beginning of the string.
            index2 = -1
            For c = s.Length - 1 To 0 Step -1
                If s.Chars(c) = "\" Then
                    index2 = c
                    Exit For
                End If
            Next
            s = FullJobPathAndName.Substring(index2 + 1, index - (index2 + 1))

        Catch ex As Exception
            s = ""
        Finally

        End Try
        Return s
    End Function
    ''' <summary>
    ''' An existing file path is loaded with LoadFrom, and anything else is treated as an assembly
    ''' name for LoadWithPartialName. When neither loads, it returns quietly and adds nothing.
    ''' Exceptions from GetTypes are not caught here; every caller in this class wraps Initialize in
    ''' Try.
    ''' </summary>
    Public Sub Initialize(ByVal sAssembly As String)
        Dim asm As [Assembly]
        Dim t As Type
        Dim cInfo As ConstructorInfo
        Dim Cparam As CRParameterInfo
        Dim pInfo As Reflection.ParameterInfo
        Dim callCount As Integer

        If File.Exists(sAssembly) Then
            Try
                asm = [Assembly].LoadFrom(sAssembly)
            Catch ex As Exception
                asm = Nothing
            End Try
        Else
            Try

                asm = [Assembly].LoadWithPartialName(sAssembly)
            Catch ex As Exception
                asm = Nothing
            End Try
        End If
        If asm Is Nothing Then
            Return
        End If


        Dim m As Method
        ' Entries are appended to what is already loaded, so calling this twice for one assembly
        ' adds its entries twice.
        If MethodList Is Nothing Then
            MethodList = New Methods
        End If

        For Each t In asm.GetTypes()

            callCount = 0


            ' Each public constructor becomes its own entry, with an empty Name, icon 9 and the
            ' type name as ReturnType, so overloads stay separate for parameter hints.
            If t.IsClass Then
                Dim mInfo() As System.Reflection.ConstructorInfo
                mInfo = t.GetConstructors
                If Not mInfo Is Nothing Then
                    If mInfo.Length > 0 Then
                        For Each cInfo In t.GetConstructors
                            If cInfo.IsPublic Then
                                Try
                                    Dim cParamList As New ArrayList
                                    For Each pInfo In cInfo.GetParameters()
                                        Cparam = New CRParameterInfo
                                        Cparam.Name = pInfo.Name
                                        ' Type.ToString writes nested types as Outer+Inner. The
                                        ' "+" is replaced so they read "Outer.Inner", matching how
                                        ' they are written in code.
                                        Cparam.ParameterType = (pInfo.ParameterType.ToString.Replace("+", "."))
                                        cParamList.Add(Cparam)
                                    Next
                                    m = BuildMethod(t.Namespace, t.Name, "", True, t.Name.Replace("+", "."), 0, 9, ((t.Namespace + ".") + t.Name), "", cParamList)
                                    MethodList.Add(m)
                                    callCount += 1
                                Catch ex As Exception
                                Finally

                                End Try
                            End If
                        Next
                    Else
                        ' A class with no public constructors, such as a static helper class,
                        ' still gets one entry so that its name can be completed.
                        Try
                            m = BuildMethod(t.Namespace, t.Name, "", True, t.Name.Replace("+", "."), 0, 9, ((t.Namespace + ".") + t.Name), "", Nothing)

                            MethodList.Add(m)
                            callCount += 1
                        Catch ex As Exception
                        Finally


                        End Try
                    End If
                End If
            End If
            ' Enums get a single entry with icon 10. Their values are picked up below as fields.
            If t.IsEnum Then
                Try
                    m = BuildMethod(t.Namespace, t.Name, "", True, t.Name.Replace("+", "."), 0, 10, ((t.Namespace + ".") + t.Name), "", Nothing)
                    MethodList.Add(m)
                    callCount += 1
                Catch ex As Exception
                Finally


                End Try
            End If
            Dim mI As System.Reflection.MethodInfo

            For Each mI In t.GetMethods()
                ' IsSpecialName excludes compiler-generated methods such as property accessors and
                ' operator methods, so properties appear once, through GetProperties below.
                If mI.IsPublic And Not mI.IsSpecialName Then
                    Dim cParamList As New ArrayList
                    For Each pInfo In mI.GetParameters()
                        Cparam = New CRParameterInfo
                        Cparam.Name = pInfo.Name
                        Cparam.ParameterType = (pInfo.ParameterType.ToString.Replace("+", "."))
                        cParamList.Add(Cparam)
                    Next
                    ' CanonicalName is "Namespace.Type.Member" and ShortName is "Type.Member",
                    ' which are the two keys GetMethodCompletion tries first. Example: File.Open
                    ' gives "System.IO.File.Open" and "File.Open".
                    m = BuildMethod(t.Namespace, t.Name, mI.Name, False, (mI.ReturnType.ToString.Replace("+", ".")), 0, CType(GetTriggerIcon(mI, t), Short), (((t.Namespace + ".") + t.Name) + ".") + mI.Name, t.Name + "." + mI.Name, cParamList)
                    MethodList.Add(m)
                    callCount += 1
                End If
            Next mI


            Dim pI As System.Reflection.PropertyInfo

            For Each pI In t.GetProperties()
                If Not pI.IsSpecialName Then ' v4.0 - filter out special stuff that is slow in VB.NET
                    m = BuildMethod(t.Namespace, t.Name, pI.Name, False, (pI.PropertyType.ToString.Replace("+", ".")), 0, 6, (((t.Namespace + ".") + t.Name) + ".") + pI.Name, t.Name + "." + pI.Name, Nothing)
                    MethodList.Add(m)
                End If
            Next pI


            Dim fI As System.Reflection.FieldInfo

            ' Enum values show up here because they are public static fields of the enum type.
            For Each fI In t.GetFields()
                If fI.IsPublic And Not fI.IsSpecialName Then  ' V 3.3.1.1 addition of two parts
                    m = BuildMethod(t.Namespace, t.Name, fI.Name, False, (fI.FieldType.ToString.Replace("+", ".")), 0, 7, (((t.Namespace + ".") + t.Name) + ".") + fI.Name, t.Name + "." + fI.Name, Nothing)
                    MethodList.Add(m)
                End If
            Next fI
        Next t

    End Sub
    ''' <summary>
    ''' Copies the arguments into a new Method. A Nothing or empty Params leaves pParams untouched;
    ''' otherwise the same CRParameterInfo objects are added to it.
    ''' </summary>
    Private Function BuildMethod(ByVal ns As String, ByVal asmClass As String, ByVal Name As String, ByVal IsConstructor As Boolean, ByVal ReturnType As String, ByVal VISType As Short, ByVal TriggerIcon As Short, ByVal CanonicalName As String, ByVal ShortName As String, ByVal Params As ArrayList) As Method
        Dim m As Method
        Dim p As CRParameterInfo


        m = New Method
        m.Namespace = ns
        m.asmClass = asmClass
        m.Name = Name
        m.CanonicalName = CanonicalName
        m.ShortName = ShortName
        m.IsConstructor = IsConstructor
        m.ReturnType = ReturnType
        m.VISType = VISType
        m.TriggerIcon = TriggerIcon

        If Params IsNot Nothing Then
            If Params.Count > 0 Then
                For Each p In Params
                    m.pParams.Add(p)
                Next
            End If
        End If
        Return m
    End Function
    ''' <summary>
    ''' Adds one hand-made entry for the VB CType keyword under the Microsoft.VisualBasic namespace,
    ''' with no class. GetMethodCompletion's last fallback finds it through ByNamespaceMethod.
    ''' </summary>
    Private Sub AddVBFunctions()
        Dim m As Method
        Dim p As CRParameterInfo
        Dim cParamList As New ArrayList


        p = New CRParameterInfo
        p.Name = "Object"
        p.ParameterType = "Expression"
        cParamList.Add(p)
        p = New CRParameterInfo
        p.Name = "Object"
        p.ParameterType = "System.Type"
        cParamList.Add(p)
        m = BuildMethod("Microsoft.VisualBasic", "", "CType", False, "System.Type", 0, 5, "", "", cParamList)

        MethodList.Add(m)

    End Sub

    ''' <summary>
    ''' For a MethodInfo the framework reports MemberTypes.Method, so in practice the result is 8
    ''' for methods of primitive types such as Int32 and 5 for all others. The other cases return
    ''' their numbers as listed.
    ''' </summary>
    Private Function GetTriggerIcon(ByVal m As System.Reflection.MethodInfo, ByVal t As Type) As Integer
        Select Case m.MemberType
            Case Reflection.MemberTypes.All
                Return 1
            Case Reflection.MemberTypes.Constructor
                Return 9
            Case Reflection.MemberTypes.Custom
                Return 9
            Case Reflection.MemberTypes.Event
                Return 9
            Case Reflection.MemberTypes.Field
                Return 7
            Case Reflection.MemberTypes.Method
                If t.IsPrimitive Then
                    Return 8
                Else
                    Return 5
                End If

            Case Reflection.MemberTypes.NestedType
                Return 9
            Case Reflection.MemberTypes.Property
                Return 6
            Case Reflection.MemberTypes.TypeInfo
                Return 8
            Case Else
                Return 1
        End Select

    End Function

    ''' <summary>
    ''' Tries the lookups in order and stops at the first one that returns anything. Canonical name,
    ''' constructors only when IsNew is set, comes first, then short name, then a split at the last
    ''' dot, then the constructor class array when IsNew is set, and last the VB functions. It never
    ''' returns Nothing; any exception gives an empty list.
    ''' </summary>
    Public Function GetMethodCompletion(ByVal UserCode As String, ByVal IsNew As Boolean) As ArrayList
        Dim m As ArrayList = Nothing
        Dim sNamespace As String
        Dim sClassMethod As String
        Dim parts As String()

        If UserCode Is Nothing Then Return New ArrayList
        If UserCode.Trim = "" Then Return New ArrayList

        Try
            If IsNew Then
                ' IsNew narrows the first lookup to constructors, for completing after the New
                ' keyword.
                m = MethodList.CanonicalNameConstructorsOnly(UserCode)
            Else
                m = MethodList.CanonicalName(UserCode)
            End If
            If m.Count = 0 Then
                m = MethodList.ShortName(UserCode)
            End If

            If m.Count = 0 Then
                ' Only reached when neither name lookup matched. Example: "System.IO.File.Open"
                ' splits into the class part "System.IO.File" and the method "Open". Input without
                ' a dot skips this step.
                If InStr(UserCode, ".") > 0 Then
                    parts = UserCode.Split(New Char() {"."c})
                    If Not parts Is Nothing Then
                        If Not parts.GetUpperBound(0) <= 0 Then
                            sClassMethod = parts(parts.GetUpperBound(0))
                            ' The prefix stops before the last dot. "System.IO.File.Open" keeps
                            ' the first 14 characters, "System.IO.File".
                            sNamespace = UserCode.Substring(0, UserCode.LastIndexOf("."c))

                            m = MethodList.ByClassMethod(sNamespace, sClassMethod)
                        End If
                    End If
                End If
            End If
            If m.Count = 0 Then
                If IsNew Then
                    m = MethodList.ClassArrayConstructorsOnly(UserCode)
                End If
            End If

            ' The last fallback is used only in VisualBasic mode and searches the
            ' Microsoft.VisualBasic namespace for the raw input, which is where the CType entry
            ' lives.
            If m.Count = 0 AndAlso m_language = SyntaxLanguages.VisualBasic Then
                m = MethodList.ByNamespaceMethod("Microsoft.VisualBasic", UserCode)
            End If


        Catch ex As Exception
        Finally
            ' A lookup on a Nothing MethodList throws, the catch swallows it, and the caller gets
            ' this empty list.
            If m Is Nothing Then
                m = New ArrayList
            End If
        End Try
        Return m
    End Function
    ''' <summary>
    ''' Finds every entry belonging to a type name by trying the class array, then short name, then
    ''' a namespace and class split, then the namespace array. CreateCodeVar and
    ''' CreateInternalCodeVar use it to find members to copy. The result is never Nothing.
    ''' </summary>
    Public Function GetTypesListFull(ByVal UserCode As String) As ArrayList
        Dim m As ArrayList = Nothing
        Dim sNamespace As String
        Dim sClass As String
        Dim parts As String()

        If UserCode Is Nothing Then Return New ArrayList
        If UserCode.Trim = "" Then Return New ArrayList

        Try


            m = MethodList.ClassArray(UserCode)
            If m.Count = 0 Then
                m = MethodList.ShortName(UserCode)
            End If

            If m.Count = 0 Then
                If InStr(UserCode, ".") > 0 Then
                    parts = UserCode.Split(New Char() {"."c})
                    If Not parts Is Nothing Then
                        If Not parts.GetUpperBound(0) <= 0 Then
                            sClass = parts(parts.GetUpperBound(0))
                            ' InStr is 1-based, so subtracting 2 drops both the offset and the dot
                            ' before the class. Example: for "System.IO.File", InStr finds "File"
                            ' at 11, and Substring(0, 9) gives "System.IO".
                            sNamespace = UserCode.Substring(0, InStr(UserCode, sClass) - 2)

                            m = MethodList.ByNamespaceClass(sNamespace, sClass)
                        End If
                    End If
                End If
            End If

            ' Finally treats the input as a namespace, so a name such as "System.IO" lists that
            ' namespace's contents.
            If m.Count = 0 Then
                m = MethodList.NamespaceArray(UserCode)
            End If


        Catch ex As Exception
        Finally
            If m Is Nothing Then
                m = New ArrayList
            End If
        End Try
        Return m
    End Function

    ' This Function does a different routine than all the others
    Public Function GetTriggerList(ByVal UserCode As String) As ArrayList
        Dim m As ArrayList = Nothing
        Dim sNamespace As String
        Dim parts As String()
        Dim sMethod As String
        Dim sClass As String = Nothing
        Dim ii As Integer = 0

        Dim name As String = Nothing

        If UserCode Is Nothing Then Return New ArrayList
        If UserCode.Trim = "" Then Return New ArrayList

        Try

            ' The Preloads cache comes first. Before LoadPreloads has run, or for any other name,
            ' this is Nothing and is replaced by an empty list.
            m = CType(Preloads(UserCode), ArrayList)
            If m Is Nothing Then
                m = New ArrayList
            End If

            If m.Count = 0 Then
                m = MethodList.ClassArrayTriggerList(UserCode)
            End If

            If m.Count = 0 Then
                m = MethodList.ShortNameTriggerList(UserCode)
            End If

            ' Splits at the last dot. Example: "System.IO.Path" gives "System.IO" and "Path" for
            ' the namespace and class lookup.
            If m.Count = 0 Then
                If InStr(UserCode, ".") > 0 Then
                    parts = UserCode.Split(New Char() {"."c})
                    If Not parts Is Nothing Then
                        If Not parts.GetUpperBound(0) <= 0 Then
                            sMethod = parts(parts.GetUpperBound(0))
                            sNamespace = UserCode.Substring(0, UserCode.LastIndexOf("."c))
                            m = MethodList.ByNamespaceClassTriggerList(sNamespace, sMethod)
                        End If
                    End If
                End If
            End If

            ' Last resort for an expression such as "x.Foo": the return type recorded for a member
            ' named Foo is used as a class name and that type's entries are listed. Only the final
            ' segment is used, so "x" plays no part.
            If m.Count = 0 Then
                If InStr(UserCode, ".") > 0 Then
                    parts = UserCode.Split(New Char() {"."c})
                    If Not parts Is Nothing Then
                        If Not parts.GetUpperBound(0) <= 0 Then
                            sMethod = parts(parts.GetUpperBound(0))
                            sClass = MethodList.GetReturnTypeByMethod(sMethod)
                            m = MethodList.ClassArrayTriggerList(sClass)
                        End If
                    End If
                End If
            End If


        Catch ex As Exception
        Finally
            If m Is Nothing Then
                m = New ArrayList
            End If
        End Try
        Return m
    End Function
    ' used for properties
    Public Sub CreateProperty(ByVal cls As String, ByVal Prop As String, ByVal RetType As String, ByVal Dynamic As Boolean)
        '  this is an object property
        If MethodList Is Nothing Then
            MethodList = New Methods
        End If
        ' Example: cls "Form1", Prop "Grid", RetType "System.Data.DataTable" registers
        ' "Form1.Grid" with icon 6. CreateCodeVar then copies DataTable's members under the name
        ' "Form1.Grid" so they complete after it.
        Dim m As New Method

        m.Namespace = cls
        m.asmClass = cls
        m.CanonicalName = cls + "." + Prop
        m.IsConstructor = False
        m.ReturnType = RetType.Replace("+", ".")
        m.ShortName = cls + "." + Prop
        m.Name = Prop
        ' The same VISType is passed to CreateCodeVar below, so the property entry and its copied
        ' members carry matching values: 20 for dynamic, 10 otherwise.
        If Dynamic Then
            m.VISType = 20
        Else
            m.VISType = 10
        End If

        m.TriggerIcon = 6

        If Not MethodList Is Nothing Then
            MethodList.Add(m) ' add it to the Methods
        End If

        If Dynamic Then
            CreateCodeVar(cls + "." + Prop, RetType, 20)
        Else
            CreateCodeVar(cls + "." + Prop, RetType, 10)

        End If
    End Sub

    ' used for UserCode
    Public Sub CreateCodeVar(ByVal var As String, ByVal UserCodedType As String, ByVal sVISType As Short)

        Dim lstClass As ArrayList
        Dim m As Method
        Dim m2 As New Methods
        Dim hasConstructor As Boolean
        Try


            ' The members come from whatever is loaded now, so a type from an assembly that has
            ' not been loaded gives nothing and the variable gets no members.
            lstClass = GetTypesListFull(UserCodedType)
            hasConstructor = False

            If Not lstClass Is Nothing Then
                Dim item As Method
                For Each item In lstClass
                    ' Each non-constructor member of the type is copied with its names set to var,
                    ' so lookups on "var" list the type's members. Parameters are copied as new
                    ' objects rather than shared with the original entries.
                    If Not item.IsConstructor Then
                        m = New Method
                        m.VISType = sVISType
                        m.CanonicalName = var
                        m.asmClass = var
                        m.ShortName = var
                        m.IsConstructor = item.IsConstructor
                        m.Name = item.Name
                        m.Namespace = item.Namespace
                        m.ReturnType = item.ReturnType.Replace("+", ".")
                        m.TriggerIcon = item.TriggerIcon
                        If item.pParams IsNot Nothing Then
                            Dim p As CRParameterInfo
                            Dim p2 As CRParameterInfo
                            For Each p2 In item.pParams
                                p = New CRParameterInfo
                                p.Name = p2.Name
                                p.ParameterType = p2.ParameterType.Replace("+", ".")
                                m.pParams.Add(p)
                            Next
                        End If
                        m2.Add(m)
                    End If
                    ' Only the first constructor found is copied, without parameters, so one entry
                    ' marks the variable as constructible.
                    If item.IsConstructor And Not hasConstructor Then
                        hasConstructor = True
                        m = New Method
                        m.VISType = sVISType
                        m.CanonicalName = var
                        m.asmClass = var
                        m.ShortName = var
                        m.IsConstructor = item.IsConstructor
                        m.Name = item.Name
                        m.Namespace = item.Namespace
                        m.ReturnType = item.ReturnType.Replace("+", ".")
                        m.TriggerIcon = item.TriggerIcon
                        m2.Add(m)
                    End If
                Next
                ' All copies are added in one AddRange only after the whole list is built. A
                ' failure part way through adds none of them.
                If Not m2 Is Nothing AndAlso m2.Count > 0 Then
                    MethodList.AddRange(m2)
                End If
            End If
        Catch ex As Exception
            ' Errors are passed on. _ParseVBCodeBlock catches them, which stops it from
            ' registering any later variables.
            Throw ex
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Makes a VB keyword an alias of a framework type by copying that type's non-constructor
    ''' members under the keyword name with VISType 0. Example: "Integer" gets Int32's members.
    ''' Errors go up to the loader's Try.
    ''' </summary>
    Private Sub CreateInternalCodeVar(ByVal var As String, ByVal UserCodedType As String)
        Dim lstClass As ArrayList
        Dim m As Method
        Dim m2 As New Methods

        Try


            lstClass = GetTypesListFull(UserCodedType)

            If Not lstClass Is Nothing Then
                Dim item As Method
                For Each item In lstClass
                    If Not item.IsConstructor Then
                        m = New Method
                        m.VISType = 0
                        m.CanonicalName = var
                        m.asmClass = var
                        m.ShortName = var
                        m.IsConstructor = item.IsConstructor
                        m.Name = item.Name
                        m.Namespace = item.Namespace
                        m.ReturnType = item.ReturnType.Replace("+", ".")
                        m.TriggerIcon = item.TriggerIcon
                        If item.pParams IsNot Nothing Then
                            Dim p As CRParameterInfo
                            Dim p2 As CRParameterInfo
                            For Each p2 In item.pParams
                                p = New CRParameterInfo
                                p.Name = p2.Name
                                p.ParameterType = p2.ParameterType.Replace("+", ".")
                                m.pParams.Add(p)
                            Next
                        End If
                        m2.Add(m)
                    End If
                Next
                MethodList.AddRange(m2)
            End If
        Catch ex As Exception
            Throw ex
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' Same parse as the threaded overloads, but it runs on the caller's thread and finishes before
    ''' returning.
    ''' </summary>
    Public Sub ParseVBCodeBlockNonThreaded(ByVal Code As String, ByVal LineDelimiter As Char, ByVal sVISCodeType As Short)
        m_ThreadCode = Code
        m_ThreadDelimiter = LineDelimiter
        m_ThreadVISType = sVISCodeType
        _ParseVBCodeBlock()
    End Sub
    ''' <summary>
    ''' Stores its inputs in shared fields and starts a thread that reads them. A second call made
    ''' before that thread has read them overwrites what the first parse uses.
    ''' </summary>
    Public Sub ParseVBCodeBlock(ByVal Code As String, ByVal LineDelimiter As Char, ByVal sVISCodeType As Short)
        m_ThreadCode = Code
        m_ThreadDelimiter = LineDelimiter
        m_ThreadVISType = sVISCodeType
        Dim t As New Threading.Thread(AddressOf _ParseVBCodeBlock)
        t.Start()
    End Sub
    ''' <summary>
    ''' Defaults to line-feed splitting and VISType 10, the type that makes the parse first remove
    ''' the code variables already registered.
    ''' </summary>
    Public Sub ParseVBCodeBlock(ByVal Code As String, Optional ByVal LineDelimiter As Char = ControlChars.Lf)
        m_ThreadCode = Code
        m_ThreadDelimiter = LineDelimiter
        m_ThreadVISType = 10
        Dim t As New Threading.Thread(AddressOf _ParseVBCodeBlock)
        t.Start()
    End Sub

    ''' <summary>
    ''' Hand-off fields between the ParseVBCodeBlock entry points and _ParseVBCodeBlock. The type
    ''' field is read after the lines are parsed, not when the parse starts.
    ''' </summary>
    Dim m_ThreadCode As String
    Dim m_ThreadDelimiter As Char
    Dim m_ThreadVISType As Short

    ''' <summary>
    ''' Finds declarations of the forms "Dim|Public|Private name As Type" and "... As New
    ''' Type(...)", collects "name,type" pairs, then registers each one through CreateCodeVar. With
    ''' VISType 10 the earlier code variables are removed first, so the set reflects only the
    ''' current code.
    ''' </summary>
    Public Sub _ParseVBCodeBlock()
        Dim varlist As ArrayList = Nothing
        Dim Code As String = m_ThreadCode
        Dim s As String
        Dim LineDelimiter As Char = m_ThreadDelimiter

        Try
            varlist = New ArrayList


            If Not Code Is Nothing Then

                ' Blank code exits before the removal step, so code variables from the previous
                ' parse stay loaded. Nothing code still reaches the removal with an empty list, so
                ' with VISType 10 it clears them.
                If Code.Trim = "" Then Exit Sub

                Dim parts As String() = Code.Split(New Char() {LineDelimiter})

                If Not parts Is Nothing Then
                    Dim part As String
                    Dim parts2() As String
                    Dim s1, s2, p As String
                    For Each part In parts
                        s = part
                        ' Leading spaces are trimmed and then leading tabs, so the first word
                        ' lines up at index 0 for the keyword checks below.
                        s = s.TrimStart(New Char() {" "c})
                        s = s.TrimStart(New Char() {ControlChars.Tab})
                        parts2 = s.Split(New Char() {" "c})
                        If Not parts2 Is Nothing Then
                            ' Splitting is on single spaces, so a line needs at least four words.
                            ' A line with doubled spaces gets empty words and fails the position
                            ' checks.
                            If Not parts2.GetUpperBound(0) < 3 Then
                                s1 = ""
                                s2 = ""
                                'new fix in part3 to handle possible 4th word
                                If parts2.GetUpperBound(0) = 4 Then
                                    ' Only five-word Shared declarations are shifted. Example:
                                    ' "Private Shared x As String" becomes "Private x As String"
                                    ' plus an empty word, which the general check below then
                                    ' accepts.
                                    If (parts2(0).Trim.ToUpper = "PUBLIC" And parts2(1).Trim.ToUpper = "SHARED" And parts2(3).Trim.ToUpper = "AS") _
                                        Or _
                                        (parts2(0).Trim.ToUpper = "PRIVATE" And parts2(1).Trim.ToUpper = "SHARED" And parts2(3).Trim.ToUpper = "AS") Then
                                        Try
                                            parts2(1) = parts2(2)
                                            parts2(2) = parts2(3)
                                            parts2(3) = parts2(4)
                                            parts2(4) = ""
                                        Catch ex As Exception

                                        End Try
                                    End If
                                End If

                                If (parts2(0).Trim.ToUpper = "DIM" And parts2(2).Trim.ToUpper = "AS") Or _
                                    (parts2(0).Trim.ToUpper = "PUBLIC" And parts2(2).Trim.ToUpper = "AS") Or _
                                        (parts2(0).Trim.ToUpper = "PRIVATE" And parts2(2).Trim.ToUpper = "AS") Then
                                    ' An array declarator keeps only the part before the bracket.
                                    ' Example: "arr(10)" gives "arr".
                                    If InStr(parts2(1).Trim, "(") > 0 Then
                                        s1 = parts2(1).Trim.Substring(0, InStr(parts2(1).Trim, "(") - 1).Trim
                                    Else
                                        s1 = parts2(1).Trim
                                    End If

                                    ' With As New the type is the fifth word, with its argument
                                    ' list cut off. Example: "Dim cn As New SqlConnection(s)"
                                    ' gives the pair "cn,SqlConnection".
                                    If parts2(3).Trim.ToUpper <> "NEW" Then
                                        s2 = parts2(3).Trim
                                    Else    ' if the parts2 array is elongated due to loss of a space
                                        If parts2.GetUpperBound(0) >= 4 Then
                                            p = parts2(4).Trim
                                            If InStr(p, "(") > 0 Then
                                                p = p.Substring(0, InStr(p, "(") - 1)
                                                s2 = p
                                            Else
                                                s2 = p
                                            End If

                                        End If
                                    End If
                                    ' A pair is kept only when both the name and the type were
                                    ' found. A line ending in "As New" with no type word is
                                    ' dropped.
                                    If Not s1 = "" And Not s2 = "" Then
                                        s = s1 + "," + s2
                                        varlist.Add(s)
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If

            End If
            ' remove all codevars currently loaded
            If m_ThreadVISType = 10 Then
                ' Removal happens only for VISType 10. Other types add to the code variables
                ' already registered, so repeated parses with them collect duplicates.
                MethodList.RemoveCodeVars(False)
            End If
            If Not varlist Is Nothing Then
                Dim item As String
                For Each item In varlist
                    s = item
                    Dim ss2() As String
                    ss2 = s.Split(New Char() {","c})
                    ' A pair that does not split into exactly two parts at the comma is skipped.
                    If ss2.GetUpperBound(0) = 1 Then
                        CreateCodeVar(ss2(0), ss2(1), m_ThreadVISType)
                    End If
                Next
            End If
        Catch ex As Exception
        Finally
            varlist = Nothing
        End Try
    End Sub

End Class
End Namespace
