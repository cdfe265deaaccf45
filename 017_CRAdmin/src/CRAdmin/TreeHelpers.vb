Namespace CRAdmin
    ''' <summary>
    ''' Builds TreeNode trees of job folders. Node text carries a prefix, "d:" for folders and "j:"
    ''' or "s:" for job files. SetImageIndexes strips the prefix later and maps it to image indexes.
    ''' </summary>
    Public Class TreeHelpers

        Private m_JobStatus As CRJobStatusFunctions

        Public Sub New()
            m_JobStatus = Nothing
        End Sub
        ''' <summary>
        ''' If the status list fails to load, m_JobStatus stays Nothing and every .xml file is shown
        ''' with the "j:" prefix.
        ''' </summary>
        Public Sub New(ByVal JobStatusFile As String, _
                       ByVal FileTimeout As Integer)
            m_JobStatus = New CRJobStatusFunctions(JobStatusFile, _
                                                   FileTimeout)
            If Not m_JobStatus.LoadJobStatusList Then
                m_JobStatus.Cleanup()
                m_JobStatus = Nothing
            End If
        End Sub

        ''' <summary>
        ''' Folders only. The root is returned even after an error, holding whatever nodes were
        ''' added before it. The return type is Object, so callers cast it to TreeNode.
        ''' </summary>
        Public Function GetDirectoryTreeNodes(ByVal StartingDirectory As String) As Object
            Dim Root As System.Windows.Forms.TreeNode = Nothing

            'Setup our 'root' node by passing up the tree node.  We will set the actual root
            'node from the 'NewTreeView' object once we are finished building the tree
            Try
                Root = New System.Windows.Forms.TreeNode("d:Jobs", 0, 1)
                Root.Tag = StartingDirectory

                'Start by resursing down through the subdirs
                RecurseSubDirsOnly(Root, StartingDirectory)

            Catch ex As Exception

            End Try

            Return Root
        End Function


        ''' <summary>
        ''' Folders plus .xml job files. Under the root the subfolders come first and the root's own
        ''' files are appended after them.
        ''' </summary>
        Public Function GetDirectoryTreeNodesAndFiles(ByVal StartingDirectory As String) As Object
            Dim Root As System.Windows.Forms.TreeNode = Nothing
            Dim CurDir As System.IO.DirectoryInfo
            Dim CurFiles() As System.IO.FileInfo
            Dim i As Integer
            Dim CurNode As System.Windows.Forms.TreeNode = Nothing
            Dim oJobStatus As CRJobStatus = Nothing
            Dim oWorld As CRJobWorld

            Try
                oWorld = New CRJobWorld
                'Setup our 'root' node by passing up the tree node.  We will set the actual root
                'node from the 'NewTreeView' object once we are finished building the tree
                Root = New System.Windows.Forms.TreeNode("d:Jobs", 0, 1)
                Root.Tag = StartingDirectory

                'Start by resursing down through the subdirs
                RecurseSubDirs(Root, StartingDirectory)

                'Now get and add the files from the current directory
                CurDir = New System.IO.DirectoryInfo(StartingDirectory)
                CurFiles = CurDir.GetFiles()
                If Not CurFiles Is Nothing Then
                    For i = 0 To CurFiles.Length - 1
                        ' The extension is upper-cased, so ".xml" and ".Xml" both match. All other
                        ' files are skipped.
                        If CurFiles(i).Extension.ToUpper = ".XML" Then
                            'Create a node for this job file
                            'The node text and name will be of the form
                            '   "j:" or "s:" + job name
                            If m_JobStatus Is Nothing Then
                                CurNode = New System.Windows.Forms.TreeNode("j:" & oWorld.ExtractJobName(CurFiles(i).FullName), 2, 2)
                            Else
                                oJobStatus = m_JobStatus.GetJobStatus(oWorld.ExtractJobName(CurFiles(i).FullName))
                                If Not oJobStatus Is Nothing Then
                                    ' Any job type other than Job gets the "s:" prefix.
                                    If oJobStatus.JobType = CRJobStatus.JobTypes.Job Then
                                        CurNode = New System.Windows.Forms.TreeNode("j:" & oWorld.ExtractJobName(CurFiles(i).FullName), 2, 2)
                                    Else
                                        CurNode = New System.Windows.Forms.TreeNode("s:" & oWorld.ExtractJobName(CurFiles(i).FullName), 2, 2)
                                    End If
                                Else
                                    'This condition should not occur unless there is a possibility that
                                    'the job name has not been loaded into the job status list, or the job
                                    '.xml file exists in a temp directory without having a corresponding
                                    'entry in the JobStatus file
                                    CurNode = New System.Windows.Forms.TreeNode("j:" & oWorld.ExtractJobName(CurFiles(i).FullName), 2, 2)
                                End If
                            End If
                            ' The Tag is the file's index in the full GetFiles array, counting
                            ' non-.xml files too, and the same numbers repeat in every folder.
                            ' File Tags are Integers while folder Tags are path strings, so code
                            ' reading Tag must check its type.
                            CurNode.Tag = i
                            Root.Nodes.Add(CurNode)
                        End If
                    Next
                End If

            Catch ex As Exception
            End Try

            'Return the root so we can assign it to the main TreeView
            GetDirectoryTreeNodesAndFiles = Root

        End Function

        ''' <summary>
        ''' Recurses with no depth limit. An exception in one folder, such as access denied, stops
        ''' its remaining siblings from being added but keeps the nodes already added. The caller's
        ''' level carries on because the error is caught here.
        ''' </summary>
        Private Sub RecurseSubDirsOnly(ByRef curNode As System.Windows.Forms.TreeNode, _
                                       ByVal StartingDirectory As String)
            Dim IncludeDir As Boolean
            Dim CurDir As System.IO.DirectoryInfo
            Dim j As Integer
            Dim DirNode As System.Windows.Forms.TreeNode
            Dim CurDirs() As System.IO.DirectoryInfo

            '******************************************************************************************************
            'Start at the root directory and list each subdirectory.
            'Recurse into each subdirectory to look for more
            '******************************************************************************************************
            Try
                CurDir = New System.IO.DirectoryInfo(StartingDirectory)

                '************************************************************************
                'Get the directories to count the files in any subdirs as well
                '************************************************************************
                CurDirs = CurDir.GetDirectories()

                For j = 0 To CurDirs.Length - 1
                    'Check to see if the subdirectory is to be included in the tree.
                    'For now we will ignore only the CRJ_ temporary execution directories
                    IncludeDir = True
                    ' The length check keeps Substring(0, 4) from throwing on names shorter than
                    ' four characters. Names starting with "crj_" in any case are left out.
                    If CurDirs(j).Name.Length >= 4 Then
                        If CurDirs(j).Name.Substring(0, 4).ToUpper = "CRJ_" Then
                            IncludeDir = False
                        End If
                    End If
                    'If the subdirectory is not a CRJ_ directory then we will add and populate the tree node.
                    If IncludeDir Then
                        'Create a node for this directory
                        'The node text and name will be of the form
                        '   "d:" + directory name
                        DirNode = New System.Windows.Forms.TreeNode("d:" & CurDirs(j).Name, 0, 1)
                        ' Tag is an Object, so Chars and += here are late-bound. A folder
                        ' "C:\Jobs\Daily" gets the Tag "C:\Jobs\Daily\". The root's Tag stays
                        ' exactly as the caller passed it.
                        DirNode.Tag = CurDirs(j).FullName()

                        '************************************************************
                        'Setting the tag as such will ensure the ending slash is present
                        '************************************************************
                        If DirNode.Tag.Chars(DirNode.Tag.Length - 1) <> "\" Then
                            DirNode.Tag += "\"
                        End If
                        curNode.Nodes.Add(DirNode)

                        'Recurse  into this subdirectory
                        RecurseSubDirsOnly(DirNode, CurDirs(j).FullName)
                    End If
                Next

            Catch ex As Exception
                DirNode = Nothing
            Finally
                'Dereference all the variables so we don't hang onto any system resources
                CurDir = Nothing
                CurDirs = Nothing
            End Try

        End Sub

        ''' <summary>
        ''' Same walk as RecurseSubDirsOnly, but it also adds each subfolder's .xml files before
        ''' recursing. Inside a folder the file nodes therefore come before its subfolder nodes.
        ''' </summary>
        Private Sub RecurseSubDirs(ByRef curNode As System.Windows.Forms.TreeNode, _
                                   ByVal StartingDirectory As String)
            '******************************************************************************************************
            'Start at the root directory and list each subdirectory.
            'Recurse into each subdirectory to look for more
            '******************************************************************************************************
            Dim CurDir As System.IO.DirectoryInfo
            Dim CurSubDirs() As System.IO.DirectoryInfo
            Dim CurFiles() As System.IO.FileInfo
            Dim j As Integer
            Dim k As Integer
            Dim DirNode As System.Windows.Forms.TreeNode
            Dim CurFileNode As System.Windows.Forms.TreeNode = Nothing
            Dim IncludeDir As Boolean
            Dim oJobStatus As CRJobStatus = Nothing
            Dim oWorld As CRJobWorld

            Try
                oWorld = New CRJobWorld
                CurDir = New System.IO.DirectoryInfo(StartingDirectory)

                '************************************************************************
                'Get the directories to count the files in any subdirs as well
                '************************************************************************
                CurSubDirs = CurDir.GetDirectories()

                For j = 0 To CurSubDirs.Length - 1
                    'Check to see if the subdirectory is to be included in the tree.
                    'For now we will ignore only the CRJ_ temporary execution directories
                    IncludeDir = True
                    If CurSubDirs(j).Name.Length >= 4 Then
                        If CurSubDirs(j).Name.Substring(0, 4).ToUpper = "CRJ_" Then
                            IncludeDir = False
                        End If
                    End If
                    'If the subdirectory is not a CRJ_ directory then we will add and populate the tree node.
                    If IncludeDir Then
                        'Create a node for this directory
                        'The node text and name will be of the form
                        '   "d:" + directory name
                        DirNode = New System.Windows.Forms.TreeNode("d:" & CurSubDirs(j).Name, 0, 1)
                        DirNode.Tag = CurSubDirs(j).FullName()

                        '************************************************************
                        'Setting the tag as such will ensure the ending slash is present
                        '************************************************************
                        If DirNode.Tag.Chars(DirNode.Tag.Length - 1) <> "\" Then
                            DirNode.Tag += "\"
                        End If
                        curNode.Nodes.Add(DirNode)

                        'Now add files from the subdirectories
                        Try
                            CurFiles = CurSubDirs(j).GetFiles()
                        Catch exFiles As Exception
                            CurFiles = Nothing
                        End Try
                        If Not CurFiles Is Nothing Then
                            For k = 0 To CurFiles.Length - 1
                                If CurFiles(k).Extension.ToUpper = ".XML" Then
                                    'Create a node for this job file
                                    'The node text and name will be of the form
                                    '   "j:" or "s:" + job name
                                    If m_JobStatus Is Nothing Then
                                        CurFileNode = New System.Windows.Forms.TreeNode("j:" & oWorld.ExtractJobName(CurFiles(k).FullName), 2, 2)
                                    Else
                                        oJobStatus = m_JobStatus.GetJobStatus(oWorld.ExtractJobName(CurFiles(k).FullName))
                                        If Not oJobStatus Is Nothing Then
                                            If oJobStatus.JobType = CRJobStatus.JobTypes.Job Then
                                                CurFileNode = New System.Windows.Forms.TreeNode("j:" & oWorld.ExtractJobName(CurFiles(k).FullName), 2, 2)
                                            Else
                                                CurFileNode = New System.Windows.Forms.TreeNode("s:" & oWorld.ExtractJobName(CurFiles(k).FullName), 2, 2)
                                            End If
                                        Else
                                            CurFileNode = New System.Windows.Forms.TreeNode("j:" & oWorld.ExtractJobName(CurFiles(k).FullName), 2, 2)
                                        End If
                                    End If
                                    CurFileNode.Tag = k
                                    DirNode.Nodes.Add(CurFileNode)
                                End If
                            Next
                        End If

                        'Recurse  into this subdirectory
                        RecurseSubDirs(DirNode, CurSubDirs(j).FullName)
                    End If
                Next

            Catch ex As Exception
                DirNode = Nothing
            Finally
                'Dereference all the variables so we don't hang onto any system resources
                CurDir = Nothing
                CurSubDirs = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Depth-first walk over the branch. Each child is handled twice, once in this loop and
        ''' again as the start of the recursive call. The second call does nothing, because a
        ''' stripped name has no colon left.
        ''' </summary>
        Public Sub BuildTreeNodeImageIndexes(ByRef StartingNode As System.Windows.Forms.TreeNode)
            '******************************************************************************
            'We need to process through the branch from the StartingNode and set the image
            'indexes based on the 'prefix' of each node that we have assigned
            '******************************************************************************
            'Local Variable
            Dim TreeNode As System.Windows.Forms.TreeNode

            SetImageIndexes(StartingNode)

            For Each TreeNode In StartingNode.Nodes
                SetImageIndexes(TreeNode)
                BuildTreeNodeImageIndexes(TreeNode)
            Next

        End Sub

        Public Sub SetImageIndexes(ByRef node As System.Windows.Forms.TreeNode)
            Dim sPieces() As String
            Dim cSplit(0) As Char

            cSplit(0) = ":"

            '**************************************************************************
            'We only need to do this if it appears that the correct prefixes are
            'in place
            '**************************************************************************
            If InStr(node.Text, ":") > 0 Then
                sPieces = node.Text.Split(cSplit)

                ' Only text with exactly one colon is changed. Text with more colons keeps its
                ' prefix and images.
                If sPieces.GetUpperBound(0) = 1 Then

                    'Reset the node text to remove the prefix
                    node.Text = sPieces(1)


                    ' Prefixes are matched case-sensitively. An unknown prefix is still stripped,
                    ' but the node keeps the image indexes it was built with.
                    If sPieces(0) = "d" Then
                        node.ImageIndex = 0
                        node.SelectedImageIndex = 1
                    End If

                    If sPieces(0) = "j" Then
                        node.ImageIndex = 2
                        node.SelectedImageIndex = 2
                    End If

                    ' Image 3 is set only here. The builders create "s:" nodes with image 2, so
                    ' those nodes only show their own image after this pass.
                    If sPieces(0) = "s" Then
                        node.ImageIndex = 3
                        node.SelectedImageIndex = 3
                    End If
                End If
            End If
        End Sub

    End Class
End Namespace
