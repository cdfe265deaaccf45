' An administration form for server accounts: it creates, copies, deletes and re-passwords users,
' sets their admin flag, and grants or revokes role membership within the application domain
' chosen in the combo box. Every server operation follows one pattern: build a CRSimpleMessage,
' wrap it in a CRProcessCommand with a command name, and show a modal CRSendAndWaitForm that waits
' for a named return command. On a timely reply a Process handler runs, and most of these call
' SendRefreshLists to fetch a fresh users-and-roles snapshot. ProcessUsersAndRoles caches that
' snapshot in LastUserRolesData and refills both lists and the tree, oriented roles-over-users or
' users-over-roles by the two radio buttons. Load fills the domain combo and arms Timer1 for the
' first fetch; CRTree_DragDrop records LastDroppedUser and LastDroppedRole so the refresh that
' follows can reselect the new node.
Imports PelreTo.PririRia
Imports CRUsersRoles.CRAdmin

Public Class UserRoles
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' False until Load runs, so radio-button CheckedChanged events raised before that are ignored
    ''' instead of rebuilding the views.
    ''' </summary>
    Private IsLoaded As Boolean = False
    ''' <summary>
    ''' The latest snapshot from the server, or Nothing until the first refresh arrives. The radio
    ''' handlers rebuild from it without a server call, lstUsers selection and the admin-bit update
    ''' read from it, and btnOK publishes it.
    ''' </summary>
    Private LastUserRolesData As CRUsersAndRoleData
    ''' <summary>
    ''' Set together with LastDroppedRole just before a grant is sent, then read and cleared to ""
    ''' by the next RebuildTree; "" in either field means no reselection is pending.
    ''' </summary>
    Private LastDroppedUser As String
    Private LastDroppedRole As String
    ''' <summary>
    ''' The application base directory, forced to end in a backslash in Load so the help file name
    ''' can be appended directly.
    ''' </summary>
    Private HelpPath As String
    ''' <summary>
    ''' Created on the first Help click and reused by later clicks.
    ''' </summary>
    Private m_HelpForm As System.Windows.Forms.Form

    ''' <summary>
    ''' Only designer setup happens here; domains and user data are loaded in Load and on the first
    ''' timer tick.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Load wires help, fills the domain combo and schedules the first data fetch; the order
    ''' matters because selecting a domain already triggers a request.
    ''' </summary>
    Private Sub UserRoles_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        HelpPath = AppDomain.CurrentDomain.BaseDirectory
        ' Adds the separator when missing: "C:\App" becomes "C:\App\", giving
        ' "C:\App\VISHelp.chm".
        If HelpPath.Chars(HelpPath.Length - 1) <> "\" Then
            HelpPath &= "\"
        End If
        HelpProvider1.HelpNamespace = HelpPath & "VISHelp.chm"
        ' Set before the combo is filled so the radio handlers are live by the time any data
        ' arrives.
        IsLoaded = True
        ' Empty markers keep RebuildTree from trying to reselect a dropped node.
        LastDroppedUser = ""
        LastDroppedRole = ""

        ' AppDomains is a list held outside this form; when it is Nothing the user is warned and a
        ' single "SharedDomain" entry is offered, so role filtering still has a domain name to
        ' match.
        If Not AppDomains Is Nothing Then
            Dim AD As CRAdmin.CRAdmin.CRApplicationDomain
            For Each AD In AppDomains
                ' Only names go into the combo; every later filter compares against
                ' cboAppDomains.Text.
                Me.cboAppDomains.Items.Add(AD.m_ApplicationDomainName)
            Next
            ' Moving from no selection to index 0 raises SelectedIndexChanged, which already sends
            ' one refresh request during Load.
            If cboAppDomains.Items.Count > 0 Then cboAppDomains.SelectedIndex = 0
        Else
            MsgBox("Unable to read AppDomains, try re-connecting to the server", MsgBoxStyle.Exclamation, "Error")
            cboAppDomains.Items.Add("SharedDomain")
            If cboAppDomains.Items.Count > 0 Then cboAppDomains.SelectedIndex = 0
        End If

        ' The full refresh is deferred to the first tick, after Load has returned; the tick
        ' handler turns the timer off again.
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Resets the cursor, tells the user, and clears the shared ValidConnection flag.
    ''' </summary>
    Public Sub ServerConnectionClosed()
        Me.Cursor = Cursors.Default
        MsgBox("Server Connection Closed!")
        ValidConnection = False
    End Sub

    ''' <summary>
    ''' Requests the whole users-and-roles data set (no payload) and waits up to ServerWaitTime for
    ''' PROCESSUSERSANDROLES. On a time-out, a missing reply or a reply that is not a
    ''' CRProcessCommand, the lists and tree stay as they were.
    ''' </summary>
    Private Sub SendRefreshLists()
        Dim bTimedOut As Boolean = False
        Dim ciResponse As CRSendAndWaitForm = _
           New CRSendAndWaitForm(MyConnection, ServerWaitTime)
        With ciResponse
            Dim rcSend As New CRProcessCommand("ADMIN_REQUESTUSERSANDROLES", CRProcessCommand.CRCommandState.Normal)
            rcSend.ObjectToProcess = Nothing
            .SendObject = rcSend
            .SendOnShowDialog = True
            .ExpectedReturnCommand = "PROCESSUSERSANDROLES"
            ' ShowDialog is modal, so the checks below run only after the wait form has closed,
            ' either with a reply or with TimedOutFlag set.
            .ShowDialog()
            If (Not .TimedOutFlag) Then
                If Not .ReturnObject Is Nothing Then
                    If TypeOf (.ReturnObject) Is CRProcessCommand Then
                        Dim rcProc As CRProcessCommand = CType(.ReturnObject, CRProcessCommand)
                        ' Only the inner ObjectToProcess is passed on; ProcessUsersAndRoles does
                        ' its own type check on it.
                        ProcessUsersAndRoles(rcProc.ObjectToProcess)
                    End If
                End If
            End If
            ' The wait form is reset, unhooked and disposed only after its ReturnObject has been
            ' read, and the same teardown closes every command in this form.
            .Reset(MyConnection, ServerWaitTime)
            .UnHookEvents()
            .Dispose()
        End With
        ciResponse = Nothing
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Disabled before the blocking call; the modal wait form keeps processing messages, so a
        ' still-running timer could start another request while this one waits.
        Timer1.Enabled = False
        SendRefreshLists()
    End Sub

    ''' <summary>
    ''' Repopulates the UI from one snapshot; anything that is not CRUsersAndRoleData, Nothing
    ''' included, is ignored and leaves the UI as it was.
    ''' </summary>
    Private Sub ProcessUsersAndRoles(ByVal obj As Object)
        Dim URD As CRUsersAndRoleData
        Dim GU As CRUser
        Dim GR As CRRole
        If TypeOf obj Is CRUsersAndRoleData Then
            lstUsers.Items.Clear()
            lstAvail.Items.Clear()
            URD = CType(obj, CRUsersAndRoleData)
            ' Cached so a radio toggle, a list selection or OK can reuse it without another server
            ' round trip.
            LastUserRolesData = URD
            For Each GU In URD.Users
                lstUsers.Items.Add(GU.Username)
                ' lstUsers always lists every user; lstAvail lists users too only in
                ' roles-over-users mode, where users are what gets dragged onto role nodes.
                If (rdoRoleUser.Checked) Then lstAvail.Items.Add(GU.Username)
            Next
            If (rdoUserRole.Checked) Then
                For Each GR In URD.Roles
                    ' Roles are shown only for the domain currently in the combo.
                    If GR.AppDomainName = cboAppDomains.Text Then lstAvail.Items.Add(GR.Rolename)
                Next
                ' When the domain has no roles at all, three built-in role names are offered so
                ' there is still something to drag; for example, an empty domain shows Administer,
                ' JobControl and Design.
                If lstAvail.Items.Count = 0 Then
                    lstAvail.Items.Add("Administer")
                    lstAvail.Items.Add("JobControl")
                    lstAvail.Items.Add("Design")
                End If
            End If
            ' The tree is rebuilt from the same snapshot, so lists and tree always agree.
            RebuildTree(URD.UserRoles)
        End If
    End Sub

    ''' <summary>
    ''' Builds a two-level tree: a root ("Roles" or "Users"), one parent node per role or user, and
    ''' the other side of each assignment as children, limited to the selected domain. A SortedList
    ''' keyed "main,sub,domain" puts assignments into order, so all entries with the same main name
    ''' are adjacent.
    ''' </summary>
    Private Sub RebuildTree(ByVal UserRoles As CRUserRoles)
        Dim tnRoot As System.Windows.Forms.TreeNode
        Dim tnMain As System.Windows.Forms.TreeNode
        Dim tnSub As System.Windows.Forms.TreeNode
        Dim bRole As Integer
        Dim bGroup As Integer
        Dim UserRoleList As New SortedList
        Dim i As Integer
        Dim Element As String
        Dim MainKey As String
        Dim SubKey As String
        Dim MainData As String
        Dim KeyList() As String
        Dim NewMainKey As String
        CRTree.Nodes.Clear()

        If rdoRoleUser.Checked Then
            ' bRole and bGroup are image indices: 0 belongs to roles and 1 to users, and they swap
            ' meaning with the orientation.
            bRole = 1 : bGroup = 0
            tnRoot = New System.Windows.Forms.TreeNode
            tnRoot.Text = "Roles"
            tnRoot.ImageIndex = 0
            tnRoot.SelectedImageIndex = 0
            CRTree.Nodes.Add(tnRoot)
        End If
        If rdoUserRole.Checked Then
            bRole = 0 : bGroup = 1
            tnRoot = New System.Windows.Forms.TreeNode
            tnRoot.Text = "Users"
            tnRoot.ImageIndex = 1
            tnRoot.SelectedImageIndex = 1
            CRTree.Nodes.Add(tnRoot)
        End If

        Dim UR As CRUserRole
        ' Every assignment in the snapshot is queued, from every domain; filtering by domain
        ' happens in the loop below. Because the domain is part of the key, the same pair in two
        ' domains does not collide, but an identical triple would make SortedList.Add throw.
        For Each UR In UserRoles
            If rdoRoleUser.Checked Then
                ' The value stored is the child text: the user under a role, or the role under a
                ' user.
                UserRoleList.Add(UR.Rolename & "," & UR.Username & "," & UR.AppDomainName, UR.Username)
            End If
            If rdoUserRole.Checked Then
                UserRoleList.Add(UR.Username & "," & UR.Rolename & "," & UR.AppDomainName, UR.Rolename)
            End If
        Next
        ' NewMainKey holds the previous parent name, and a new parent node starts only when the
        ' main name changes. For example, the keys "Admin,amy,D", "Design,al,D" and "Design,bob,D"
        ' give Admin[amy] and Design[al, bob].
        NewMainKey = ""
        For i = 0 To UserRoleList.Count - 1
            Element = CStr(UserRoleList.GetKey(i))
            ' KeyList(2) is the domain only when the user and role names contain no comma.
            KeyList = Element.Split(New Char() {","c})
            MainKey = KeyList(0)
            SubKey = KeyList(2)
            MainData = CStr(UserRoleList.GetByIndex(i))
            ' Assignments from other domains are skipped without updating NewMainKey, so they
            ' never split a group.
            If SubKey = cboAppDomains.Text Then
                If MainKey <> NewMainKey Then
                    tnMain = New System.Windows.Forms.TreeNode
                    tnMain.Text = MainKey
                    tnMain.ImageIndex = bRole
                    tnMain.SelectedImageIndex = bGroup
                    tnRoot.Nodes.Add(tnMain)
                    tnSub = New System.Windows.Forms.TreeNode
                    tnSub.Text = MainData
                    ' After this assignment a parent node's ImageIndex equals bGroup (0 in
                    ' roles-over-users, 1 in users-over-roles), and CRTree_DragDrop uses that
                    ' value to tell parents from children, which keep their default index.
                    tnMain.ImageIndex = bGroup
                    tnSub.SelectedImageIndex = bRole
                    tnMain.Nodes.Add(tnSub)
                Else
                    tnSub = New System.Windows.Forms.TreeNode
                    tnSub.Text = MainData
                    tnMain.ImageIndex = bGroup
                    tnSub.SelectedImageIndex = bRole
                    tnMain.Nodes.Add(tnSub)
                End If
                NewMainKey = MainKey
            End If
        Next
        CRTree.ImageIndex = bRole
        CRTree.SelectedImageIndex = bGroup
        ' By default the root is expanded and selected; the block below may replace the selection.
        tnRoot.Expand()
        CRTree.SelectedNode = tnRoot
        Dim NewSelected As System.Windows.Forms.TreeNode
        ' After a drop, the new assignment is looked up in the rebuilt tree, under the role in
        ' roles-over-users mode or under the user in users-over-roles mode. If it is found, its
        ' parent is expanded and the node is selected.
        If LastDroppedUser <> "" And LastDroppedRole <> "" Then
            If rdoRoleUser.Checked Then
                For Each tnMain In tnRoot.Nodes
                    If tnMain.Text = LastDroppedRole Then
                        For Each tnSub In tnMain.Nodes
                            If (tnSub.Text = LastDroppedUser) Then
                                ' If several children match, the last one wins.
                                NewSelected = tnSub
                            End If
                        Next
                    End If
                Next
                If Not NewSelected Is Nothing Then
                    NewSelected.Parent.Expand()
                    CRTree.SelectedNode = NewSelected
                End If
            End If
            If rdoUserRole.Checked Then
                For Each tnMain In tnRoot.Nodes
                    If tnMain.Text = LastDroppedUser Then
                        For Each tnSub In tnMain.Nodes
                            If tnSub.Text = LastDroppedRole Then
                                NewSelected = tnSub
                            End If
                        Next
                    End If
                Next
                If Not NewSelected Is Nothing Then
                    NewSelected.Parent.Expand()
                    CRTree.SelectedNode = NewSelected
                End If
            End If
            ' Cleared whether or not the node was found, so only the first rebuild after a drop
            ' tries to reselect.
            LastDroppedUser = ""
            LastDroppedRole = ""
        End If
        UserRoleList.Clear()
        UserRoleList = Nothing
    End Sub

    ''' <summary>
    ''' Shared by Create User and Create Like; the confirmation names whatever is in the user text
    ''' box. Any reply other than "OK" shows nothing, but the lists are still refreshed.
    ''' </summary>
    Private Sub ProcessAddUsersComplete(ByVal obj As Object)
        Dim rcMsg As CRSimpleMessage = CType(obj, CRSimpleMessage)
        If rcMsg.Message = "OK" Then
            MsgBox("User Created: " & txtUser_AddUser.Text.Trim, MsgBoxStyle.Information, "Information")
            txtUser_AddUser.Text = ""
            txtPwd_AddUser.Text = ""
        End If
        SendRefreshLists()
    End Sub

    ''' <summary>
    ''' No refresh follows, because a password change does not alter the user or role lists.
    ''' </summary>
    Private Sub ProcessChangePasswordComplete(ByVal obj As Object)
        Dim rcMsg As CRSimpleMessage = CType(obj, CRSimpleMessage)
        If rcMsg.Message = "OK" Then
            MsgBox("Password successfully changed for: " & txtUser_AddUser.Text.Trim, MsgBoxStyle.Information, "Information")
            txtUser_AddUser.Text = ""
            txtPwd_AddUser.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' On "OK" the fields are cleared, and the refresh that follows drops the deleted user from the
    ''' lists and tree.
    ''' </summary>
    Private Sub ProcessDeleteUserComplete(ByVal obj As Object)
        Dim RSM As CRSimpleMessage = CType(obj, CRSimpleMessage)
        If RSM.Message = "OK" Then
            MsgBox("User successfully removed: " & Me.txtUser_AddUser.Text.Trim, MsgBoxStyle.Information, "Information")
            txtUser_AddUser.Text = ""
            txtPwd_AddUser.Text = ""
        End If
        SendRefreshLists()
    End Sub

    ''' <summary>
    ''' The reply payload is not inspected; the refresh alone shows whether the grant took effect.
    ''' </summary>
    Private Sub ProcessAddUserToRole(ByVal obj As Object)
        SendRefreshLists()
    End Sub

    ''' <summary>
    ''' As with a grant, the reply is not inspected and the view is simply refreshed.
    ''' </summary>
    Private Sub ProcessRemoveUserFromRole(ByVal obj As Object)
        SendRefreshLists()
    End Sub

    ''' <summary>
    ''' A domain change fetches the whole data set again rather than refiltering the cached
    ''' snapshot.
    ''' </summary>
    Private Sub cboAppDomains_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAppDomains.SelectedIndexChanged
        SendRefreshLists()
    End Sub

    Private Sub btnCreateUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateUser.Click
        Dim i As Integer
        ' This branch runs only for a blank or whitespace-only name; if that text contains spaces
        ' (for example "   "), the message asks for no spaces.
        If txtUser_AddUser.Text.Trim = "" Then
            i = InStr(txtUser_AddUser.Text, " ")
            If i > 0 Then
                MsgBox("Please enter a valid user name with no spaces", MsgBoxStyle.Information, "Error")
            Else
                MsgBox("Please enter a valid user name", MsgBoxStyle.Information, "Error")
            End If
            Exit Sub
        End If
        ' An empty password is allowed once the user confirms it.
        If txtPwd_AddUser.Text.Trim = "" Then
            If MsgBox("Although passwords are not necessary, it is advisable that you use password protection.  Continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Warning") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        ' Payload: Message is the user name, UDF1 the password, UDF2 the admin flag as the text
        ' "True" or "False".
        Dim SM As New CRSimpleMessage(txtUser_AddUser.Text.Trim)
        SM.UDF1 = txtPwd_AddUser.Text.Trim
        If chkAdmin.Checked Then
            SM.UDF2 = "True"
        Else
            SM.UDF2 = "False"
        End If
        Dim bTimedOut As Boolean = False
        Dim ciResponse As CRSendAndWaitForm = _
           New CRSendAndWaitForm(MyConnection, ServerWaitTime)
        With ciResponse
            Dim rcSend As New CRProcessCommand("ADMIN_ADDUSERS", CRProcessCommand.CRCommandState.Normal)
            rcSend.ObjectToProcess = SM
            .SendObject = rcSend
            .SendOnShowDialog = True
            .ExpectedReturnCommand = "PROCESSADDUSERS"
            .ShowDialog()
            If (Not .TimedOutFlag) Then
                If (Not .ReturnObject Is Nothing) Then
                    If TypeOf (.ReturnObject) Is CRProcessCommand Then
                        Dim rcProc As CRProcessCommand = CType(.ReturnObject, CRProcessCommand)
                        ProcessAddUsersComplete(rcProc.ObjectToProcess)
                    End If
                End If
            End If
            .Reset(MyConnection, ServerWaitTime)
            .UnHookEvents()
            .Dispose()
        End With
        ciResponse = Nothing
    End Sub

    Private Sub txtUser_AddUser_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUser_AddUser.KeyPress
        ' Typed spaces are swallowed, so names entered by typing contain none.
        If e.KeyChar = " "c Then e.Handled = True
    End Sub

    Private Sub txtPwd_AddUser_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPwd_AddUser.KeyPress
        ' Typed spaces are swallowed from the password as well.
        If e.KeyChar = " "c Then e.Handled = True
    End Sub

    ''' <summary>
    ''' Uses the same name and password checks as Create User; the payload carries only the name and
    ''' the new password.
    ''' </summary>
    Private Sub btnChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangePassword.Click
        Dim i As Integer
        If txtUser_AddUser.Text.Trim = "" Then
            i = InStr(txtUser_AddUser.Text, " ")
            If i > 0 Then
                MsgBox("Please enter a valid user name with no spaces", MsgBoxStyle.Information, "Error")
            Else
                MsgBox("Please enter a valid user name", MsgBoxStyle.Information, "Error")
            End If
            Exit Sub
        End If
        If txtPwd_AddUser.Text.Trim = "" Then
            If MsgBox("Although passwords are not necessary, it is advisable that you use password protection.  Continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Warning") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If
        Dim SM As New CRSimpleMessage(txtUser_AddUser.Text.Trim)
        SM.UDF1 = txtPwd_AddUser.Text.Trim
        Dim bTimedOut As Boolean = False
        Dim ciResponse As CRSendAndWaitForm = _
           New CRSendAndWaitForm(MyConnection, ServerWaitTime)
        With ciResponse
            Dim rcSend As New CRProcessCommand("ADMIN_CHANGEPASSWORD", CRProcessCommand.CRCommandState.Normal)
            rcSend.ObjectToProcess = SM
            .SendObject = rcSend
            .SendOnShowDialog = True
            .ExpectedReturnCommand = "PROCESSCHANGEPASSWORD"
            .ShowDialog()
            If (Not .TimedOutFlag) Then
                If (Not .ReturnObject Is Nothing) Then
                    If TypeOf (.ReturnObject) Is CRProcessCommand Then
                        Dim rcProc As CRProcessCommand = CType(.ReturnObject, CRProcessCommand)
                        ProcessChangePasswordComplete(rcProc.ObjectToProcess)
                    End If
                End If
            End If
            .Reset(MyConnection, ServerWaitTime)
            .UnHookEvents()
            .Dispose()
        End With
        ciResponse = Nothing
    End Sub

    Private Sub lstUsers_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstUsers.SelectedIndexChanged
        ' Looks the selected name up in the cached snapshot to fill the edit fields. Setting
        ' chkAdmin.Checked here raises CheckedChanged but not Click, so no admin-bit command is
        ' sent.
        Dim GU As CRUser = LastUserRolesData.Users.Item(lstUsers.SelectedItem)
        If Not GU Is Nothing Then
            txtUser_AddUser.Text = GU.Username
            chkAdmin.Checked = GU.IsAdmin
            ' The password box is always emptied, so a following change or create needs a freshly
            ' typed password.
            txtPwd_AddUser.Text = ""
        Else
            txtUser_AddUser.Text = CStr(lstUsers.SelectedItem)
            txtPwd_AddUser.Text = ""
            chkAdmin.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Deletes the user named in the text box, not the list selection.
    ''' </summary>
    Private Sub btnDeleteUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteUser.Click
        If txtUser_AddUser.Text.Trim = "" Then
            MsgBox("Please enter a valid user name", MsgBoxStyle.Information, "Error")
            Exit Sub
        End If
        ' The Administrator account is protected here and in revoke, and the name is compared
        ' case-insensitively.
        If txtUser_AddUser.Text.Trim.ToUpper = "ADMINISTRATOR" Then
            MsgBox("Unable to delete the Administrator account", MsgBoxStyle.Information, "Error")
            Exit Sub
        End If
        Dim SM As New CRSimpleMessage(txtUser_AddUser.Text.Trim)
        Dim bTimedOut As Boolean = False
        Dim ciResponse As CRSendAndWaitForm = _
           New CRSendAndWaitForm(MyConnection, ServerWaitTime)
        With ciResponse
            Dim rcSend As New CRProcessCommand("ADMIN_DELETEUSER", CRProcessCommand.CRCommandState.Normal)
            rcSend.ObjectToProcess = SM
            .SendObject = rcSend
            .SendOnShowDialog = True
            .ExpectedReturnCommand = "PROCESSDELETEUSER"
            .ShowDialog()
            If (Not .TimedOutFlag) Then
                If (Not .ReturnObject Is Nothing) Then
                    If TypeOf (.ReturnObject) Is CRProcessCommand Then
                        Dim rcProc As CRProcessCommand = CType(.ReturnObject, CRProcessCommand)
                        ProcessDeleteUserComplete(rcProc.ObjectToProcess)
                    End If
                End If
            End If
            .Reset(MyConnection, ServerWaitTime)
            .UnHookEvents()
            .Dispose()
        End With
        ciResponse = Nothing
    End Sub

    ''' <summary>
    ''' Checking one radio button unchecks the other, raising two events; only the handler whose
    ''' button became checked acts. Each handler swaps the labels and rebuilds from the cache
    ''' without calling the server.
    ''' </summary>
    Private Sub rdoRoleUser_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoRoleUser.CheckedChanged
        If Not IsLoaded Then Exit Sub
        If rdoRoleUser.Checked Then
            lblList.Text = "Users"
            lblTree.Text = "Roles / Users"
            ProcessUsersAndRoles(LastUserRolesData)
        End If
    End Sub

    Private Sub rdoUserRole_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoUserRole.CheckedChanged
        If Not IsLoaded Then Exit Sub
        If rdoUserRole.Checked Then
            lblList.Text = "Roles"
            lblTree.Text = "Users / Roles"
            ' Passes the cached snapshot back through ProcessUsersAndRoles, so lstAvail and the
            ' tree switch to users-over-roles without a server call.
            ProcessUsersAndRoles(LastUserRolesData)
        End If
    End Sub

    ''' <summary>
    ''' Starts a drag carrying the selected item's text. With nothing selected, SelectedIndex is -1,
    ''' Items(-1) throws, the empty Catch swallows it, and no drag starts.
    ''' </summary>
    Private Sub lstAvail_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstAvail.MouseDown
        Try
            Dim SelectedValue As String = CType(CType(sender, ListBox).Items(CType(sender, ListBox).SelectedIndex), String)
            sender.DoDragDrop(SelectedValue, DragDropEffects.Copy Or DragDropEffects.Move)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CRTree_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CRTree.DragDrop
        ' The dropped text is a user in roles-over-users mode and a role in users-over-roles mode.
        Dim Value As String = e.Data.GetData(DataFormats.Text).ToString
        Dim evPoint As Point
        Dim tnNode As TreeNode
        ' Empty (or whitespace-only) text and the literal "Tree" are ignored.
        If Value.Trim <> "" And Value.Trim <> "Tree" Then
            evPoint = CRTree.PointToClient(New Point(e.X, e.Y))
            ' The drop point arrives in screen coordinates and must be converted to tree
            ' coordinates before hit-testing; a drop on empty space does nothing.
            tnNode = CRTree.GetNodeAt(evPoint)
            If tnNode Is Nothing Then Exit Sub
            ' The root cannot take an assignment.
            If (tnNode.Text = "Roles") Or (tnNode.Text = "Users") Then
                MsgBox("Unable to drop at this location")
                Exit Sub
            End If
            Dim tnProcess As TreeNode
            Dim iTest As Integer
            If rdoRoleUser.Checked Then iTest = 0
            If rdoUserRole.Checked Then iTest = 1
            ' A parent node carries ImageIndex equal to iTest after RebuildTree; a child does not,
            ' so dropping on a child targets its parent.
            If tnNode.ImageIndex = iTest Then
                tnProcess = tnNode
            Else
                tnProcess = tnNode.Parent
            End If
            ' The payload layout is the same in both modes: Message is the user, UDF1 the role,
            ' UDF2 the domain. For example, dragging "bob" onto "Design" gives Message "bob" and
            ' UDF1 "Design".
            Dim SM As CRSimpleMessage
            If rdoRoleUser.Checked Then
                SM = New CRSimpleMessage(Value)
                SM.UDF1 = tnProcess.Text
                SM.UDF2 = cboAppDomains.Text
            End If
            If rdoUserRole.Checked Then
                SM = New CRSimpleMessage(tnProcess.Text)
                SM.UDF1 = Value
                SM.UDF2 = cboAppDomains.Text
            End If
            ' Recorded before sending, so the refresh triggered by the reply can select the new
            ' node.
            LastDroppedUser = SM.Message
            LastDroppedRole = SM.UDF1

            Dim ciResponse As CRSendAndWaitForm = _
             New CRSendAndWaitForm(MyConnection, ServerWaitTime)
            With ciResponse
                Dim rcSend As New CRProcessCommand("ADMIN_ADDUSERTOROLE", CRProcessCommand.CRCommandState.Normal)
                rcSend.ObjectToProcess = SM
                .SendObject = rcSend
                .SendOnShowDialog = True
                .ExpectedReturnCommand = "PROCESSADDUSERTOROLE"
                .ShowDialog()
                If (Not .TimedOutFlag) Then
                    If (Not .ReturnObject Is Nothing) Then
                        If TypeOf (.ReturnObject) Is CRProcessCommand Then
                            Dim rcProc As CRProcessCommand = CType(.ReturnObject, CRProcessCommand)
                            ProcessAddUserToRole(rcProc.ObjectToProcess)
                        End If
                    End If
                End If
                .Reset(MyConnection, ServerWaitTime)
                .UnHookEvents()
                .Dispose()
            End With
            ciResponse = Nothing
        End If
    End Sub

    Private Sub CRTree_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles CRTree.DragEnter
        ' Any text payload is accepted as a Move; anything else is refused before the drop.
        If e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Move
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    ''' <summary>
    ''' Revokes the assignment shown by the selected child node.
    ''' </summary>
    Private Sub btnRevoke_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRevoke.Click
        Dim tnMain As TreeNode
        Dim tnSub As TreeNode
        Dim RoleName As String
        Dim UserName As String
        Try
            ' With no selection, SelectedNode is Nothing, reading Parent throws, and the error is
            ' shown; tnMain stays Nothing and the method exits below.
            tnSub = CRTree.SelectedNode
            tnMain = tnSub.Parent
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        If tnMain Is Nothing Then Exit Sub
        ' Child nodes have no children, so an expanded node is a parent node and is skipped.
        If tnSub.IsExpanded Then Exit Sub
        If rdoRoleUser.Checked Then
            UserName = CRTree.SelectedNode.Text
            RoleName = tnMain.Text
            ' A selected parent node sits directly under the root, so its "parent" is the root
            ' text and nothing is sent.
            If RoleName = "Roles" Then Exit Sub
        End If
        If rdoUserRole.Checked Then
            UserName = tnMain.Text
            RoleName = CRTree.SelectedNode.Text
            If UserName = "Users" Then Exit Sub
        End If
        If UserName.ToUpper = "ADMINISTRATOR" Then
            MsgBox("Unable to revoke Administrator", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        ' Same payload layout as a grant: user, role, domain.
        Dim SM As New CRSimpleMessage(UserName)
        SM.UDF1 = RoleName
        SM.UDF2 = cboAppDomains.Text

        Dim ciResponse As CRSendAndWaitForm = _
           New CRSendAndWaitForm(MyConnection, ServerWaitTime)
        With ciResponse
            Dim rcSend As New CRProcessCommand("ADMIN_REMOVEUSERFROMROLE", CRProcessCommand.CRCommandState.Normal)
            rcSend.ObjectToProcess = SM
            .SendObject = rcSend
            .SendOnShowDialog = True
            .ExpectedReturnCommand = "PROCESSREMOVEUSERFROMROLE"
            .ShowDialog()
            If (Not .TimedOutFlag) Then
                If (Not .ReturnObject Is Nothing) Then
                    If TypeOf (.ReturnObject) Is CRProcessCommand Then
                        Dim rcProc As CRProcessCommand = CType(.ReturnObject, CRProcessCommand)
                        ProcessRemoveUserFromRole(rcProc.ObjectToProcess)
                    End If
                End If
            End If
            .Reset(MyConnection, ServerWaitTime)
            .UnHookEvents()
            .Dispose()
        End With
        ciResponse = Nothing
    End Sub

    ''' <summary>
    ''' Refreshes once more, then publishes the snapshot to the shared MyUserRoles and recomputes
    ''' MyCurrentRoles for CurrentUsername. Any exception is shown through ParseException, and the
    ''' form closes either way.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            SendRefreshLists()
            MyUserRoles = LastUserRolesData
            MyCurrentRoles = MyUserRoles.UserRoles.GetRoles(CurrentUsername)
        Catch ex As Exception
            MsgBox(ParseException(ex))
        End Try
        Me.Close()
    End Sub

    ''' <summary>
    ''' Joins the message, the inner exception's message in brackets, a blank line and the stack
    ''' trace, each part only if present. Nothing yields "", and an exception "A" with inner
    ''' exception "B" starts "A" + CRLF + " [B]".
    ''' </summary>
    Public Shared Function ParseException(ByVal Ex As Exception) As String
        Dim KR As String = vbCrLf
        ParseException = ""
        If Not Ex Is Nothing Then
            If Not Ex.Message Is Nothing Then ParseException = Ex.Message
            If Not Ex.InnerException Is Nothing Then ParseException &= KR & " [" & Ex.InnerException.Message & "]"
            If Not Ex.StackTrace Is Nothing Then ParseException &= KR & KR & Ex.StackTrace
        End If
    End Function

    ''' <summary>
    ''' Closes without touching the shared MyUserRoles or MyCurrentRoles.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Creates the user typed in the text box as a copy of the user selected in lstUsers.
    ''' </summary>
    Private Sub btnCreateLike_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateLike.Click
        If txtUser_AddUser.Text.Trim = "" Then
            MsgBox("Please enter a valid user name", MsgBoxStyle.Information, "Error")
            Exit Sub
        End If
        If txtPwd_AddUser.Text.Trim = "" Then
            If MsgBox("Although passwords are not necessary, it is advisable that you use password protection.  Continue?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Warning") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        Dim WhoLike As String = CStr(lstUsers.SelectedItem)
        ' CStr of a missing selection gives Nothing, which is checked before Trim is called.
        If WhoLike Is Nothing OrElse WhoLike.Trim = "" Then
            MsgBox("Please select a user from the list that you would like to Create Like...", MsgBoxStyle.Information, "Error")
            Exit Sub
        End If
        ' Payload: Message is the template user, UDF1 the new name, UDF2 the password. The reply
        ' shares PROCESSADDUSERS and its handler with Create User.
        Dim SM As New CRSimpleMessage(WhoLike)
        SM.UDF1 = Me.txtUser_AddUser.Text.Trim
        SM.UDF2 = Me.txtPwd_AddUser.Text.Trim
        Dim ciResponse As CRSendAndWaitForm = _
           New CRSendAndWaitForm(MyConnection, ServerWaitTime)
        With ciResponse
            Dim rcSend As New CRProcessCommand("ADMIN_ADDUSERSLIKE", CRProcessCommand.CRCommandState.Normal)
            rcSend.ObjectToProcess = SM
            .SendObject = rcSend
            .SendOnShowDialog = True
            .ExpectedReturnCommand = "PROCESSADDUSERS"
            .ShowDialog()
            If (Not .TimedOutFlag) Then
                If (Not .ReturnObject Is Nothing) Then
                    If TypeOf (.ReturnObject) Is CRProcessCommand Then
                        Dim rcProc As CRProcessCommand = CType(.ReturnObject, CRProcessCommand)
                        ProcessAddUsersComplete(rcProc.ObjectToProcess)
                    End If
                End If
            End If
            .Reset(MyConnection, ServerWaitTime)
            .UnHookEvents()
            .Dispose()
        End With
        ciResponse = Nothing
    End Sub

    ''' <summary>
    ''' Handles Click, so it runs only for user clicks, when Checked already holds the new state. It
    ''' acts only when the text box names a user present in lstUsers, compared case-insensitively.
    ''' </summary>
    Private Sub chkAdmin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAdmin.Click
        Dim UsernameFound As Boolean
        Try
            UsernameFound = False
            Dim un As String
            For Each un In Me.lstUsers.Items
                If un.ToUpper = txtUser_AddUser.Text.Trim.ToUpper Then
                    UsernameFound = True
                End If
            Next
            If Not UsernameFound Then Exit Sub
        Catch
        Finally
            UsernameFound = True
        End Try
        If txtUser_AddUser.Text.Trim = "" Then
            MsgBox("Please enter a valid user name", MsgBoxStyle.Information, "Error")
            Exit Sub
        End If
        ' The Administrator's flag cannot be cleared; the box is simply re-checked and nothing is
        ' sent.
        If txtUser_AddUser.Text.Trim.ToUpper = "ADMINISTRATOR" Then
            Me.chkAdmin.Checked = True
            Exit Sub
        End If
        Dim SM As CRSimpleMessage
        ' BitValue remembers the requested state so the cache can be updated once the server
        ' confirms.
        Dim BitValue As Boolean
        If Me.chkAdmin.Checked Then
            SM = New CRSimpleMessage(txtUser_AddUser.Text.Trim)
            SM.UDF1 = "True"
            BitValue = True
        Else
            SM = New CRSimpleMessage(txtUser_AddUser.Text.Trim)
            SM.UDF2 = "False"
            BitValue = False
        End If
        Dim ciResponse As CRSendAndWaitForm = _
           New CRSendAndWaitForm(MyConnection, ServerWaitTime)
        With ciResponse
            Dim rcSend As New CRProcessCommand("ADMIN_SETUSERADMINBIT", CRProcessCommand.CRCommandState.Normal)
            rcSend.ObjectToProcess = SM
            .SendObject = rcSend
            .SendOnShowDialog = True
            .ExpectedReturnCommand = "PROCESSUSERADMINBIT"
            .ShowDialog()
            If (Not .TimedOutFlag) Then
                If Not .ReturnObject Is Nothing Then
                    If TypeOf (.ReturnObject) Is CRProcessCommand Then
                        Dim rcProc As CRProcessCommand = CType(.ReturnObject, CRProcessCommand)
                        If TypeOf (rcProc.ObjectToProcess) Is CRSimpleMessage Then
                            SM = CType(rcProc.ObjectToProcess, CRSimpleMessage)
                            If SM.Message = "OK" Then
                                ' On "OK" the cached snapshot is updated in place, so later list
                                ' selections show the new flag without a refresh.
                                LastUserRolesData.Users.Item(txtUser_AddUser.Text).IsAdmin = BitValue
                            End If
                        End If
                    End If
                End If
            End If
            .Reset(MyConnection, ServerWaitTime)
            .UnHookEvents()
            .Dispose()
        End With
        ciResponse = Nothing
    End Sub

    ''' <summary>
    ''' Help.ShowHelp is given a hidden form, made once, as its parent, and any failure opening the help file
    ''' is swallowed.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            ' The hidden parent form is built only on the first click.
            If m_HelpForm Is Nothing Then
                m_HelpForm = New System.Windows.Forms.Form
                m_HelpForm.CreateControl()
                m_HelpForm.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
            End If
            ' Opens the User_Administration.htm topic in the same help file that HelpProvider1 was
            ' pointed at in Load.
            Help.ShowHelp(m_HelpForm, HelpPath & "VISHelp.chm", HelpNavigator.Topic, "User_Administration.htm")
        Catch ex As Exception
        End Try
    End Sub
End Class
