' Builds in-memory trees of BlueSkyDirectoryNode objects from a folder on disk, turns them into
' XML text (optionally GZip-compressed through SolreVio) and back, and shows a tree in a
' DevExpress TreeList, or one level of it in a WinForms ListView or a DataTable. A tree comes from
' GetDirectoryTreeNodes (folders only) or GetDirectoryTreeNodesAndFiles (folders plus files
' matching SearchPattern), and each walks the disk depth-first through a private recursive helper.
' The root node they return is the hand-off point: it can be serialized, rebuilt later, and passed
' to the Load methods, which read Type, Name, FileName and DateStamp and keep each node in a Tag
' or BSDirNode column. SearchPattern is the only setting the file-listing walk reads, so it must
' be set before a tree with files is built. Small path-string helpers and folder create, remove
' and rename methods sit alongside.
Imports Microsoft.VisualBasic
Imports System
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Collections
Imports System.IO
Imports System.Windows.Forms
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList

Public Class BlueSkyDirectory

#Region "Shell API integration"
    ''' <summary>
    ''' Flags for SHGetFileInfo: SHGFI_ICON asks for an icon handle in hIcon, and adding
    ''' SHGFI_SMALLICON picks the small size; SHGFI_LARGEICON is zero, so SHGFI_ICON alone yields
    ''' the large icon, which is how SetupAssociatedFileIcons gets its two sizes.
    ''' </summary>
    Private Const SHGFI_ICON As Int32 = &H100
    Private Const SHGFI_SMALLICON As Int32 = &H1
    Private Const SHGFI_LARGEICON As Int32 = &H0
    Dim nIndex As Object = 0

    ''' <summary>
    ''' Managed mirror of the Shell's SHFILEINFO record; the two strings are marshalled as fixed
    ''' inline buffers of 260 and 80 characters, and Marshal.SizeOf of this struct is what
    ''' SHGetFileInfo is told in cbFileInfo.
    ''' </summary>
    Private Structure SHFILEINFO
        Public hIcon As IntPtr  ' : icon 
        Public iIcon As Integer ' : iconindex
        Public dwAttributes As Integer ' : SFGAO_ flags
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public szDisplayName As String
        <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> Public szTypeName As String
    End Structure

    ''' <summary>
    ''' psfi is ByRef because the Shell writes the icon handle and the other fields back into the
    ''' caller's struct.
    ''' </summary>
    Private Declare Auto Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, _
                                                ByRef psfi As SHFILEINFO, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr

#End Region


    ''' <summary>
    ''' File mask handed to GetFiles by both file-listing paths; it is read when a tree is built, so
    ''' a change affects only trees built afterwards.
    ''' </summary>
    Private m_FileSearchPattern As String = "*.*"

    ''' <summary>
    ''' Not validated; whatever is set is passed straight to GetFiles.
    ''' </summary>
    Property SearchPattern() As String
        Get
            Return m_FileSearchPattern
        End Get
        Set(ByVal value As String)
            m_FileSearchPattern = value
        End Set
    End Property

    ''' <summary>
    ''' Serializes the tree to XML in memory, decodes those bytes as UTF-8 text, then, when
    ''' Compressed is True, runs the text through SolreVio's GZip CompressString. Text made with
    ''' Compressed True must be read back with DeserializeFromXMLText and Compressed True, since the
    ''' flag is not recorded in the output. Serialization errors propagate from
    ''' SerializeToMemoryStream.
    ''' </summary>
    Public Function SerializeToXMLText(BSDirNode As BlueSkyDirectoryNode, Compressed As Boolean) As String
        Dim RetVal As String = ""
        Dim Compressor As SolreVio

        Dim s As String = ""
        Dim ms As System.IO.MemoryStream

        s = ""
        ms = Me.SerializeToMemoryStream(BSDirNode)
        If ms IsNot Nothing Then
            s = Me.MemoryStreamToText(ms)
        Else
            s = ""
        End If

        If Compressed Then

            Compressor = New SolreVio(SolreVio.CompressionTypes.GZip)

            RetVal = Compressor.CompressString(s)

            Compressor = Nothing

        Else

            RetVal = s

        End If

        Return RetVal
    End Function


    ''' <summary>
    ''' Reverses SerializeToXMLText: optionally decompresses with the same SolreVio GZip setting,
    ''' encodes the text back to UTF-8 bytes in a fresh stream positioned at zero, and lets
    ''' XmlSerializer rebuild the node graph. Malformed XML raises an exception from
    ''' DeserializeFromMemoryStream rather than returning Nothing.
    ''' </summary>
    Public Function DeserializeFromXMLText(TextString As String, Compressed As Boolean) As BlueSkyDirectoryNode
        Dim RetVal As BlueSkyDirectoryNode = Nothing
        Dim Compressor As SolreVio
        Dim RestoredTextString As String = ""
        Dim ms As MemoryStream
        Dim s As String = ""

        RestoredTextString = ""

        If Compressed Then

            Compressor = New SolreVio(SolreVio.CompressionTypes.GZip)

            RestoredTextString = Compressor.DecompressString(TextString)

            Compressor = Nothing

        Else

            RestoredTextString = TextString

        End If

        ms = Me.MemoryStreamFromText(RestoredTextString)

        If ms IsNot Nothing Then
            RetVal = Me.DeserializeFromMemoryStream(ms)
        Else
            RetVal = Nothing
        End If


        Return RetVal
    End Function


    ''' <summary>
    ''' Writes the whole node graph with an XmlSerializer built for BlueSkyDirectoryNode. The
    ''' returned stream's Position is left at the end of the written data, so a reader must rewind
    ''' it first, as MemoryStreamToText does; any error is rethrown to the caller after the local
    ''' result is cleared.
    ''' </summary>
    Public Function SerializeToMemoryStream(BSDirNode As BlueSkyDirectoryNode) As System.IO.MemoryStream
        Dim RetVal As System.IO.MemoryStream
        Dim ser As System.Xml.Serialization.XmlSerializer

        Try

            RetVal = New System.IO.MemoryStream
            ser = New System.Xml.Serialization.XmlSerializer(GetType(BlueSkyDirectoryNode))
            ser.Serialize(RetVal, BSDirNode)

        Catch ex As Exception
            RetVal = Nothing
            Throw ex
        Finally
            ser = Nothing
        End Try

        Return RetVal
    End Function

    ''' <summary>
    ''' Reads from the stream's current position, so the stream must already point at the start of
    ''' the XML, which holds for streams from MemoryStreamFromText. Serializer errors are rethrown.
    ''' </summary>
    Public Function DeserializeFromMemoryStream(ms As System.IO.MemoryStream) As BlueSkyDirectoryNode
        Dim RetVal As BlueSkyDirectoryNode
        Dim ser As System.Xml.Serialization.XmlSerializer

        Try

            ser = New System.Xml.Serialization.XmlSerializer(GetType(BlueSkyDirectoryNode))
            RetVal = CType(ser.Deserialize(ms), BlueSkyDirectoryNode)

        Catch ex As Exception
            RetVal = Nothing
            Throw ex
        Finally
            ser = Nothing
        End Try

        Return RetVal
    End Function


    ''' <summary>
    ''' Rewinds the stream and decodes all Length bytes as UTF-8, wherever Position was. A Nothing
    ''' stream gives an empty string, and an empty stream gives a zero-length buffer and so also an
    ''' empty string.
    ''' </summary>
    Public Function MemoryStreamToText(ms As System.IO.MemoryStream) As String
        Dim buff() As Byte

        If ms Is Nothing Then Return ""

        ReDim buff(ms.Length - 1)

        ms.Position = 0
        ms.Read(buff, 0, ms.Length)

        Return System.Text.Encoding.UTF8.GetString(buff)
    End Function

    ''' <summary>
    ''' Wraps the UTF-8 bytes of the text in a new stream whose Position is zero, ready for
    ''' DeserializeFromMemoryStream.
    ''' </summary>
    Public Function MemoryStreamFromText(TextString As String) As System.IO.MemoryStream
        Dim buff() As Byte = System.Text.Encoding.UTF8.GetBytes(TextString)
        Dim ms As New IO.MemoryStream(buff)
        Return ms
    End Function


    ''' <summary>
    ''' Populates a BlueSkyDirectoryNode with the subdirectories found under the provided
    ''' starting directory.
    ''' </summary>
    ''' <param name="StartingDirectory"></param>
    ''' <returns></returns>
    ''' <remarks>Only populates subdirectories - not files contained in the directories</remarks>
    Public Function GetDirectoryTreeNodes(ByVal StartingDirectory As String) As BlueSkyDirectoryNode
        Dim RetVal As New BlueSkyDirectoryNode
        Dim RootDirectory As String = StartingDirectory

        ' The trailing backslash is removed so the Replace calls below strip the start path
        ' and leave child paths that begin with "\". For example, "C:\Docs\" becomes
        ' "C:\Docs", and child "C:\Docs\A" gets RelativePath "\A". A drive root "C:\" becomes
        ' "C:", which has no backslash, so the root Name is "". The folder itself is read
        ' through the path as given, since "C:" alone names the current folder on that drive.
        If StartingDirectory IsNot Nothing AndAlso StartingDirectory.EndsWith("\") AndAlso StartingDirectory.Length > 0 Then
            StartingDirectory = StartingDirectory.Substring(0, StartingDirectory.Length - 1)
        End If

        Try
            ' Errors here and inside the recursion are swallowed, so a folder that cannot be read
            ' yields a root node with no children rather than an exception.
            Dim oDI As New System.IO.DirectoryInfo(RootDirectory)

            RetVal.FullPath = StartingDirectory
            RetVal.RelativePath = "\"
            RetVal.Type = BlueSkyDirectoryNode.NodeTypes.Directory
            RetVal.Name = ExtractDirectoryName(StartingDirectory)
            RetVal.DateStamp = oDI.LastWriteTime

            ' The untrimmed RootDirectory is the folder actually listed, while the trimmed
            ' StartingDirectory is what gets cut out of each descendant's full path to form
            ' RelativePath.
            RecurseSubDirsOnly(RetVal, RootDirectory, StartingDirectory)

        Catch ex As Exception
            ' just swallow this

        End Try

        Return RetVal
    End Function


    ''' <summary>
    ''' Recursively populates a BlueSkyDirectoryNode with the directories and 
    ''' files found under the provided starting directory.
    ''' </summary>
    ''' <param name="StartingDirectory"></param>
    ''' <returns></returns>
    ''' <remarks>Populates both subdirectories and files in the directories</remarks>
    Public Function GetDirectoryTreeNodesAndFiles(ByVal StartingDirectory As String) As BlueSkyDirectoryNode
        Dim RetVal As New BlueSkyDirectoryNode
        Dim oDI As System.IO.DirectoryInfo
        Dim myRelativePath As String = ""
        Dim RootDirectory As String = StartingDirectory

        ' This is the same trimming as in GetDirectoryTreeNodes, and the folder is read through
        ' the path as given. Files in the base folder then get RelativePath "\", matching the
        ' root node.
        If StartingDirectory IsNot Nothing AndAlso StartingDirectory.EndsWith("\") AndAlso StartingDirectory.Length > 0 Then
            StartingDirectory = StartingDirectory.Substring(0, StartingDirectory.Length - 1)
        End If

        Try
            oDI = New System.IO.DirectoryInfo(RootDirectory)

            RetVal.FullPath = StartingDirectory
            RetVal.RelativePath = "\"
            RetVal.Type = BlueSkyDirectoryNode.NodeTypes.Directory
            RetVal.Name = ExtractDirectoryName(StartingDirectory)
            RetVal.DateStamp = oDI.LastWriteTime

            ' Subfolders, with their files, are added first and the base folder's own files are
            ' appended afterwards, so the root's Nodes list holds directories before files,
            ' whereas inside each subfolder RecurseSubDirs adds files before subfolders.
            RecurseSubDirs(RetVal, RootDirectory, StartingDirectory)

            '====================================================
            ' Files in the base directory
            Dim oDI2 As New System.IO.DirectoryInfo(RootDirectory)
            Dim oFI() As System.IO.FileInfo = oDI2.GetFiles(Me.m_FileSearchPattern)

            If oFI IsNot Nothing Then

                Dim n As Integer
                For n = 0 To oFI.Length - 1
                    Dim childNode As New BlueSkyDirectoryNode
                    childNode.Type = BlueSkyDirectoryNode.NodeTypes.File
                    childNode.FullPath = oFI(n).FullName
                    ' The file's folder gets a trailing backslash before the start path is cut
                    ' out, so a file in C:\Docs\A under start C:\Docs gets RelativePath \A\, while
                    ' the directory node for that folder has \A without the trailing backslash.
                    myRelativePath = oFI(n).Directory.FullName
                    If myRelativePath(myRelativePath.Length - 1) <> "\" Then
                        myRelativePath &= "\"
                    End If

                    childNode.RelativePath = myRelativePath.Replace(StartingDirectory, "").Replace(System.IO.Path.DirectorySeparatorChar, "\"c)
                    ' FileName keeps the extension, Name drops it and Extension keeps the leading
                    ' period; for example report.xlsx gives report and .xlsx.
                    childNode.FileName = System.IO.Path.GetFileName(oFI(n).FullName)
                    childNode.Extension = System.IO.Path.GetExtension(oFI(n).FullName)
                    childNode.Name = System.IO.Path.GetFileNameWithoutExtension(oFI(n).FullName)
                    childNode.DateStamp = oFI(n).LastWriteTime

                    RetVal.Nodes.Add(childNode)
                Next

            End If

        Catch ex As Exception
            ' just swallow this

        End Try

        Return RetVal
    End Function

    ''' <summary>
    ''' Population method which retrieves the subdirectories only
    ''' </summary>
    ''' <param name="curNode"></param>
    ''' <param name="StartingDirectory"></param>
    ''' <param name="OriginalStartingDirectory"></param>
    ''' <remarks></remarks>
    Private Sub RecurseSubDirsOnly(ByRef curNode As BlueSkyDirectoryNode, ByVal StartingDirectory As String, ByVal OriginalStartingDirectory As String)
        Dim oDI As System.IO.DirectoryInfo
        Dim n As Integer
        Dim childNode As BlueSkyDirectoryNode
        Dim sDirArray() As System.IO.DirectoryInfo

        Try
            oDI = New System.IO.DirectoryInfo(StartingDirectory)
            sDirArray = oDI.GetDirectories()

            For n = 0 To sDirArray.Length - 1
                childNode = New BlueSkyDirectoryNode
                childNode.FullPath = sDirArray(n).FullName
                ' Unlike RecurseSubDirs, this path does not map DirectorySeparatorChar to a
                ' backslash; on Windows the two are the same character.
                childNode.RelativePath = sDirArray(n).FullName.Replace(OriginalStartingDirectory, "")
                childNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory
                childNode.Name = ExtractDirectoryName(sDirArray(n).FullName)
                childNode.DateStamp = sDirArray(n).LastWriteTime

                curNode.Nodes.Add(childNode)

                RecurseSubDirsOnly(childNode, sDirArray(n).FullName, OriginalStartingDirectory)
            Next

        Catch ex As Exception
            childNode = Nothing
        Finally
            oDI = Nothing
            sDirArray = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Population method which retrieves both the subdirectories and files
    ''' </summary>
    ''' <param name="curNode"></param>
    ''' <param name="StartingDirectory"></param>
    ''' <param name="OriginalStartingDirectory"></param>
    ''' <remarks></remarks>
    Private Sub RecurseSubDirs(ByRef curNode As BlueSkyDirectoryNode, ByVal StartingDirectory As String, ByVal OriginalStartingDirectory As String)
        ' Same walk as RecurseSubDirsOnly but, for each subfolder, it adds the files matching
        ' SearchPattern as File children before recursing, so within a subfolder node files
        ' precede its subfolders. Errors are caught per call, so a failure while listing one
        ' subfolder's files also skips that subfolder's descendants and its remaining siblings at
        ' that level.
        Dim myRelativePath As String = ""
        Dim oDI As System.IO.DirectoryInfo
        Dim sDirArray() As System.IO.DirectoryInfo
        Dim childNode As BlueSkyDirectoryNode

        Try
            oDI = New System.IO.DirectoryInfo(StartingDirectory)
            sDirArray = oDI.GetDirectories()

            Dim n As Integer
            For n = 0 To sDirArray.Length - 1
                childNode = New BlueSkyDirectoryNode
                childNode.FullPath = sDirArray(n).FullName
                childNode.RelativePath = sDirArray(n).FullName.Replace(OriginalStartingDirectory, "").Replace(System.IO.Path.DirectorySeparatorChar, "\"c)
                childNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory
                childNode.Name = ExtractDirectoryName(sDirArray(n).FullName)
                childNode.DateStamp = sDirArray(n).LastWriteTime

                curNode.Nodes.Add(childNode)

                '========================================================
                ' Get the files within this subdirectory
                Dim oFI() As System.IO.FileInfo = sDirArray(n).GetFiles(Me.m_FileSearchPattern)

                If oFI IsNot Nothing Then
                    Dim i As Integer
                    For i = 0 To oFI.Length - 1
                        Dim childNode2 As New BlueSkyDirectoryNode
                        childNode2.Type = BlueSkyDirectoryNode.NodeTypes.File
                        childNode2.FullPath = oFI(i).FullName
                        myRelativePath = oFI(i).Directory.FullName
                        If myRelativePath(myRelativePath.Length - 1) <> "\" Then
                            myRelativePath &= "\"
                        End If

                        childNode2.RelativePath = myRelativePath.Replace(OriginalStartingDirectory, "").Replace(System.IO.Path.DirectorySeparatorChar, "\"c)
                        childNode2.FileName = System.IO.Path.GetFileName(oFI(i).FullName)
                        childNode2.Extension = System.IO.Path.GetExtension(oFI(i).FullName)
                        childNode2.Name = System.IO.Path.GetFileNameWithoutExtension(oFI(i).FullName)
                        childNode2.DateStamp = oFI(i).LastWriteTime

                        childNode.Nodes.Add(childNode2)
                    Next
                End If

                RecurseSubDirs(childNode, sDirArray(n).FullName, OriginalStartingDirectory)
            Next

        Catch ex As Exception
            childNode = Nothing
        Finally
            oDI = Nothing
            sDirArray = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Returns the last segment of a backslash path after trimming spaces and dropping one trailing
    ''' backslash; C:\Docs\Reports\ gives Reports. A path with no backslash at all gives an empty
    ''' string, while a drive root with its backslash, C:\, leaves the single part C: and gives Root
    ''' [C:].
    ''' </summary>
    Public Function ExtractDirectoryName(ByVal FullPath As String) As String
        Dim FullPathWork As String = ""
        Dim RetVal As String = ""

        If FullPath Is Nothing Then Return ""
        If FullPath.Length = 0 Then Return ""
        FullPath = FullPath.Replace(System.IO.Path.DirectorySeparatorChar, "\"c)

        If InStr(FullPath, "\") = 0 Then Return ""

        FullPathWork = FullPath.Trim

        If FullPathWork.Chars(FullPathWork.Length - 1) = "\" Then
            FullPathWork = FullPathWork.Substring(0, FullPathWork.Length - 1)
        End If

        Dim pathParts() As String = FullPathWork.Split("\")

        ' Split always gives at least one element; an upper bound of zero means no backslash was
        ' left after the trailing one was dropped.
        If pathParts.GetUpperBound(0) > 0 Then
            RetVal = pathParts(pathParts.GetUpperBound(0))
        ElseIf pathParts.GetUpperBound(0) = 0 Then
            RetVal = "Root [" & pathParts(0) & "]"
        End If

        Return RetVal
    End Function

    ''' <summary>
    ''' Returns everything up to and including the last backslash, so C:\Docs\a.txt gives C:\Docs\.
    ''' Nothing gives a single backslash. When there is no backslash the index stays zero and only
    ''' the first character is returned.
    ''' </summary>
    Public Function ExtractPath(ByVal FullPathAndName As String) As String
        If FullPathAndName Is Nothing Then Return "\"

        Dim sWork As String = FullPathAndName
        Dim i As Integer
        Dim iPlace As Integer

        For i = sWork.Length - 1 To 0 Step -1
            If sWork.Chars(i) = "\" Then
                iPlace = i
                Exit For
            End If
        Next

        Return sWork.Substring(0, iPlace + 1)
    End Function


    ''' <summary>
    ''' Returns the text after the last backslash, so C:\Docs\a.txt gives a.txt; Nothing gives an
    ''' empty string, and any exception is turned into an empty string.
    ''' </summary>
    Public Function ExtractFileName(ByVal FullPathAndName As String) As String
        If FullPathAndName Is Nothing Then Return ""
        If FullPathAndName Is "" Then Return ""
        FullPathAndName = FullPathAndName.Replace(System.IO.Path.DirectorySeparatorChar, "\"c)

        Dim iPlace As Integer

        Try

            Dim PeriodLoc As Integer = InStr(FullPathAndName, ".")
            Dim sWork As String = FullPathAndName

            For i As Integer = sWork.Length - 1 To 0 Step -1
                If sWork.Chars(i) = "\" Then
                    iPlace = i
                    Exit For
                End If
            Next

            Return FullPathAndName.Substring(iPlace + 1)

        Catch ex As Exception
            Return ""
        Finally

        End Try

    End Function


    ''' <summary>
    ''' Cuts from just after the last backslash up to the first period in the whole string, which
    ''' InStr reports 1-based. For C:\Docs\a.txt the period is at position 10 and the last backslash
    ''' at index 7, giving Substring(8, 1), which is a. With no period the length goes negative,
    ''' Substring throws and the result is an empty string.
    ''' </summary>
    Public Function ExtractFileNameNoExt(ByVal FullPathAndName As String) As String
        If FullPathAndName Is Nothing Then Return ""
        If FullPathAndName Is "" Then Return ""

        Dim iPlace As Integer

        Try

            Dim PeriodLoc As Integer = InStr(FullPathAndName, ".")
            Dim sWork As String = FullPathAndName

            For i As Integer = sWork.Length - 1 To 0 Step -1
                If sWork.Chars(i) = "\" Then
                    iPlace = i
                    Exit For
                End If
            Next

            Return FullPathAndName.Substring(iPlace + 1, (PeriodLoc - 1) - (iPlace + 1))

        Catch ex As Exception
            Return ""
        Finally

        End Try

    End Function

    ''' <summary>
    ''' Returns everything from the first period onward, period included, so a.tar.gz gives .tar.gz;
    ''' with no period InStr gives 0, Substring(-1) throws and the Catch returns an empty string.
    ''' </summary>
    Public Function ExtractFileExt(ByVal FullPathAndName As String) As String
        If FullPathAndName Is Nothing Then Return ""
        If FullPathAndName Is "" Then Return ""

        Try
            Dim PeriodLoc As Integer = InStr(FullPathAndName, ".")
            Return FullPathAndName.Substring(PeriodLoc - 1)

        Catch ex As Exception
            Return ""
        Finally

        End Try

    End Function


    ''' <summary>
    ''' Creates a folder in the specified parent folder
    ''' </summary>
    ''' <param name="BasePath"></param>
    ''' <param name="FolderName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CreateFolder(ByVal BasePath As String, ByVal FolderName As String) As Boolean
        ' Returns True on success and otherwise throws, including when BasePath is missing, so
        ' callers must catch rather than test for False. Directory.CreateDirectory also succeeds
        ' when the folder already exists and creates any intermediate folders named in FolderName.
        Dim RetVal As Boolean = True

        Try
            If System.IO.Directory.Exists(BasePath) Then
                If Not BasePath.Chars(BasePath.Length - 1) = "\" Then
                    BasePath = BasePath & "\"
                End If

                System.IO.Directory.CreateDirectory(BasePath & FolderName)
            Else
                RetVal = False
                Throw New Exception("Base directory does not exist [" & BasePath & "]")
            End If

        Catch ex As Exception
            RetVal = False
            Throw ex
        End Try

        Return RetVal
    End Function


    ''' <summary>
    ''' Removes the specified folder if it is empty
    ''' </summary>
    ''' <param name="FolderPathToRemove"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RemoveFolder(ByVal FolderPathToRemove As String) As Boolean
        ' Deletes the folder only when it has no subfolders and no files; GetUpperBound(0) is -1
        ' for an empty array, so any entry makes the test true and an exception is thrown. A path
        ' that does not exist is treated as success and returns True without doing anything.
        Dim RetVal As Boolean = True
        Dim subDirs As System.IO.DirectoryInfo()
        Dim subFiles As System.IO.FileInfo()

        Try
            If System.IO.Directory.Exists(FolderPathToRemove) Then
                Dim oDir As New System.IO.DirectoryInfo(FolderPathToRemove)
                subDirs = oDir.GetDirectories()
                subFiles = oDir.GetFiles()

                If subDirs.GetUpperBound(0) >= 0 Or subFiles.GetUpperBound(0) >= 0 Then
                    RetVal = False
                    Throw New Exception("Directory must be empty")
                Else
                    System.IO.Directory.Delete(FolderPathToRemove)
                End If
            End If

        Catch ex As Exception
            RetVal = False
            Throw ex
        End Try

        Return RetVal
    End Function


    ''' <summary>
    ''' Renames the specified folder in the designated BasePath
    ''' </summary>
    ''' <param name="BasePath"></param>
    ''' <param name="FolderToRename"></param>
    ''' <param name="NewName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RenameFolder(ByVal BasePath As String, ByVal FolderToRename As String, ByVal NewName As String) As Boolean
        ' Moves BasePath\FolderToRename to BasePath\NewName, so C:\Data, Old, New renames
        ' C:\Data\Old to C:\Data\New. A missing source throws, errors from Directory.Move such as
        ' an existing target are rethrown, and an empty BasePath fails on the Chars(-1) lookup and
        ' is rethrown as well.
        Dim RetVal As Boolean = True

        Try
            If Not BasePath.Chars(BasePath.Length - 1) = "\" Then
                BasePath = BasePath & "\"
            End If

            If System.IO.Directory.Exists(BasePath & FolderToRename) Then
                System.IO.Directory.Move(BasePath & FolderToRename, BasePath & NewName)
            Else
                RetVal = False
                Throw New Exception("Folder does not exist [" & BasePath & FolderToRename & "]")
            End If

        Catch ex As Exception
            RetVal = False
            Throw ex
        End Try

        Return RetVal
    End Function


    ''' <summary>
    ''' Replaces the TreeList contents with a single expanded root captioned WorldOrQueries that
    ''' holds the whole DirTree in its Tag, then adds each top-level child, collapsed, with its
    ''' subtree through LoadTreeFromBSNRecursively. With FoldersOnly True, File nodes are skipped at
    ''' every level.
    ''' </summary>
    Public Sub LoadTreeFromBSN(ByRef wTree As TreeList, DirTree As BlueSkyDirectoryNode, FoldersOnly As Boolean, WorldOrQueries As String)
        Dim childNode As TreeListNode
        Dim rootNode As TreeListNode
        Dim CurNode As BlueSkyDirectoryNode

        wTree.Nodes.Clear()

        rootNode = wTree.AppendNode(New Object() {WorldOrQueries}, Nothing)
        rootNode.Tag = DirTree
        ' State image 0 is the same slot AddTreeNodeFromBSN gives directories.
        rootNode.StateImageIndex = 0
        rootNode.Expanded = True

        For Each CurNode In DirTree.Nodes

            If FoldersOnly Then
                If CurNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                    childNode = AddTreeNodeFromBSN(wTree, CurNode, rootNode, WorldOrQueries)
                    childNode.Expanded = False
                    LoadTreeFromBSNRecursively(wTree, childNode, CurNode, FoldersOnly, WorldOrQueries)
                End If
            Else
                childNode = AddTreeNodeFromBSN(wTree, CurNode, rootNode, WorldOrQueries)
                childNode.Expanded = False
                LoadTreeFromBSNRecursively(wTree, childNode, CurNode, FoldersOnly, WorldOrQueries)
            End If

        Next

    End Sub


    ''' <summary>
    ''' Adds WorldNode's children under StartingNode in their stored order and recurses only into
    ''' nodes that have children of their own; Expanded is not set on these deeper nodes.
    ''' </summary>
    Private Sub LoadTreeFromBSNRecursively(ByRef wTree As TreeList, StartingNode As TreeListNode, WorldNode As BlueSkyDirectoryNode, FoldersOnly As Boolean, WorldOrQueries As String)
        Dim childNode As TreeListNode
        Dim DirNode As BlueSkyDirectoryNode

        For Each DirNode In WorldNode.Nodes

            If FoldersOnly Then
                If DirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                    childNode = AddTreeNodeFromBSN(wTree, DirNode, StartingNode, WorldOrQueries)
                    If DirNode.Nodes.Count > 0 Then
                        LoadTreeFromBSNRecursively(wTree, childNode, DirNode, FoldersOnly, WorldOrQueries)
                    End If
                End If
            Else
                childNode = AddTreeNodeFromBSN(wTree, DirNode, StartingNode, WorldOrQueries)
                If DirNode.Nodes.Count > 0 Then
                    LoadTreeFromBSNRecursively(wTree, childNode, DirNode, FoldersOnly, WorldOrQueries)
                End If
            End If

        Next

    End Sub

    ''' <summary>
    ''' Directories show Name with state image 0; files show FileName, extension included, and get
    ''' image 3 when WorldOrQueries is QUERIES or QUERY in any letter case, and image 2 otherwise,
    ''' since the WORLD and FORECAST branches give the same 2 as the fallback. The node is kept in
    ''' Tag so handlers can reach the data.
    ''' </summary>
    Private Function AddTreeNodeFromBSN(ByRef wTree As TreeList, DirNode As BlueSkyDirectoryNode, ParentNode As TreeListNode, WorldOrQueries As String) As TreeListNode
        Dim NewNode As TreeListNode

        If DirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
            NewNode = wTree.AppendNode(New Object() {DirNode.Name}, ParentNode)
            NewNode.Tag = DirNode
            NewNode.StateImageIndex = 0
        Else  ' FILE
            NewNode = wTree.AppendNode(New Object() {DirNode.FileName}, ParentNode)
            NewNode.Tag = DirNode
            If WorldOrQueries.ToUpper = "WORLD" Then
                NewNode.StateImageIndex = 2
            ElseIf WorldOrQueries.ToUpper = "QUERIES" Then
                NewNode.StateImageIndex = 3
            ElseIf WorldOrQueries.ToUpper = "QUERY" Then
                NewNode.StateImageIndex = 3
            ElseIf WorldOrQueries.ToUpper = "FORECAST" Then
                NewNode.StateImageIndex = 2
            Else
                NewNode.StateImageIndex = 2
            End If
        End If

        Return NewNode
    End Function


    ''' <summary>
    ''' Load ONE LEVEL of a control using a passed DirectoryNode
    ''' </summary>
    ''' <param name="listViewControl"></param>
    ''' <param name="DirectoryNode"></param>
    ''' <param name="Type" >Forces control to put up the appropriate icons and sub items</param>
    ''' <remarks></remarks>
    Public Function LoadListViewFromBSN(ByRef listViewControl As ListView, DirectoryNode As BlueSkyDirectoryNode, Type As String) As Integer
        ' Rebuilds the three columns and fills the ListView with DirectoryNode's direct children
        ' only: folders first, then files, each group sorted by Name through a SortedList. The
        ' return value counts File children only, so a node with 3 folders and 2 files returns 2.
        ' Items are gathered in an array and added with one AddRange between BeginUpdate and
        ' EndUpdate, and EndUpdate sits in Finally so drawing resumes even after an error.
        Dim RetVal As Integer = 0
        Dim NewItem As System.Windows.Forms.ListViewItem = Nothing
        Dim myListViewItems() As System.Windows.Forms.ListViewItem = Nothing
        Dim iCount As Integer = 0

        Dim BSDirNode As BlueSkyDirectoryNode
        Dim iIconIndex As Integer
        Dim myColHeader As ColumnHeader

        RetVal = 0

        If listViewControl Is Nothing Then
            Exit Function
        End If

        Try
            listViewControl.BeginUpdate()

            listViewControl.Items.Clear()
            listViewControl.Columns.Clear()

            myColHeader = New System.Windows.Forms.ColumnHeader
            myColHeader.Text = "Name"
            myColHeader.Width = 200
            myColHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            listViewControl.Columns.Add(myColHeader)

            myColHeader = New System.Windows.Forms.ColumnHeader
            myColHeader.Text = "Type"
            myColHeader.Width = 70
            myColHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            listViewControl.Columns.Add(myColHeader)

            myColHeader = New System.Windows.Forms.ColumnHeader
            myColHeader.Text = "Last Updated"
            myColHeader.Width = 150
            myColHeader.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
            listViewControl.Columns.Add(myColHeader)

            iCount = 0

            '====================================================
            ' FOLDERS FIRST 
            Dim oFilesSL As New System.Collections.SortedList
            ' Keys are folder Names, so the SortedList orders the folders by its default string
            ' comparison.
            For Each BSDirNode In DirectoryNode.Nodes
                If BSDirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                    oFilesSL.Add(BSDirNode.Name, BSDirNode)
                End If
            Next

            For Each BSDirNode In oFilesSL.Values

                If BSDirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                    ' Folders always use image index 0 and the label Folder, whatever Type is.
                    NewItem = New System.Windows.Forms.ListViewItem(BSDirNode.Name, 0)
                    NewItem.SubItems.Add("Folder")
                    NewItem.SubItems.Add(BSDirNode.DateStamp.ToShortDateString & " " & BSDirNode.DateStamp.ToShortTimeString)
                    NewItem.UseItemStyleForSubItems = False
                    NewItem.Tag = BSDirNode

                    ReDim Preserve myListViewItems(iCount)
                    myListViewItems(iCount) = NewItem
                    iCount += 1
                End If

            Next
            '=========================================

            '====================================================
            ' FILES NEXT
            oFilesSL = New System.Collections.SortedList
            For Each BSDirNode In DirectoryNode.Nodes
                If BSDirNode.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                    ' Files are keyed by Name, which has no extension, so a.txt and a.doc share
                    ' the key a; SortedList.Add then throws, the empty Catch skips AddRange, no
                    ' items are shown, and RetVal holds only the files counted before the clash.
                    oFilesSL.Add(BSDirNode.Name, BSDirNode)
                    RetVal += 1
                End If
            Next

            For Each BSDirNode In oFilesSL.Values

                If BSDirNode.Type = BlueSkyDirectoryNode.NodeTypes.File Then

                    ' Type picks the icon index and type label; WORLD and QUERIES show FileName
                    ' with its extension, every other case shows Name. FILES asks
                    ' SetupAssociatedFileIcons for a per-extension index. Matching ignores letter
                    ' case, and an unlisted Type gets index 7 and Unknown.
                    Select Case Type.ToUpper
                        Case "WORLD"
                            NewItem = New System.Windows.Forms.ListViewItem(BSDirNode.FileName, 2)
                            NewItem.SubItems.Add("World")
                        Case "QUERIES"
                            NewItem = New System.Windows.Forms.ListViewItem(BSDirNode.FileName, 3)
                            NewItem.SubItems.Add("Query")
                        Case "PERFORMANCEBOOKS"
                            NewItem = New System.Windows.Forms.ListViewItem(BSDirNode.Name, 4)
                            NewItem.SubItems.Add("Performance Book")
                        Case "PERFORMANCEBOOKREPORTS"
                            NewItem = New System.Windows.Forms.ListViewItem(BSDirNode.Name, 5)
                            NewItem.SubItems.Add("Performance Book Report")

                        Case "REPORTS"
                            NewItem = New System.Windows.Forms.ListViewItem(BSDirNode.Name, 5)
                            NewItem.SubItems.Add("Report")

                        Case "OLAPREPORTS"
                            NewItem = New System.Windows.Forms.ListViewItem(BSDirNode.Name, 6)
                            NewItem.SubItems.Add("Worksheet")

                        Case "FILES"
                            iIconIndex = SetupAssociatedFileIcons(BSDirNode.FullPath, listViewControl)
                            NewItem = New System.Windows.Forms.ListViewItem(BSDirNode.Name, iIconIndex)
                            NewItem.SubItems.Add("File")

                        Case "FORECAST"
                            NewItem = New System.Windows.Forms.ListViewItem(BSDirNode.Name, 2) ' You should setup your own icon image in the ImageList control
                            NewItem.SubItems.Add("Forecast")

                        Case "BUDGET"
                            NewItem = New System.Windows.Forms.ListViewItem(BSDirNode.Name, 2) ' You should setup your own icon image in the ImageList control
                            NewItem.SubItems.Add("Forecast")

                        Case Else
                            NewItem = New System.Windows.Forms.ListViewItem(BSDirNode.Name, 7)
                            NewItem.SubItems.Add("Unknown")

                    End Select

                    ' Date and time use the current culture's short formats, and the node is kept
                    ' in Tag like the folder items.
                    NewItem.SubItems.Add(BSDirNode.DateStamp.ToShortDateString & " " & BSDirNode.DateStamp.ToShortTimeString)
                    NewItem.UseItemStyleForSubItems = False
                    NewItem.Tag = BSDirNode
                    ReDim Preserve myListViewItems(iCount)
                    myListViewItems(iCount) = NewItem
                    iCount += 1

                End If

            Next
            '=========================================

            If myListViewItems IsNot Nothing AndAlso myListViewItems.GetUpperBound(0) >= 0 Then
                listViewControl.Items.AddRange(myListViewItems)
            End If

        Catch ex As Exception


        Finally
            listViewControl.EndUpdate()
        End Try

        Return RetVal

    End Function

    Private Function SetupAssociatedFileIcons(ByVal sFile As String, ByRef listViewControl As ListView) As Integer
        ' Gets the Shell's small and large icons for sFile, converts both through
        ' IconExtraction.ConvertToBitmap and caches them in the ListView's two image lists under
        ' the file's extension, so files with the same extension reuse one image pair. Both lists
        ' get the same key in the same call, which keeps their indexes in step as long as they
        ' started in step. The index is read from SmallImageList.
        Dim RetVal As Integer = -1
        Dim nResult, dwRes As IntPtr
        Dim fi As BlueSkyDirectory.SHFILEINFO, fi2 As BlueSkyDirectory.SHFILEINFO
        Dim myFI As System.IO.FileInfo
        Dim smallImage As System.Drawing.Bitmap = Nothing, largeImage As System.Drawing.Bitmap = Nothing
        Dim reqSmall As System.Drawing.Image = Nothing, reqLarge As System.Drawing.Image = Nothing

        Try
            fi = New BlueSkyDirectory.SHFILEINFO
            ' The strings are pre-filled to the exact 260 and 80 characters of the fixed buffers
            ' they marshal into.
            fi.szDisplayName = New String(Chr(0), 260)
            fi.szTypeName = New String(Chr(0), 80)
            fi2 = New BlueSkyDirectory.SHFILEINFO
            fi2.szDisplayName = New String(Chr(0), 260)
            fi2.szTypeName = New String(Chr(0), 80)

            ' The first call asks for the small icon and the second, without SHGFI_SMALLICON, for
            ' the large one; only the hIcon fields are read afterwards.
            nResult = SHGetFileInfo(sFile, 0, fi, System.Runtime.InteropServices.Marshal.SizeOf(fi), SHGFI_SMALLICON Or SHGFI_ICON)
            dwRes = SHGetFileInfo(sFile, 0, fi2, System.Runtime.InteropServices.Marshal.SizeOf(fi2), SHGFI_ICON)

            myFI = New IO.FileInfo(sFile)

            smallImage = IconExtraction.ConvertToBitmap(fi.hIcon)
            largeImage = IconExtraction.ConvertToBitmap(fi2.hIcon)

            ' Images(key) returns Nothing for an unknown key, so this decides whether the
            ' extension is new; for a known one the freshly made bitmaps are disposed because they
            ' are not kept.
            If listViewControl.SmallImageList.Images(myFI.Extension) Is Nothing Then
                listViewControl.SmallImageList.Images.Add(myFI.Extension, smallImage)
                listViewControl.LargeImageList.Images.Add(myFI.Extension, largeImage)

                RetVal = listViewControl.SmallImageList.Images.IndexOfKey(myFI.Extension)
            Else
                RetVal = listViewControl.SmallImageList.Images.IndexOfKey(myFI.Extension)
                smallImage.Dispose()
                largeImage.Dispose()
            End If

        Catch ex As Exception
            RetVal = -1

        End Try

        ' A failed lookup, whether from the Catch (for example a missing image list) or from
        ' IndexOfKey not finding the key, falls back to image slot 6.
        If RetVal = -1 Then
            RetVal = 6
        End If

        Return RetVal

    End Function


    Public Function LoadDataTableFromBSN(DirectoryNode As BlueSkyDirectoryNode, Type As String) As DataTable
        ' Produces the same one-level, folders-then-files, Name-sorted view as
        ' LoadListViewFromBSN, but as a DataTable named BSN for grid controls. A Nothing node
        ' gives a table with no columns. Errors are swallowed, so a duplicate file Name, which
        ' makes SortedList.Add throw, returns a table holding only the folder rows already added.
        Dim RetVal As New DataTable("BSN")
        Dim BSDirNode As BlueSkyDirectoryNode
        Dim iCount As Integer = 0
        Dim iFileCount As Integer = 0
        Dim myColumn As DataColumn = Nothing
        Dim myRow As DataRow = Nothing

        If DirectoryNode Is Nothing Then
            Return RetVal
        End If

        Try
            '====================================================
            ' Build the columns
            myColumn = New DataColumn("ImgIndex", GetType(System.Int32))
            RetVal.Columns.Add(myColumn)
            myColumn = New DataColumn("Name", GetType(System.String))
            RetVal.Columns.Add(myColumn)
            myColumn = New DataColumn("Type", GetType(System.String))
            RetVal.Columns.Add(myColumn)
            myColumn = New DataColumn("LastUpdated", GetType(System.DateTime))
            RetVal.Columns.Add(myColumn)
            ' The column holds the node object itself, so a selected row leads straight back to
            ' the tree data.
            myColumn = New DataColumn("BSDirNode", GetType(BlueSkyDirectoryNode))
            RetVal.Columns.Add(myColumn)

            iCount = 0

            '====================================================
            ' FOLDERS FIRST 
            Dim oFilesSL As New System.Collections.SortedList
            For Each BSDirNode In DirectoryNode.Nodes
                If BSDirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then
                    oFilesSL.Add(BSDirNode.Name, BSDirNode)
                End If
            Next

            For Each BSDirNode In oFilesSL.Values

                If BSDirNode.Type = BlueSkyDirectoryNode.NodeTypes.Directory Then

                    myRow = RetVal.NewRow
                    myRow("ImgIndex") = 0
                    myRow("Name") = BSDirNode.Name
                    myRow("Type") = "Folder"
                    myRow("LastUpdated") = BSDirNode.DateStamp
                    myRow("BSDirNode") = BSDirNode
                    RetVal.Rows.Add(myRow)

                    iCount += 1

                End If

            Next
            '=========================================

            '====================================================
            ' FILES NEXT
            oFilesSL = New System.Collections.SortedList
            For Each BSDirNode In DirectoryNode.Nodes
                If BSDirNode.Type = BlueSkyDirectoryNode.NodeTypes.File Then
                    oFilesSL.Add(BSDirNode.Name, BSDirNode)
                    iFileCount += 1
                End If
            Next

            For Each BSDirNode In oFilesSL.Values
                If BSDirNode.Type = BlueSkyDirectoryNode.NodeTypes.File Then

                    ' Same Type mapping as LoadListViewFromBSN except that Name without extension
                    ' is used for every type, FILES gets the fixed index 7 instead of a
                    ' per-extension icon, and MSOFFICEQUERIES is recognised with index 8.
                    Select Case Type.ToUpper

                        Case "WORLD"

                            myRow = RetVal.NewRow
                            myRow("ImgIndex") = 2
                            myRow("Name") = BSDirNode.Name
                            myRow("Type") = "World"
                            myRow("LastUpdated") = BSDirNode.DateStamp
                            myRow("BSDirNode") = BSDirNode
                            RetVal.Rows.Add(myRow)

                        Case "QUERIES"

                            myRow = RetVal.NewRow
                            myRow("ImgIndex") = 3
                            myRow("Name") = BSDirNode.Name
                            myRow("Type") = "Query"
                            myRow("LastUpdated") = BSDirNode.DateStamp
                            myRow("BSDirNode") = BSDirNode
                            RetVal.Rows.Add(myRow)

                        Case "PERFORMANCEBOOKS"

                            myRow = RetVal.NewRow
                            myRow("ImgIndex") = 4
                            myRow("Name") = BSDirNode.Name
                            myRow("Type") = "Performance Book"
                            myRow("LastUpdated") = BSDirNode.DateStamp
                            myRow("BSDirNode") = BSDirNode
                            RetVal.Rows.Add(myRow)

                        Case "PERFORMANCEBOOKREPORTS"

                            myRow = RetVal.NewRow
                            myRow("ImgIndex") = 5
                            myRow("Name") = BSDirNode.Name
                            myRow("Type") = "Performance Book Report"
                            myRow("LastUpdated") = BSDirNode.DateStamp
                            myRow("BSDirNode") = BSDirNode
                            RetVal.Rows.Add(myRow)

                        Case "REPORTS"

                            myRow = RetVal.NewRow
                            myRow("ImgIndex") = 5
                            myRow("Name") = BSDirNode.Name
                            myRow("Type") = "Report"
                            myRow("LastUpdated") = BSDirNode.DateStamp
                            myRow("BSDirNode") = BSDirNode
                            RetVal.Rows.Add(myRow)

                        Case "OLAPREPORTS"

                            myRow = RetVal.NewRow
                            myRow("ImgIndex") = 6
                            myRow("Name") = BSDirNode.Name
                            myRow("Type") = "Worksheet"
                            myRow("LastUpdated") = BSDirNode.DateStamp
                            myRow("BSDirNode") = BSDirNode
                            RetVal.Rows.Add(myRow)

                        Case "MSOFFICEQUERIES"

                            myRow = RetVal.NewRow
                            myRow("ImgIndex") = 8
                            myRow("Name") = BSDirNode.Name
                            myRow("Type") = "Query"
                            myRow("LastUpdated") = BSDirNode.DateStamp
                            myRow("BSDirNode") = BSDirNode
                            RetVal.Rows.Add(myRow)

                        Case "FILES"

                            myRow = RetVal.NewRow
                            myRow("ImgIndex") = 7
                            myRow("Name") = BSDirNode.Name
                            myRow("Type") = "File"
                            myRow("LastUpdated") = BSDirNode.DateStamp
                            myRow("BSDirNode") = BSDirNode
                            RetVal.Rows.Add(myRow)

                        Case "FORECAST"

                            myRow = RetVal.NewRow
                            myRow("ImgIndex") = 2
                            myRow("Name") = BSDirNode.Name
                            myRow("Type") = "Forecast"
                            myRow("LastUpdated") = BSDirNode.DateStamp
                            myRow("BSDirNode") = BSDirNode
                            RetVal.Rows.Add(myRow)

                        Case "BUDGET"

                            myRow = RetVal.NewRow
                            myRow("ImgIndex") = 2
                            myRow("Name") = BSDirNode.Name
                            myRow("Type") = "Forecast"
                            myRow("LastUpdated") = BSDirNode.DateStamp
                            myRow("BSDirNode") = BSDirNode
                            RetVal.Rows.Add(myRow)

                        Case Else


                            myRow = RetVal.NewRow
                            myRow("ImgIndex") = 7
                            myRow("Name") = BSDirNode.Name
                            myRow("Type") = "Unknown"
                            myRow("LastUpdated") = BSDirNode.DateStamp
                            myRow("BSDirNode") = BSDirNode
                            RetVal.Rows.Add(myRow)

                    End Select

                    iCount += 1

                End If

            Next
            '=========================================

        Catch ex As Exception


        Finally

        End Try

        Return RetVal

    End Function

End Class
