' A start-up helper form that turns link clicks into HelperWindowSelection events carrying one of
' the option codes below, and leaves the host to act on them. On load it sets the "don't show
' again" checkbox, points the help provider at the help file in the application folder and fills
' the first tree branch with recent jobs fetched from the server. Double-clicking a tree node
' either raises HelperWindowOpenJob for a recent job or, for other nodes, opens the help contents
' or a website. A hidden owner form for help is created on first use, reused afterwards and
' disposed together with this window.
Imports CRAdmin.CRAdmin.VISMRUList
Imports CRAdmin.CRAdmin
Imports System.Diagnostics.Process

Public Class HelperWindow

    ''' <summary>
    ''' Option codes passed as the Opt argument of HelperWindowSelection, which the host compares
    ''' against these values.
    ''' </summary>
    Friend Const NONESEL As Integer = 0
    Friend Const NEWJOB As Integer = 1
    Friend Const OPENJOB As Integer = 2
    Friend Const METADATA As Integer = 3
    Friend Const JOBCONTROL As Integer = 4
    Friend Const ADMINISTRATOR As Integer = 5
    Friend Const SAMPLES As Integer = 6
    Friend Const SETSHOWFLAG As Integer = 7
    Friend Const JOBSTATSRPT As Integer = 8

    ''' <summary>
    ''' Holds the opposite of the checkbox, because the checkbox means "don't show this window
    ''' again".
    ''' </summary>
    Private m_ShowThisWindow As Boolean
    Private m_HelpForm As Form

    ''' <summary>
    ''' Application base directory with a trailing backslash, set on Load; both help calls build the
    ''' help file path from it.
    ''' </summary>
    Dim ThePath As String

    Public Sub New(ByVal ShowTheWindow As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_ShowThisWindow = ShowTheWindow

    End Sub

    Public Event HelperWindowSelection(ByVal sender As Object, ByVal Opt As Integer)
    Public Event HelperWindowOpenJob(ByVal JobDesignName As String, ByVal JobDesignPath As String)

    Private Sub HelperWindow_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Set the value of the Don't show this window again checkbox
        If m_ShowThisWindow = False Then
            ' If this changes the box's state, chkShowWindow_CheckedChanged runs, so the host can
            ' receive SETSHOWFLAG while the form is still loading.
            chkShowWindow.Checked = True
        ElseIf m_ShowThisWindow = True Then
            chkShowWindow.Checked = False
        Else
            chkShowWindow.Checked = False
        End If

        ThePath = AppDomain.CurrentDomain.BaseDirectory()
        ' Makes sure a separator is present, e.g. "C:\App" becomes "C:\App\", so appending the
        ' file name gives "C:\App\VISHelp.chm".
        If ThePath.Chars(ThePath.Length - 1) <> "\" Then
            'add a slash to the PATH
            ThePath = ThePath & "\"
        End If
        HelpProvider1.HelpNamespace = ThePath & "VISHelp.chm"
        RebuildMRUList()
        HelperTree.ExpandAll()

        ' Full weekday name, full month name, two-digit day and four-digit year, separated as in
        ' the pattern.
        lblDate.Text = Format(Now(), "dddd - MMMM dd, yyyy")


    End Sub

    ''' <summary>
    ''' Recomputes the stored flag from the checkbox on every read, so the host gets the current
    ''' choice, for example after a SETSHOWFLAG event.
    ''' </summary>
    Public ReadOnly Property ShowThisWindow() As Boolean
        Get
            If chkShowWindow.Checked = True Then
                m_ShowThisWindow = False
            Else
                m_ShowThisWindow = True
            End If
            Return m_ShowThisWindow
        End Get
    End Property

    ''' <summary>
    ''' Replaces the children of the first root node with the five recent jobs. If the server
    ''' returns no MRU object, the tree is left as it was. Any exception is ignored, and the list
    ''' object is always cleaned up in Finally.
    ''' </summary>
    Public Sub RebuildMRUList()
        Dim MRU As VISMRU
        Dim MRUList As VISMRUList

        Try
            MRUList = New VISMRUList(Globals.ServerIPAddress)
            MRU = MRUList.MRUObject()
            If MRU Is Nothing Then Exit Sub

            Dim TreeNode As TreeNode
            With Me.HelperTree
                ' Clearing first keeps repeated calls from adding a second set of entries.
                .Nodes(0).Nodes.Clear()
                With .Nodes(0)
                    ' Image index 3 marks a node as a recent job, which HelperTree_DoubleClick
                    ' checks. The Tag keeps the server path for the open event.
                    TreeNode = New TreeNode(MRU.PrevJob1Name, 3, 3)
                    TreeNode.Tag = MRU.PrevJob1ServerPath
                    .Nodes.Add(TreeNode)
                    TreeNode = New TreeNode(MRU.PrevJob2Name, 3, 3)
                    TreeNode.Tag = MRU.PrevJob2ServerPath
                    .Nodes.Add(TreeNode)
                    TreeNode = New TreeNode(MRU.PrevJob3Name, 3, 3)
                    TreeNode.Tag = MRU.PrevJob3ServerPath
                    .Nodes.Add(TreeNode)
                    TreeNode = New TreeNode(MRU.PrevJob4Name, 3, 3)
                    TreeNode.Tag = MRU.PrevJob4ServerPath
                    .Nodes.Add(TreeNode)
                    TreeNode = New TreeNode(MRU.PrevJob5Name, 3, 3)
                    TreeNode.Tag = MRU.PrevJob5ServerPath
                    .Nodes.Add(TreeNode)
                End With
                .ExpandAll()
            End With

        Catch ex As Exception
        Finally
            ' MRUList is still Nothing here if its constructor threw, so the check comes before
            ' Cleanup.
            If Not MRUList Is Nothing Then
                MRUList.Cleanup()
            End If
            MRUList = Nothing
        End Try

    End Sub

    Private Sub llNewJob_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llNewJob.LinkClicked
        RaiseEvent HelperWindowSelection(Me, HelperWindow.NEWJOB)

    End Sub

    Private Sub llOpen_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llOpen.LinkClicked
        RaiseEvent HelperWindowSelection(Me, HelperWindow.OPENJOB)

    End Sub

    Private Sub llJobControl_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llJobControl.LinkClicked
        RaiseEvent HelperWindowSelection(Me, HelperWindow.JOBCONTROL)
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        RaiseEvent HelperWindowSelection(Me, HelperWindow.ADMINISTRATOR)
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        RaiseEvent HelperWindowSelection(Me, HelperWindow.JOBSTATSRPT)
    End Sub

    ''' <summary>
    ''' MsgBox is modal, so SAMPLES is raised only after the user dismisses the note.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Dim str As String
        str = "Please Note:  Sample jobs are for examples in design "
        str = str & "techniques only.  They are designed using fake data sources"
        MsgBox(str, MsgBoxStyle.Information, "Information")
        RaiseEvent HelperWindowSelection(Me, HelperWindow.SAMPLES)
    End Sub

    Private Sub llHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            ' Builds the invisible owner form only once; later calls reuse it.
            If m_HelpForm Is Nothing Then
                m_HelpForm = New Form
                m_HelpForm.CreateControl()
                m_HelpForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
            End If
            System.Windows.Forms.Help.ShowHelp(m_HelpForm, ThePath & "VISHelp.chm", Windows.Forms.HelpNavigator.TableOfContents)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub chkShowWindow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowWindow.CheckedChanged
        RaiseEvent HelperWindowSelection(Me, HelperWindow.SETSHOWFLAG)

    End Sub

    ''' <summary>
    ''' Decides what to do from the selected node's image index and then its text. Any failure,
    ''' including no node being selected, ends in the empty Catch with no action.
    ''' </summary>
    Private Sub HelperTree_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelperTree.DoubleClick
        Dim TheTreeNode As TreeNode
        Dim TheProcessRunner As CRAdmin.CRAdmin.CRProcess
        Dim NewForm As Form

        Try
            If Not Me.HelperTree Is Nothing Then
                If Not Me.HelperTree.SelectedNode Is Nothing Then
                    TheTreeNode = Me.HelperTree.SelectedNode
                End If
            End If
            ' A recent-job node hands its text and tagged server path to the host. Opening the job
            ' is left to the host.
            If TheTreeNode.ImageIndex = 3 Then
                Dim JobDesignName As String
                Dim JobDesignPath As String
                JobDesignName = TheTreeNode.Text
                JobDesignPath = CStr(TheTreeNode.Tag)

                RaiseEvent HelperWindowOpenJob(JobDesignName, JobDesignPath)
            End If
            ' Image index 2 nodes are told apart only by their display text, so renaming them in
            ' the designer stops these actions.
            If TheTreeNode.ImageIndex = 2 Then
                If TheTreeNode.Text = "Help System" Then
                    Try

                        If m_HelpForm Is Nothing Then
                            NewForm = New Form
                            NewForm.CreateControl()
                            NewForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
                            m_HelpForm = NewForm
                        End If
                        System.Windows.Forms.Help.ShowHelp(m_HelpForm, ThePath & "VISHelp.chm", Windows.Forms.HelpNavigator.TableOfContents)
                    Catch ex As Exception
                    End Try

                End If
                If TheTreeNode.Text = "Example Systems Website" Then
                    ' Starts the site through CRProcess and does not wait for it to finish.
                    TheProcessRunner = New CRAdmin.CRAdmin.CRProcess("http://www.examplesystems.example", "")
                    TheProcessRunner.RunNoWait()
                    TheProcessRunner = Nothing
                End If
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Disposes the help owner form with this window and clears the reference, so it is not used
    ''' again after disposal.
    ''' </summary>
    Private Sub HelperWindow_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If Not m_HelpForm Is Nothing Then
            m_HelpForm.Dispose()
            m_HelpForm = Nothing
        End If
    End Sub

End Class
