Imports System.Environment
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Columns
Imports NorteVo.BlueSkyScheduler
Imports DevExpress.XtraTab

''' <summary>
''' Dialog that edits the alert settings and shares for one report. It loads them from the web
''' service on Load and writes them back on OK.
''' </summary>
Public Class AlertWizard
    Inherits DevExpress.XtraEditors.XtraForm

    Private m_Status As Boolean
    Private m_WebServiceURL As String
    Private m_AppSeparator As String
    Private m_ReportId As Integer
    Private m_Owner As String
    Private m_OwnerId As Integer
    Private m_Users As ArrayList
    Private m_Roles As ArrayList
    Private m_RecCount As Integer
    Private m_UserRoleHT As Hashtable
    Private m_UnscheduledFlag As Boolean
    Private m_SchedulerObject As BSSchedulerObject
    Private m_JobName As String
    Private m_JobPath As String
    Private m_ScheduledBy As String
    Private m_RunAlertClicked As Boolean
    Private m_RunAlertParams As String

    Public Sub New(ByVal WebServiceURL As String, ByVal ReportId As Integer, ByVal Owner As String _
            , ByVal OwnerId As Integer, ByVal recCount As Integer _
            , ByVal JobName As String, ByVal JobPath As String _
            , ByVal ScheduledBy As String, ByVal SchedulerObject As BSSchedulerObject)

        MyBase.New()

        InitializeComponent()

        m_WebServiceURL = WebServiceURL
        ' Stays empty until Ping returns the separator used to split error replies.
        m_AppSeparator = ""
        m_Status = False
        m_ReportId = ReportId
        m_Owner = Owner
        m_OwnerId = OwnerId
        m_RecCount = recCount
        m_JobName = JobName
        m_JobPath = JobPath
        m_ScheduledBy = ScheduledBy
        m_SchedulerObject = SchedulerObject

        m_RunAlertClicked = False

    End Sub

    Private Sub AlertWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim strError As String

        'declare a web service object
        Dim BlueSkyService As NorteVo.LanreVex.LanreVexWebServices = Nothing

        Dim strPingRet As String = ""
        Dim ping As NorteVo.Parsers.Ping

        Dim ds As DataSet

        Dim dr As DataRow
        Dim UserName As String = ""
        Dim UserID As Integer

        Dim RoleName As String = ""
        Dim RoleID As Integer

        Try
            m_UnscheduledFlag = False
            m_Users = New ArrayList
            m_Roles = New ArrayList
            m_UserRoleHT = New Hashtable

            Me.Cursor = Cursors.WaitCursor

            'create a new instance of web services
            BlueSkyService = New NorteVo.LanreVex.LanreVexWebServices

            'get URL for the web services reference
            BlueSkyService.Url = m_WebServiceURL

            'set the TimeOut property
            BlueSkyService.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

            'run the ping web service to see if the server is available
            strPingRet = BlueSkyService.Ping(NorteVo.Globals.GenCert("Ping"))
            'initialize the ping parser object
            ping = New NorteVo.Parsers.Ping(strPingRet)
            'see what type of content was returned by the ping web service
            If ping.ReturnType = NorteVo.Parsers.ReturnTypes.Errors Then
                NorteVo.Globals.bsMessageBox("Server is currently not available", NorteVo.bsMsgBox.Buttons.OK, _
                        NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Ping")
                ' Close does not leave this method by itself, so it is left here before any
                ' further web service calls run.
                Me.Close()
                Exit Sub
            End If

            'get the AppSeparator value from the ping web service
            m_AppSeparator = ping.AppSeparator

            'call the web services to get the users
            ds = BlueSkyService.GetUsers(NorteVo.Globals.GenCert("GetUsers"))
            If Not ds Is Nothing Then
                If ds.Tables.Count = 1 Then
                    'look for the USERS table
                    If ds.Tables(0).TableName = "USERS" Then
                        'loop through the returned USERS table
                        For Each dr In ds.Tables(0).Rows
                            UserName = "" : UserID = -1
                            If Not IsDBNull(dr("USER_NAME")) Then UserName = dr("USER_NAME")
                            If Not IsDBNull(dr("USER_ID")) Then UserID = dr("USER_ID")
                            If Not UserName Is Nothing Then
                                If UserName.Trim <> "" Then
                                    ' The Available list is filled with users here directly.
                                    ' rdoUsersRoles starts on "Users", so its SelectedIndexChanged
                                    ' handler does not run on load.
                                    alAvailable.Items.Add(UserName)
                                    'add the user to the array list
                                    m_Users.Add(UserName)
                                    'add the user name as the key and user id as the value to the hash table
                                    m_UserRoleHT.Add(UserName, UserID)
                                End If
                            End If
                        Next
                    End If

                    'look for the ERRORS table
                    If ds.Tables(0).TableName = "ERRORS" Then
                        'read the first row of the returned ERRORS table
                        Try
                            If ds.Tables(0).Rows.Count > 0 Then

                                strError = ""
                                If Not IsDBNull(ds.Tables(0).Rows(0).Item(0)) Then strError = ds.Tables(0).Rows(0).Item(0)
                                If Not strError Is Nothing AndAlso strError.Trim <> "" Then
                                    Me.Cursor = Cursors.Default
                                    NorteVo.Globals.bsMessageBox(strError, NorteVo.bsMsgBox.Buttons.OK, _
                                            NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                                End If
                            End If
                        Catch exErrors As Exception
                            Me.Cursor = Cursors.Default
                        Finally
                            Me.Cursor = Cursors.Default
                            Me.Close()
                        End Try
                    End If

                    'look for empty dataset
                    If ds.Tables(0).TableName = "EMPTYDATASET" Then
                        Me.Cursor = Cursors.Default
                        NorteVo.Globals.bsMessageBox("No Users found.  Empty Dataset returned", _
                                NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                        Me.Close()
                    End If
                End If
            End If

            'call the web services to get the roles
            ds = BlueSkyService.GetRoles(NorteVo.Globals.GenCert("GetRoles"))
            If Not ds Is Nothing Then
                If ds.Tables.Count = 1 Then
                    'look for the ROLES table
                    If ds.Tables(0).TableName = "ROLES" Then
                        'loop through the returned ROLES table
                        For Each dr In ds.Tables(0).Rows
                            RoleName = "" : RoleID = -1
                            If Not IsDBNull(dr("ROLE_NAME")) Then RoleName = dr("ROLE_NAME")
                            If Not IsDBNull(dr("ROLE_ID")) Then RoleID = dr("ROLE_ID")
                            If Not RoleName Is Nothing Then
                                If RoleName.Trim <> "" Then
                                    'add the role to the array list
                                    m_Roles.Add(RoleName)
                                    'add the role name as the key and role id as the value to the hash table
                                    If Not m_UserRoleHT.ContainsKey(RoleName) Then m_UserRoleHT.Add(RoleName, RoleID)
                                End If
                            End If
                        Next
                    End If

                    'look for the ERRORS table
                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            'read the first row of the returned ERRORS table
                            If ds.Tables(0).Rows.Count > 0 Then

                                strError = ""
                                If Not IsDBNull(ds.Tables(0).Rows(0).Item(0)) Then strError = ds.Tables(0).Rows(0).Item(0)
                                If Not strError Is Nothing AndAlso strError.Trim <> "" Then
                                    Me.Cursor = Cursors.Default
                                    NorteVo.Globals.bsMessageBox(strError, NorteVo.bsMsgBox.Buttons.OK, _
                                            NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                                End If
                            End If
                        Catch exErrors As Exception
                            Me.Cursor = Cursors.Default
                        Finally
                            Me.Cursor = Cursors.Default
                            Me.Close()
                        End Try
                    End If

                    'look for empty dataset
                    If ds.Tables(0).TableName = "EMPTYDATASET" Then
                        Me.Cursor = Cursors.Default
                        NorteVo.Globals.bsMessageBox("No Users found.  Empty Dataset returned", _
                                NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                        Me.Close()
                    End If
                End If
            End If

            'initialize the controls
            txtAlertName.Text = ""
            txtAlertText.Text = ""
            ' Index 1 is "Medium". It is the default when no ALERT row or CATEGORY value comes
            ' back.
            cboSeverity.SelectedIndex = 1
            txtCategoryName.Text = ""
            chkEnabled.Checked = False
            chkEmailThisAlert.Checked = False
            chkShowOnStartPage.Checked = True
            slSelected.Items.Clear()

            'load the Alert record
            ds = Nothing
            ds = BlueSkyService.GetAlertRecord(m_ReportId, NorteVo.Globals.GenCert("GetAlertRecord"))
            If Not ds Is Nothing Then
                If ds.Tables.Count = 1 Then
                    'look for the ALERT table
                    If ds.Tables(0).TableName = "ALERT" Then
                        'loop through the returned data
                        For Each dr In ds.Tables(0).Rows
                            If Not IsDBNull(dr("ALERT_NAME")) Then txtAlertName.Text = dr("ALERT_NAME")
                            If Not IsDBNull(dr("ALERT_TEXT")) Then txtAlertText.Text = dr("ALERT_TEXT")
                            ' The CATEGORY column holds the severity index (0 Low to 3 Very High),
                            ' not the category name. It is saved back from
                            ' cboSeverity.SelectedIndex in btnOK_Click.
                            If Not IsDBNull(dr("CATEGORY")) Then cboSeverity.SelectedIndex = dr("CATEGORY")
                            If Not IsDBNull(dr("CATEGORY_NAME")) Then txtCategoryName.Text = dr("CATEGORY_NAME")
                            ' Only "Y" checks the box. Any other non-null value clears it.
                            If Not IsDBNull(dr("ENABLED")) Then chkEnabled.Checked = IIf(dr("ENABLED") = "Y", True, False)
                            If Not IsDBNull(dr("EMAIL_FLAG")) Then chkEmailThisAlert.Checked = IIf(dr("EMAIL_FLAG") = "Y", True, False)
                            If Not IsDBNull(dr("SHOW_ON_STARTPAGE")) Then chkShowOnStartPage.Checked = IIf(dr("SHOW_ON_STARTPAGE") = "Y", True, False)
                        Next
                    End If

                    'look for the ERRORS table
                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            'read the first row of the returned ERRORS table
                            If ds.Tables(0).Rows.Count > 0 Then

                                strError = ""
                                If Not IsDBNull(ds.Tables(0).Rows(0).Item(0)) Then strError = ds.Tables(0).Rows(0).Item(0)
                                If Not strError Is Nothing AndAlso strError.Trim <> "" Then
                                    Me.Cursor = Cursors.Default
                                    NorteVo.Globals.bsMessageBox(strError, NorteVo.bsMsgBox.Buttons.OK, _
                                            NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                                End If
                            End If
                        Catch exErrors As Exception
                            Me.Cursor = Cursors.Default
                        Finally
                            Me.Cursor = Cursors.Default
                            Me.Close()
                        End Try
                    End If

                    'look for empty dataset
                    If ds.Tables(0).TableName = "EMPTYDATASET" Then
                        'no rows found for this workbook
                    End If
                End If
            End If

            'load the user/roles the Alert is shared with in the ALERTSHARES table
            ds = Nothing
            ds = BlueSkyService.GetUserRolesSharedWithAlert(m_ReportId, NorteVo.Globals.GenCert("GetUserRolesSharedWithAlert"))
            If Not ds Is Nothing Then
                If ds.Tables.Count = 1 Then
                    'look for the ALERTSHARES table
                    If ds.Tables(0).TableName = "ALERTSHARES" Then
                        'loop through the returned data
                        For Each dr In ds.Tables(0).Rows
                            ' Shares are kept as names here. They are turned back into IDs only on
                            ' save, through m_UserRoleHT.
                            If Not IsDBNull(dr("USER_ROLE_NAME")) Then slSelected.Items.Add(dr("USER_ROLE_NAME"))
                        Next
                    End If

                    'look for the ERRORS table
                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            'read the first row of the returned ERRORS table
                            If ds.Tables(0).Rows.Count > 0 Then

                                strError = ""
                                If Not IsDBNull(ds.Tables(0).Rows(0).Item(0)) Then strError = ds.Tables(0).Rows(0).Item(0)
                                If Not strError Is Nothing AndAlso strError.Trim <> "" Then
                                    Me.Cursor = Cursors.Default
                                    NorteVo.Globals.bsMessageBox(strError, NorteVo.bsMsgBox.Buttons.OK, _
                                            NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                                End If
                            End If
                        Catch exErrors As Exception
                            Me.Cursor = Cursors.Default
                        Finally
                            Me.Cursor = Cursors.Default
                            Me.Close()
                        End Try
                    End If

                    'look for empty dataset
                    If ds.Tables(0).TableName = "EMPTYDATASET" Then
                        'no rows found for this workbook
                    End If
                End If
            End If

            'add the owner to the Selected list
            If slSelected.Items.Count = 0 Then slSelected.Items.Add(m_Owner)

            'set the values for the preview controls
            lblPreviewCategoryName.Text = txtCategoryName.Text
            ' Example: 1234567 shows as "1,234,567", and 0 shows as "0" because of the trailing
            ' "0".
            lblPreviewRecordCount.Text = Format(m_RecCount, "###,###,##0")
            lblPreviewText.Text = txtAlertText.Text
            ' The severity index doubles as the ImageList1 index. This works only while the combo
            ' items keep the order 0 to 3 with image indexes equal to their values.
            lblPreviewSeverity.Appearance.ImageIndex = cboSeverity.SelectedIndex

            'set the scheduler interface
            If Not SchedulerInt Is Nothing Then
                ' The job name, path and ScheduledBy are copied into both the interface and the
                ' scheduler object before LoadSchedule. The schedule is loaded only when both the
                ' wrapper and its SchedulerObj exist.
                SchedulerInt.JobName = m_JobName
                SchedulerInt.JobPath = m_JobPath
                SchedulerInt.ScheduledBy = m_ScheduledBy
                If Not m_SchedulerObject Is Nothing Then
                    If Not m_SchedulerObject.SchedulerObj Is Nothing Then
                        m_SchedulerObject.JobName = m_JobName
                        m_SchedulerObject.SchedulerObj.JobName = m_JobName
                        m_SchedulerObject.SchedulerObj.JobPath = m_JobPath
                        m_SchedulerObject.SchedulerObj.ScheduledBy = m_ScheduledBy
                        SchedulerInt.LoadSchedule(m_SchedulerObject.SchedulerObj)
                    End If
                End If
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, _
                    NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Me.Cursor = Cursors.Default
            ' The proxy is disposed on every path, including after a Close call above.
            If Not BlueSkyService Is Nothing Then : BlueSkyService.Dispose() : BlueSkyService = Nothing : End If
        End Try
    End Sub

    ''' <summary>
    ''' True only after a save that neither threw nor returned a displayed error, or after
    ''' Unschedule. Cancel and closing the window leave it False.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>
    ''' True when the user confirmed a run request on the Run tab.
    ''' </summary>
    Public ReadOnly Property RunAlertClicked() As Boolean
        Get
            Return m_RunAlertClicked
        End Get
    End Property

    ''' <summary>
    ''' Holds the text built in btnRunAlert_Click. It stays Nothing until a run is confirmed.
    ''' </summary>
    Public ReadOnly Property RunAlertParameters() As String
        Get
            Return m_RunAlertParams
        End Get
    End Property

    ''' <summary>
    ''' Names already in Selected are skipped, so repeated clicks add no duplicates. The last item
    ''' is selected even when nothing new was added.
    ''' </summary>
    Private Sub btnSelectOneR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectOneR.Click
        Dim i As Integer
        Dim lIndex As Integer
        Dim strTemp As String

        'loop through the items selected in the available listbox
        For i = 0 To alAvailable.SelectedIndices.Count - 1
            'get the string value from the available listbox
            strTemp = alAvailable.Items(alAvailable.SelectedIndices(i))

            'lindex finds the index for the item in case its already in the Selected listbox
            lIndex = slSelected.Items.IndexOf(strTemp)

            'if the item is not found in the Selected listbox (i.e. lindex = -1), then add it
            If lIndex = -1 Then slSelected.Items.Add(strTemp)
        Next

        'select the last item in the selected listbox
        slSelected.SelectedIndex = slSelected.Items.Count - 1
    End Sub

    ''' <summary>
    ''' This replaces Selected with whatever Available shows now, only users or only roles. The
    ''' owner may drop out here and is put back at save time.
    ''' </summary>
    Private Sub btnSelectAllR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAllR.Click
        Dim i As Integer

        'start fresh and clear out the Selected listbox
        slSelected.Items.Clear()

        'loop through the available listbox and add the items to the Selected listbox
        For i = 0 To alAvailable.Items.Count - 1
            'add the items to the Selected listbox
            slSelected.Items.Add(alAvailable.Items(i))
        Next
    End Sub

    Private Sub btnRemoveOneR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveOneR.Click
        Dim i As Integer
        ' The names are collected first and removed in a second pass, because removing inside the
        ' first loop would shift the remaining SelectedIndices. The array has one slot more than
        ' the selection count. The owner's slot is left unset, so the owner is never passed as a
        ' name to remove.
        Dim strTemp(slSelected.SelectedIndices.Count) As String

        'make sure that a line is selected
        If slSelected.SelectedIndex >= 0 Then
            'loop through the items selected
            For i = 0 To slSelected.SelectedIndices.Count - 1
                'keep the item unless it is the owner
                If slSelected.Items(slSelected.SelectedIndices(i)) <> m_Owner Then
                    strTemp(i) = slSelected.Items(slSelected.SelectedIndices(i))
                End If
            Next

            'loop through the items selected and remove the items from the Selected listbox using string array
            For i = 0 To slSelected.SelectedIndices.Count - 1
                'remove the items from the Selected listbox
                slSelected.Items.Remove(strTemp(i))
            Next

            'select the last item in the selected listbox
            If slSelected.Items.Count > 0 Then slSelected.SelectedIndex = slSelected.Items.Count - 1
        End If
    End Sub

    ''' <summary>
    ''' Unlike "Select all", this keeps the owner in the list.
    ''' </summary>
    Private Sub btnRemoveAllR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAllR.Click
        'just clear out the Selected listbox
        slSelected.Items.Clear()
        'add the owner back to the Selected List
        slSelected.Items.Add(m_Owner)
        'select the first item in the selected listbox
        If slSelected.Items.Count > 0 Then slSelected.SelectedIndex = 0
    End Sub

    Private Sub alAvailable_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles alAvailable.DoubleClick
        btnSelectOneR_Click(sender, e)
    End Sub

    Private Sub slSelected_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles slSelected.DoubleClick
        ' The owner cannot be removed by double-click. btnRemoveOneR_Click also skips the owner
        ' when several rows are selected.
        If slSelected.SelectedItem <> m_Owner Then
            btnRemoveOneR_Click(sender, e)
        End If
    End Sub

    Private Sub rdoUsersRoles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoUsersRoles.SelectedIndexChanged
        ' Index 1 is the "Roles" item. Any other index reloads users.
        If rdoUsersRoles.SelectedIndex = 1 Then
            LoadRolesIntoAvailable()
        Else
            LoadUsersIntoAvailable()
        End If
    End Sub

    Private Sub LoadRolesIntoAvailable()
        Dim strRole As String
        'remove any remaining rows
        alAvailable.Items.Clear()
        'add rows into the available listbox
        If Not m_Roles Is Nothing Then
            For Each strRole In m_Roles
                If strRole Is Nothing Then
                    'do nothing
                Else
                    If strRole.Trim = "" Then
                        'do nothing
                    Else
                        ' PUBLIC is left out of Available only when roles are listed. The compare
                        ' is on the trimmed name and is exact.
                        If strRole.Trim = "PUBLIC" Then
                            'dont add public
                        Else
                            alAvailable.Items.Add(strRole)
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub LoadUsersIntoAvailable()
        Dim strUser As String
        'remove any remaining rows
        alAvailable.Items.Clear()
        'add rows into the available listbox
        If Not m_Users Is Nothing Then
            For Each strUser In m_Users
                If strUser Is Nothing Then
                    'do nothing
                Else
                    If strUser.Trim = "" Then
                        'do nothing
                    Else
                        alAvailable.Items.Add(strUser)
                    End If
                End If
            Next
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim blnError As Boolean = False
        'declare a web service object
        Dim BlueSkyService As NorteVo.LanreVex.LanreVexWebServices = Nothing
        Dim UserOrRole As String = ""
        Dim i As Integer = -1
        Dim OwnerFlag As Boolean = False
        Dim Ret As String = ""
        Dim ReturnParams() As String

        'make sure the Alert Name is entered
        If chkEnabled.Checked Then

            If txtAlertName.Text.Trim = "" Then
                NorteVo.Globals.bsMessageBox("Please enter an Alert Name", NorteVo.bsMsgBox.Buttons.OK, _
                        NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Validation")
                Exit Sub
            End If

            'make sure the Text field is entered
            If txtAlertText.Text.Trim = "" Then
                NorteVo.Globals.bsMessageBox("Please enter the Alert Text", NorteVo.bsMsgBox.Buttons.OK, _
                        NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Validation")
                Exit Sub
            End If

            'make sure the Category Name is entered
            If txtCategoryName.Text.Trim = "" Then
                NorteVo.Globals.bsMessageBox("Please enter or select a Category", NorteVo.bsMsgBox.Buttons.OK, _
                        NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Validation")
                Exit Sub
            End If

            'make sure show on start page or e-mail this alert is checked
            If chkShowOnStartPage.Checked = False And chkEmailThisAlert.Checked = False Then
                NorteVo.Globals.bsMessageBox("Both ""Show on Start Page"" and ""Email this Alert"" cannot be " & _
                        "unchecked, otherwise it won't show up anywhere...", NorteVo.bsMsgBox.Buttons.OK, _
                        NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Validation")
                Exit Sub
            End If
        End If

        Try
            Me.Cursor = Cursors.WaitCursor

            'create a new instance of web services
            BlueSkyService = New NorteVo.LanreVex.LanreVexWebServices

            'get URL for the web services reference
            BlueSkyService.Url = m_WebServiceURL

            'set the TimeOut property
            BlueSkyService.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

            'save the Alert properties
            BlueSkyService.SaveAlert(m_ReportId, txtAlertName.Text, txtAlertText.Text _
                    , IIf(chkEmailThisAlert.Checked = True, "Y", "N") _
                    , IIf(chkShowOnStartPage.Checked = True, "Y", "N") _
                    , IIf(chkEnabled.Checked = True, "Y", "N") _
                    , cboSeverity.SelectedIndex, txtCategoryName.Text _
                    , NorteVo.Globals.GenCert("SaveAlert"))

            'loop through the listbox that contains the users / roles that the Alert will be shared with
            'if the owner is selected in the list, set the owner flag to True
            'this will be used to make sure the owner is added to the array list and saved in the ALERTSHARES table
            For Each UserOrRole In slSelected.Items
                If UserOrRole = m_Owner Then
                    OwnerFlag = True
                    Exit For
                End If
            Next
            'check the owner flag, if False then add the owner to slSelected
            If OwnerFlag = False Then slSelected.Items.Add(m_Owner)
            'dim an array list that will contain the id of the users/roles that the alert will be shared with
            Dim arUserOrRoleIDs As New ArrayList
            'loop through the listbox that contains the users / roles that the Alert will be shared with
            For Each UserOrRole In slSelected.Items
                'set the value for i to the user id for the user / role that is selected, if not set to -1
                i = -1
                'if the user role is found in the hash table
                'then add the value from the userrolehashtable to the array list
                If Not m_UserRoleHT(UserOrRole) Is Nothing Then
                    i = m_UserRoleHT(UserOrRole)
                    arUserOrRoleIDs.Add(i)
                End If
            Next

            Ret = BlueSkyService.SetAlertSharesForUsers(m_ReportId, arUserOrRoleIDs.ToArray _
                    , NorteVo.Globals.GenCert("SetAlertSharesForUsers"))
            If Ret Is Nothing Then Ret = "[OK]"
            ' A reply of Nothing counts as success. An "[ERROR]" reply is split on the separator
            ' from Ping. The text alone is shown when exactly two non-empty parts remain, the
            ' marker and the text. Any other "[ERROR]" shape shows the whole reply.
            If Ret.StartsWith("[ERROR]") Then
                ReturnParams = Ret.Split(New String() {m_AppSeparator}, StringSplitOptions.RemoveEmptyEntries)
                If Not ReturnParams Is Nothing Then
                    If ReturnParams.GetUpperBound(0) = 1 Then
                        NorteVo.Globals.bsMessageBox(ReturnParams(1), NorteVo.bsMsgBox.Buttons.OK, _
                                NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                        ' The Finally block still runs and disposes the proxy. m_Status stays
                        ' False and the dialog stays open, so the user can retry.
                        Exit Sub
                    End If
                End If
                NorteVo.Globals.bsMessageBox(Ret, NorteVo.bsMsgBox.Buttons.OK, _
                        NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            blnError = True
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, _
                    NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Me.Cursor = Cursors.Default
            If Not BlueSkyService Is Nothing Then : BlueSkyService.Dispose() : BlueSkyService = Nothing : End If
        End Try

        If blnError Then Exit Sub

        ' Reached only when no exception was caught.
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' KeyUp covers typing. LostFocus catches changes made without a key, such as a mouse paste.
    ''' </summary>
    Private Sub txtAlertText_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAlertText.KeyUp
        lblPreviewText.Text = txtAlertText.Text
    End Sub

    Private Sub txtAlertText_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlertText.LostFocus
        lblPreviewText.Text = txtAlertText.Text
    End Sub

    Private Sub cboSeverity_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSeverity.SelectedIndexChanged
        lblPreviewSeverity.Appearance.ImageIndex = cboSeverity.SelectedIndex
    End Sub

    Private Sub txtCategoryName_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCategoryName.KeyUp
        lblPreviewCategoryName.Text = txtCategoryName.Text
    End Sub

    Private Sub txtCategoryName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCategoryName.LostFocus
        lblPreviewCategoryName.Text = txtCategoryName.Text
    End Sub

    ''' <summary>
    ''' The button is hidden in the designer. When shown, it only refreshes the category preview.
    ''' </summary>
    Private Sub btnCategoryNameEllipse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCategoryNameEllipse.Click
        lblPreviewCategoryName.Text = txtCategoryName.Text
    End Sub


    Private Sub XtraTabControl1_SelectedPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs) Handles XtraTabControl1.SelectedPageChanged
        ' The Schedule page is recognised by its tab text. Renaming the tpScheduler caption hides
        ' these buttons for good.
        If e.Page.Text = "Schedule" Then
            btnUnSchedule.Visible = True
            btnRefreshSchedule.Visible = True
        Else
            btnUnSchedule.Visible = False
            btnRefreshSchedule.Visible = False
        End If
    End Sub

    Private Sub btnUnSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnSchedule.Click
        Dim result As NorteVo.bsMsgBox.ReturnValues


        result = NorteVo.Globals.bsMessageBox("Remove scheduler entries for this Alert?", _
                NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Question, "Unschedule")
        If result = NorteVo.bsMsgBox.ReturnValues.Yes Then
            Me.SchedulerInt.ClearSchedulerInterface()
            ' The dialog closes with Status True without calling SaveAlert or
            ' SetAlertSharesForUsers, so unsaved edits on other tabs are dropped.
            m_UnscheduledFlag = True
            m_Status = True
            Me.Close()
        End If
    End Sub

    Private Sub btnRefreshSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshSchedule.Click

        ' Any exception from building the schedule string is ignored and the dialog is left as it
        ' was.
        Try
            SchedulerInt.BuildStringSchedule()

        Catch ex As Exception

        End Try

    End Sub

    Private Sub btnRunAlert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRunAlert.Click
        Dim crtn As String = ControlChars.CrLf

        ' Answering Yes withdraws the earlier request. If the next confirmation is then declined,
        ' the flag stays False and no run is requested.
        If m_RunAlertClicked = True Then
            If NorteVo.Globals.bsMessageBox("This Alert has already been submitted to the server" _
                    & crtn & crtn _
                    & "Would you like to unsubmit it and try again with different settings?", _
                    NorteVo.bsMsgBox.Buttons.YesNo, _
                    NorteVo.bsMsgBox.MsgBoxStyle.Question, "Validation") = _
                    NorteVo.bsMsgBox.ReturnValues.Yes Then
                m_RunAlertClicked = False
            Else
                Exit Sub
            End If
        End If

        If Me.rdoWhoToRunAlertFor.SelectedIndex = 0 Then
            If NorteVo.Globals.bsMessageBox("Run this Alert for just you?", _
                    NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Question, "Run Alert?") _
                    = NorteVo.bsMsgBox.ReturnValues.Yes Then
                m_RunAlertClicked = True
                ' Example: ReportId 42 and OwnerId 7 give "42 7 TRACE" for just the owner. The
                ' other branch gives "42 TRACE" for everyone shared.
                m_RunAlertParams = m_ReportId.ToString & " " & m_OwnerId.ToString & " TRACE"
            End If
        Else
            If NorteVo.Globals.bsMessageBox("Run this Alert for you, and everyone you have shared it with?", _
                    NorteVo.bsMsgBox.Buttons.YesNo, NorteVo.bsMsgBox.MsgBoxStyle.Question, "Run Alert?") _
                    = NorteVo.bsMsgBox.ReturnValues.Yes Then
                m_RunAlertClicked = True
                m_RunAlertParams = m_ReportId.ToString & " TRACE"
            End If
        End If

        ' This form only records the request in RunAlertClicked and RunAlertParameters. The caller
        ' reads them after the dialog closes.
        If m_RunAlertClicked Then
            NorteVo.Globals.bsMessageBox("The Alert has been placed on the BlueSky Server process queue", _
                    NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Information")
        End If

    End Sub
End Class
