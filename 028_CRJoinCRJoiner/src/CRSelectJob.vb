' Shows a dialog where the user picks a folder on the server under an application domain's job
' path and enters a design name, then hands back the resulting path, design name, domain and wait
' mode through properties. On load it asks the server for the domain list, and all replies come
' back through m_SendAndWait's ServerResponse event, which routes them by command string to the
' handlers that fill the combo box and the folder tree. The tree is filled lazily: each folder
' node starts with one blank placeholder child, and expanding such a node sends a directory
' request whose reply is added under the node kept in LastFullPathRequestNode. Only one listing
' request is allowed at a time; m_DirRequestPending tracks it and is cleared by a directory reply,
' a timeout, a server error or a closed connection. Status becomes True only when btnOK's checks
' pass, and the caller reads the properties after the form closes.
Imports PelreTo.PririRia
Imports System.IO
Imports CRAdmin.CRAdmin
Imports CRAppConfig.CR

Public Class CRSelectJob

    ''' <summary>
    ''' Kept so every Reset of m_SendAndWait can rebuild it on the same connection.
    ''' </summary>
    Dim ptrConn As SmartConnection
    ''' <summary>
    ''' The node whose listing was last requested; ProcessDirectoryInfo and EnumerateDirs add the
    ''' reply's children under it, because replies carry no node of their own.
    ''' </summary>
    Dim LastFullPathRequestNode As TreeNode
    Dim DirInfo As CRServerDirectoryInfo
    Dim m_SelectedPath As String
    Dim m_SelectedDesignName As String
    Dim m_SelectedAppDomain As String
    Dim m_SelectedAppDomainPath As String
    Dim m_SendAndWait As CRSendAndWait
    Dim m_ShowFiles As Boolean
    Dim m_DialogType As ServerFileDialogTypes
    ''' <summary>
    ''' The selected domain's file path, always ending in a backslash once set; it is the prefix of
    ''' every directory request and of SelectedPath.
    ''' </summary>
    Dim ADPath As String
    Dim m_Status As Boolean
    Dim m_ServerWaitTime As Integer
    Dim m_WaitType As WaitTypes
    ''' <summary>
    ''' True from the moment a listing is sent until its reply, a timeout, a server error or a
    ''' closed connection; BeforeExpand cancels further listing expands while it is set.
    ''' </summary>
    Dim m_DirRequestPending As Boolean

    Public Sub New(ByVal conn As SmartConnection, ByVal WaitTime As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ptrConn = conn

        ' Used by every later Reset; the first object below is built with 30 instead, so the
        ' domain-list request on Load waits with that value.
        m_ServerWaitTime = WaitTime
        m_SendAndWait = New CRSendAndWait(ptrConn, 30)
        ' Defaults: file nodes are listed, and DialogType starts as Open until the caller changes
        ' it.
        m_ShowFiles = True
        m_DialogType = ServerFileDialogTypes.Open
    End Sub

    Private Sub ServerFileOpenSave_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmd As CRProcessCommand
        m_Status = False

        ' The trailing backslash lets the help file name be appended directly, e.g. base "C:\App"
        ' becomes "C:\App\VISHelp.chm".
        HelpPath = System.AppDomain.CurrentDomain.BaseDirectory

        If Not (HelpPath.Chars(HelpPath.Length - 1) = "\") Then
            HelpPath = HelpPath + "\"
        End If

        HelpProvider1.HelpNamespace = HelpPath + "VISHelp.chm"

        ' Handlers are attached before the first Send so the domain-list reply reaches
        ' ServerFileDialog_DataReceived.
        AddHandler m_SendAndWait.ServerResponse, AddressOf Me.ServerFileDialog_DataReceived
        AddHandler m_SendAndWait.ServerTimeout, AddressOf Me.ServerFileDialog_TimedOut
        AddHandler m_SendAndWait.ServerClosed, AddressOf Me.ServerConnectionClosed


        ' ProcessAppDomainList handles the ADMIN_PROCESSAPPDOMAINLIST reply and restores the
        ' cursor set below.
        cmd = New CRProcessCommand("ADMIN_REQUESTAPPDOMAINLIST", CRProcessCommand.CRCommandState.Request)
        cmd.ObjectToProcess = Nothing

        Call m_SendAndWait.Send(cmd)
        Me.Cursor = Cursors.WaitCursor

    End Sub

    ''' <summary>
    ''' Chosen in btnOK_Click from rdoRunWait: checked gives Wait, otherwise NoWait.
    ''' </summary>
    Enum WaitTypes
        Wait
        NoWait
    End Enum

    ReadOnly Property WaitType() As WaitTypes
        Get
            Return m_WaitType
        End Get
    End Property

    Public Property SelectedPath() As String
        Get
            Return m_SelectedPath
        End Get
        Set(ByVal Value As String)
            m_SelectedPath = Value
        End Set
    End Property

    Public Property SelectedDesignName() As String
        Get
            Return m_SelectedDesignName
        End Get
        Set(ByVal Value As String)
            m_SelectedDesignName = Value
        End Set
    End Property

    Public Property SelectedAppDomain() As String
        Get
            Return m_SelectedAppDomain
        End Get
        Set(ByVal Value As String)
            m_SelectedAppDomain = Value
        End Set
    End Property

    Public Property SelectedAppDomainPath() As String
        Get
            Return m_SelectedAppDomainPath
        End Get
        Set(ByVal Value As String)
            m_SelectedAppDomainPath = Value
        End Set
    End Property

    Public Property ShowFiles() As Boolean
        Get
            Return m_ShowFiles
        End Get
        Set(ByVal Value As Boolean)
            m_ShowFiles = Value
        End Set
    End Property

    ''' <summary>
    ''' True only after btnOK_Click passes every check; Cancel and failed checks leave or set it
    ''' False.
    ''' </summary>
    ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Enum ServerFileDialogTypes
        Open
        Save
        SaveAs
    End Enum


    Public Property DialogType() As ServerFileDialogTypes
        Get
            Return m_DialogType
        End Get
        Set(ByVal Value As ServerFileDialogTypes)
            m_DialogType = Value
        End Set
    End Property

    ''' <summary>
    ''' Clearing the pending flag lets the next expand send a fresh listing, and Reset rebuilds the
    ''' waiter with m_ServerWaitTime.
    ''' </summary>
    Private Sub ServerFileDialog_TimedOut()
        MsgBox("Timed out waiting for Server")
        m_DirRequestPending = False
        m_SendAndWait.Reset(ptrConn, m_ServerWaitTime)
    End Sub

    ''' <summary>
    ''' Clears the pending flag so a later expand is not blocked by a request that will never be
    ''' answered.
    ''' </summary>
    Public Sub ServerConnectionClosed()
        Me.Cursor = Cursors.Default
        m_DirRequestPending = False
        MsgBox("Server Connection Closed!")
    End Sub

    ''' <summary>
    ''' Routes replies by their command string; data that is not a CRProcessCommand, and commands
    ''' not listed here, are ignored.
    ''' </summary>
    Private Sub ServerFileDialog_DataReceived(ByVal data As Object)
        Dim CmdObject As CRProcessCommand
        Dim Command As String

        If TypeOf data Is CRProcessCommand Then
            CmdObject = CType(data, CRProcessCommand)
            Command = CmdObject.Command

            If Command = "ADMIN_PROCESSAPPDOMAINLIST" Then
                ProcessAppDomainList(CmdObject.ObjectToProcess)
            ElseIf Command = "PROCESSDIRECTORYINFO" Then
                ProcessDirectoryInfo(CmdObject.ObjectToProcess)
            ElseIf Command = "FILEIO_DIRECTORYCREATED" Then
                ProcessDirectoryCreation(CmdObject.ObjectToProcess)
            ElseIf Command = "PROCESSSERVERERROR" Then
                ' A server error ends the outstanding request, so the cursor and pending flag are
                ' reset just as a normal reply would reset them.
                Me.Cursor = Cursors.Default
                m_DirRequestPending = False
                BuildServerErrorMessage(CmdObject.ObjectToProcess)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds one CRLF-separated line per CRServerError field and shows it as a critical message;
    ''' any other object shows nothing.
    ''' </summary>
    Public Sub BuildServerErrorMessage(ByVal obj As Object)
        Dim sErrorMessage As String
        Dim cr As String

        cr = Chr(13) + Chr(10)
        sErrorMessage = ""

        If TypeOf obj Is CRServerError Then
            Dim SE As CRServerError
            SE = CType(obj, CRServerError)
            ' Str puts a leading space before non-negative numbers, so code 5 appears as "Error
            ' Code:  5".
            sErrorMessage = sErrorMessage + "Error Code: " + Str(SE.ErrorCode) + cr
            sErrorMessage = sErrorMessage + "Error Message: " + SE.ErrorMessage + cr
            sErrorMessage = sErrorMessage + "From Server Function: " + SE.FromServerFunction + cr
            sErrorMessage = sErrorMessage + "Attempting: " + SE.AttemptingWhat + cr
            sErrorMessage = sErrorMessage + "Other Info: " + SE.OtherInfo + cr

            MsgBox(sErrorMessage, vbCritical, "Error occurred")
        End If
    End Sub

    ''' <summary>
    ''' Items are added to cboAppDomain in this array's order, so a combo index also indexes this
    ''' array for m_FilePath.
    ''' </summary>
    Public AppDomains() As CRApplicationDomain

    Private Sub ProcessAppDomainList(ByVal obj As Object)
        Me.Cursor = Cursors.Default
        Dim AppDomain As CRApplicationDomain


        Dim cfg As CRConfigFile = Nothing
        Dim initialAppDomainSetting As String
        initialAppDomainSetting = ""
        Dim initialAppDomainIndex As Integer
        initialAppDomainIndex = 0


        ' Any reply that is not a CRApplicationDomain array leaves the combo box and tree
        ' untouched; the cursor was already restored above.
        If TypeOf obj Is CRApplicationDomain() Then

            AppDomains = CType(obj, CRApplicationDomain())

            ' Cleared first so a repeated list does not duplicate entries.
            cboAppDomain.Items.Clear()

            For Each AppDomain In AppDomains
                cboAppDomain.Items.Add(AppDomain.m_ApplicationDomainName)
            Next

            ' Get last favorite setting
            Try
                ' The favorite domain is read from the config file; Nothing, blank text or any
                ' exception all fall back to "SharedDomain".
                cfg = New CRConfigFile
                initialAppDomainSetting = cfg.ConfigSettings.FavoriteAppDomain
                If initialAppDomainSetting Is Nothing Then initialAppDomainSetting = "SharedDomain"
                If initialAppDomainSetting.Trim = "" Then initialAppDomainSetting = "SharedDomain"
            Catch ex As Exception
                initialAppDomainSetting = "SharedDomain"
            Finally
                ' Cleanup runs in Finally so the config object is released even when reading
                ' fails.
                If Not (cfg Is Nothing) Then
                    cfg.Cleanup()
                End If
            End Try

            cfg = Nothing

            If cboAppDomain.Items.Count > 0 Then
                ' FindStringExact returns -1 when nothing matches, which falls back to the first
                ' entry; e.g. a favorite of "Old" absent from the list selects index 0.
                initialAppDomainIndex = cboAppDomain.FindStringExact(initialAppDomainSetting.Trim)
                If initialAppDomainIndex < 0 Then
                    initialAppDomainIndex = 0

                End If
                ' Changing SelectedIndex raises cboAppDomain_SelectedIndexChanged, which builds
                ' the tree and writes the favorite back.
                cboAppDomain.SelectedIndex = initialAppDomainIndex
            End If


            ' When the SelectedIndexChanged handler has not built the tree, it is built here,
            ' with ADPath taken from the selected entry of AppDomains.
            If TreeView1.Nodes.Count = 0 Then
            TreeView1.Nodes.Clear()

            Dim n As New TreeNode

            Try
                n.ImageIndex = 0
                n.SelectedImageIndex = 0
                ' Uses the same index just put into the combo box, so ADPath matches the shown
                ' domain.
                ADPath = AppDomains(initialAppDomainIndex).m_FilePath
                If Not (ADPath.Chars(ADPath.Length - 1) = "\") Then
                    ADPath = ADPath + "\"
                End If

                n.Text = "Jobs"
                TreeView1.Nodes.Add(n)
                ' The blank child makes the node expandable; BeforeExpand recognizes it and sends
                ' the first listing request.
                n.Nodes.Add("")
                TreeView1.Nodes(0).Expand()
            Catch e As Exception
                MsgBox("Cannot create initial node:" + e.ToString)
            End Try
            End If

        End If
    End Sub

    ''' <summary>
    ''' A reply with neither directories nor files is shown as "Drive is not ready"; otherwise the
    ''' entries are added under LastFullPathRequestNode.
    ''' </summary>
    Private Sub ProcessDirectoryInfo(ByVal obj As Object)
        DirInfo = CType(obj, CRServerDirectoryInfo)

        If DirInfo.ServerDirectories Is Nothing And DirInfo.ServerFiles Is Nothing Then
            Me.Cursor = Cursors.Default
            MsgBox("Drive is not ready")
            m_SendAndWait.Reset(ptrConn, m_ServerWaitTime)
        Else
            EnumerateDirs(DirInfo)

            ' The placeholder was removed before the request, so this Expand runs BeforeExpand
            ' again without a new request, and that pass sets the expanded image once children
            ' exist.
            LastFullPathRequestNode.Expand()
        End If

        DirInfo = Nothing
        ' The pending flag is cleared on both paths so the next expand can send a request.
        m_DirRequestPending = False
        m_SendAndWait.Reset(ptrConn, m_ServerWaitTime)
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' The parent node and the new node used when a FILEIO_DIRECTORYCREATED reply arrives.
    ''' </summary>
    Private ProcessDirParent As TreeNode
    Private ProcessDirWork As TreeNode

    Private Sub ProcessDirectoryCreation(ByVal obj As Object)
        Dim SM As PelreTo.PririRia.CRSimpleMessage
        Dim sResult As String

        Try
            SM = CType(obj, PelreTo.PririRia.CRSimpleMessage)
            sResult = SM.Message
            ' On "OK", a lone placeholder under the parent is removed first, so the Expand below
            ' finds no placeholder and sends no listing before the new node is added; any other
            ' text is shown as a warning.
            If sResult = "OK" Then
                If (ProcessDirParent.GetNodeCount(False) = 1) AndAlso (ProcessDirParent.Nodes(0).Text = "") Then
                    ProcessDirParent.Nodes(0).Remove()
                End If

                ProcessDirParent.Expand()
                ProcessDirParent.Nodes.Add(ProcessDirWork)
            Else
                MsgBox(SM.Message, vbOKOnly, "Warning")
            End If

        Catch e As Exception
            ' Covers a reply that is not a CRSimpleMessage or node references that are Nothing;
            ' the cursor is reset in Finally either way.
            MsgBox(e.Message)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds SelectedPath as ADPath + domain + folder + design name + ".xml"; e.g. "C:\Data\",
    ''' "SharedDomain", "Jobs\Daily\" and "Report1" give
    ''' "C:\Data\SharedDomain\Jobs\Daily\Report1.xml".
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim i As Short
        Dim OKToCreate As Boolean
        Dim sTestPath As String

        OKToCreate = True

        ' Built the same way as the request path in BeforeExpand, so the chosen folder maps to the
        ' listing the user browsed.
        sTestPath = ADPath & cboAppDomain.Text

        If Not (sTestPath.Chars(sTestPath.Length - 1) = "\") Then
            sTestPath = sTestPath + "\"
        End If

        ' txtFolderPath can only be filled by selecting a tree node, because its KeyPress handler
        ' swallows typing.
        If txtFolderPath.Text.Trim = "" Then
            MsgBox("Please select a folder location", vbOKOnly + vbInformation, "Warning")
            m_Status = False
            Exit Sub
        End If

        sTestPath = sTestPath + txtFolderPath.Text.Trim

        If Not (sTestPath.Chars(sTestPath.Length - 1) = "\") Then
            sTestPath = sTestPath + "\"
        End If

        If txtDesignName.Text Is Nothing Then
            MsgBox("Please enter a design name", vbOKOnly + vbInformation, "Warning")
            m_Status = False
            Exit Sub
        End If

        If txtDesignName.Text.Trim = "" Then
            MsgBox("Please enter a design name", vbOKOnly + vbInformation, "Warning")
            m_Status = False
            Exit Sub
        End If

        ' Char.IsLetterOrDigit accepts Unicode letters and digits, so "Job1" passes while "Job-1"
        ' or "Job 1" stops the save.
        For i = 0 To txtDesignName.Text.Trim.Length - 1
            If Not Char.IsLetterOrDigit(txtDesignName.Text.Trim.Chars(i)) Then
                OKToCreate = False
                Exit For
            End If
        Next

        If Not OKToCreate Then
            MsgBox("Please enter a valid design name that consists of letters and digits only", vbOKOnly + vbInformation, "Warning")
            m_Status = False
            Exit Sub
        End If

        ' ".xml" is appended unless the name already contains ".XML" in any letter case.
        If InStr(txtDesignName.Text.Trim.ToUpper, ".XML", CompareMethod.Text) = 0 Then
            m_SelectedPath = sTestPath + txtDesignName.Text.Trim + ".xml"
        Else
            m_SelectedPath = sTestPath + txtDesignName.Text.Trim
        End If


        m_SelectedDesignName = txtDesignName.Text.Trim
        m_SelectedAppDomain = cboAppDomain.Text.Trim
        ' Returned as is, with its trailing backslash.
        m_SelectedAppDomainPath = ADPath

        If rdoRunWait.Checked Then
            m_WaitType = WaitTypes.Wait
        Else
            m_WaitType = WaitTypes.NoWait
        End If

        ' The only place Status becomes True; the caller reads the Selected properties after the
        ' form closes.
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' File nodes (image 2) never expand; folder nodes send a request only while their single child
    ''' is the placeholder, so a listing is fetched once per node.
    ''' </summary>
    Private Sub TreeView1_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
        ' First, see if the person has opened the file system previously.  If yes, don't re-open it.
        Dim sRequest As String
        Const sTempDir As String = ""

        If e.Node.ImageIndex = 2 Then
            Exit Sub
        End If

        Try
            If (e.Node.GetNodeCount(False) = 1) And (e.Node.Nodes(0).Text = sTempDir) Then
                If m_DirRequestPending Then
                    ' A second node cannot be listed while a reply is outstanding, because the
                    ' reply would be added under whichever node LastFullPathRequestNode holds.
                    e.Cancel = True
                    Exit Sub
                End If
                e.Node.Nodes(0).Remove()
                ' Replies carry no node reference, so each reply is applied to whichever node
                ' is stored here. A second expand that needs a listing is cancelled until the
                ' reply arrives.
                LastFullPathRequestNode = e.Node
                m_DirRequestPending = True
                Me.Cursor = Cursors.WaitCursor
                DirInfo = Nothing
                ' E.g. ADPath "C:\Data\", domain "SharedDomain" and node "Jobs\Daily" request
                ' "C:\Data\SharedDomain\Jobs\Daily", to which RequestDirectoryInfo appends a
                ' backslash.
                sRequest = ADPath & cboAppDomain.Text
                If Not (sRequest.Chars(sRequest.Length - 1) = "\") Then
                    sRequest = sRequest + "\"
                End If
                Call RequestDirectoryInfo(sRequest & e.Node.FullPath)
            End If
        Catch ex As Exception
            m_DirRequestPending = False
            MsgBox("Unable to expand node for " & e.Node.FullPath & ":" & ex.ToString)
        End Try

        ' Image 1 marks an expanded folder with children; BeforeCollapse sets it back to 0.
        If e.Node.GetNodeCount(False) > 0 Then
            e.Node.ImageIndex = 1
            e.Node.SelectedImageIndex = 1
        End If
    End Sub

    ''' <summary>
    ''' Folder names of four or more characters beginning with "crj_" are hidden; every other folder
    ''' gets a node with a placeholder child, so it can be listed later.
    ''' </summary>
    Private Sub EnumerateDirs(ByVal dirs As CRServerDirectoryInfo)
        Dim d As DirectoryInfo
        Dim di As FileInfo
        Dim dicLastReqDir As New DirectoryInfo(LastFullPathRequestNode.FullPath + "\")

        Dim sTempDir As String

        ' Traverse dir structure.
        Try
            For Each d In dirs.ServerDirectories
                sTempDir = ""

                ' Add a node for each subdirectory
                If d.Name.Length >= 4 Then
                    If d.Name.Substring(0, 4) <> "crj_" Then
                        Dim newChildNode As TreeNode

                        newChildNode = New TreeNode
                        newChildNode.Text = d.Name
                        newChildNode.ImageIndex = 0
                        newChildNode.SelectedImageIndex = 0
                        LastFullPathRequestNode.Nodes.Add(newChildNode)
                        newChildNode.Nodes.Add(sTempDir)
                    End If
                Else
                    Dim newChildNode As TreeNode

                    newChildNode = New TreeNode
                    newChildNode.Text = d.Name
                    newChildNode.ImageIndex = 0
                    newChildNode.SelectedImageIndex = 0
                    LastFullPathRequestNode.Nodes.Add(newChildNode)
                    newChildNode.Nodes.Add(sTempDir)
                End If
            Next

        Catch ex As Exception
            MsgBox("Unable to enumerate subfolders of " & LastFullPathRequestNode.FullPath & ":" & ex.ToString)
        End Try

        ' Files are added only when ShowFiles is True, and only when the part after the first dot
        ' is exactly "xml" or "XML": "Report1.xml" shows as "Report1", while "Report1.Xml" or
        ' "a.b.xml" are skipped.
        If m_ShowFiles Then
            Try
                For Each di In dirs.ServerFiles
                    Dim chldNode As New TreeNode
                    If InStr(di.Name, ".", CompareMethod.Binary) > 0 Then
                        Dim stemp() As String


                        stemp = di.Name.Split(CChar("."))

                        If stemp(1) = "xml" Or stemp(1) = "XML" Then
                            chldNode.Text = stemp(0)
                            ' Image 2 marks a design file; BeforeExpand, AfterSelect and
                            ' DoubleClick use it to tell files from folders.
                            chldNode.ImageIndex = 2
                            chldNode.SelectedImageIndex = 2
                            LastFullPathRequestNode.Nodes.Add(chldNode)
                        End If
                    End If
                Next
            Catch ex As Exception
                MsgBox("Unable to enumerate files in " & LastFullPathRequestNode.FullPath & ":" & ex.ToString)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Resets the folder image to the collapsed state whether or not the node has children.
    ''' </summary>
    Private Sub TreeView1_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeCollapse
        e.Node.ImageIndex = 0
        e.Node.SelectedImageIndex = 0
    End Sub

    ''' <summary>
    ''' Sends SENDDIRECTORYINFO with the path wrapped in a CRSimpleMessage and a trailing backslash;
    ''' Reset first restarts the waiter with m_ServerWaitTime, and ProcessDirectoryInfo handles the
    ''' PROCESSDIRECTORYINFO reply.
    ''' </summary>
    Private Sub RequestDirectoryInfo(ByVal sFullPath As String)
        Dim p As CRProcessCommand
        Dim sm As PelreTo.PririRia.CRSimpleMessage

        p = New CRProcessCommand("SENDDIRECTORYINFO", CRProcessCommand.CRCommandState.Request)
        sm = New PelreTo.PririRia.CRSimpleMessage(sFullPath & "\")
        p.ObjectToProcess = sm

        m_SendAndWait.Reset(ptrConn, m_ServerWaitTime)

        Call m_SendAndWait.Send(p)
    End Sub

    ''' <summary>
    ''' Detaches the server events and drops the waiter so no late reply or timeout reaches the
    ''' closed form, then disposes the help owner form if one exists.
    ''' </summary>
    Private Sub ServerFileOpenSave_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        m_SendAndWait.UnHookEvents()
        RemoveHandler m_SendAndWait.ServerClosed, AddressOf Me.ServerConnectionClosed
        RemoveHandler m_SendAndWait.ServerResponse, AddressOf Me.ServerFileDialog_DataReceived
        RemoveHandler m_SendAndWait.ServerTimeout, AddressOf Me.ServerFileDialog_TimedOut
        m_SendAndWait = Nothing
        If Not HelpOwner Is Nothing Then HelpOwner.Dispose()
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from a fresh "Jobs" root for the chosen domain and saves that domain as
    ''' the favorite; errors while saving are ignored.
    ''' </summary>
    Private Sub cboAppDomain_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAppDomain.SelectedIndexChanged
        TreeView1.Nodes.Clear()

        Dim n As New TreeNode
        Dim cfg As CRConfigFile = Nothing
        Dim favoriteAppDomainSetting As String
        favoriteAppDomainSetting = ""

        Try
            n.ImageIndex = 0
            n.SelectedImageIndex = 0
            ADPath = AppDomains(cboAppDomain.SelectedIndex).m_FilePath
            If Not (ADPath.Chars(ADPath.Length - 1) = "\") Then
                ADPath = ADPath + "\"
            End If

            n.Text = "Jobs"
            TreeView1.Nodes.Add(n)
            n.Nodes.Add("")
            TreeView1.Nodes(0).Expand()
            ' Selecting the root runs TreeView1_AfterSelect, which sets txtFolderPath to "Jobs\".
            TreeView1.SelectedNode = n
        Catch ex As Exception
            MsgBox("Cannot create initial node:" + ex.ToString)
        End Try

        ' Store new app domain setting.

        Try
            cfg = New CRConfigFile
            cfg.ConfigSettings.FavoriteAppDomain = CStr(cboAppDomain.Items(cboAppDomain.SelectedIndex))
            cfg.WriteConfigFile()
        Catch ex As Exception
        Finally
            If Not (cfg Is Nothing) Then
                cfg.Cleanup()
            End If
        End Try

        cfg = Nothing

    End Sub

    ''' <summary>
    ''' A file node fills the design name and uses its parent's path; a folder node uses its own.
    ''' E.g. file "Report1" under "Jobs\Daily" gives "Report1" and "Jobs\Daily\".
    ''' </summary>
    Private Sub TreeView1_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        Dim sPath As String
        ' Will display file name or directories when items are selected.

        If Not IsNothing(TreeView1.SelectedNode) Then
            If TreeView1.SelectedNode.ImageIndex = 2 Then
                txtDesignName.Text = TreeView1.SelectedNode.Text
                sPath = TreeView1.SelectedNode.Parent.FullPath
            Else
                sPath = TreeView1.SelectedNode.FullPath
            End If

            If Not (sPath.Chars(sPath.Length - 1) = "\") Then
                sPath = sPath + "\"
            End If

            txtFolderPath.Text = sPath
        End If

    End Sub

    ''' <summary>
    ''' Swallowing every key keeps the folder box read-only, so it matches a tree node.
    ''' </summary>
    Private Sub txtFolderPath_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFolderPath.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Double-clicking a file node acts like OK; a folder node does nothing, and with no selection
    ''' OK's checks report the missing folder.
    ''' </summary>
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        If Not IsNothing(TreeView1.SelectedNode) Then
            If Not TreeView1.SelectedNode.ImageIndex = 2 Then
                Exit Sub
            End If
        End If

        btnOK_Click(sender, e)

    End Sub
    ''' <summary>
    ''' Application base directory with a trailing backslash, set on Load.
    ''' </summary>
    Dim HelpPath As String
    ''' <summary>
    ''' Parent form for the help window, disposed on the next Help click or when the dialog closes.
    ''' </summary>
    Dim HelpOwner As Form

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            ' Help.ShowHelp needs a parent control, so a form kept until the next click or the
            ' dialog's close serves as one. Errors opening the help file are ignored.
            If Not HelpOwner Is Nothing Then HelpOwner.Dispose()
            Dim temp As New Form
            HelpOwner = temp
            temp.CreateControl()
            temp.FormBorderStyle = FormBorderStyle.Sizable
            ' Opens the batch-job topic of the help file in the application directory.
            Help.ShowHelp(temp, HelpPath + "VISHelp.chm", HelpNavigator.Topic, "Creating_a_batch_job.htm")

        Catch ex As Exception

        End Try
    End Sub

End Class
