''' <summary>
''' Lets the user choose which users and roles a report's alert is shared with, then sends that
''' choice to a web service. On load it pings the service to learn the response separator and
''' fetches users and roles into name lists and one name-to-id Hashtable. It then fills the selected
''' list with the report's current shares, or with the owner alone. Buttons and double-clicks move
''' names between the available and selected lists, and the owner is put back wherever the list
''' would lose it. OK turns the selected names into ids through the Hashtable and posts them; Status
''' reports whether that save went through.
''' </summary>
Public Class BlueSkyOlapShares
    ''' <summary>
    ''' False until OK saves without an error response or exception; read by the caller through
    ''' Status.
    ''' </summary>
    Private m_Status As Boolean
    Private m_WebServiceURL As String
    ''' <summary>
    ''' Taken from the ping reply in Load and used by btnOK_Click to split "[ERROR]" responses, so
    ''' OK depends on Load having reached the ping.
    ''' </summary>
    Private m_AppSeparator As String

    ''' <summary>
    ''' Report whose shares are read in Load and written in btnOK_Click.
    ''' </summary>
    Private m_ReportId As Integer

    ''' <summary>
    ''' Name kept in the selected list by the remove handlers and re-added by OK, so the owner is
    ''' always among the ids sent.
    ''' </summary>
    Private m_Owner As String
    Private m_OwnerId As Integer
    ''' <summary>
    ''' Full user and role name lists, kept so the available list can be rebuilt when the radio
    ''' choice switches between users and roles.
    ''' </summary>
    Private m_Users As ArrayList
    Private m_Roles As ArrayList
    ''' <summary>
    ''' Maps both user and role names to their ids; btnOK_Click uses it to turn selected names into
    ''' the ids it sends.
    ''' </summary>
    Private m_UserRoleHT As Hashtable

    ''' <summary>
    ''' Only stores its arguments; no service is contacted until the form's Load event. Status
    ''' starts False, so closing the form any way but a successful OK reports False.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal ReportId As Integer, ByVal Owner As String, ByVal OwnerId As Integer)
        InitializeComponent()
        m_WebServiceURL = WebServiceURL
        m_AppSeparator = ""
        m_Status = False
        m_ReportId = ReportId
        m_Owner = Owner
        m_OwnerId = OwnerId
    End Sub

    ''' <summary>
    ''' Runs four service calls in order: ping, users, roles, then current shares. One Try covers
    ''' them all, so any exception shows its message and skips the remaining steps. Finally restores
    ''' the cursor and disposes the proxy, even after the Exit Sub paths.
    ''' </summary>
    Private Sub BlueSkyOlapShares_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As DataSet
        Dim dr As DataRow
        Dim ErrMsg As String
        Dim bsWS As LanreVex.LanreVexWebServices = Nothing
        Dim pingRet As NorteVo.Parsers.Ping
        Dim Response As String = ""
        Dim u As Integer = 0
        Dim userName As String = ""

        Dim r As Integer = 0
        Dim roleName As String = ""

        ErrMsg = ""
        Try
            ' Recreated on each load, so the name-to-id table starts empty and user names can be
            ' added without clashing with earlier data.
            m_Users = New ArrayList
            m_Roles = New ArrayList
            m_UserRoleHT = New Hashtable
            'Get all system Users
            Me.Cursor = Cursors.WaitCursor
            bsWS = New LanreVex.LanreVexWebServices
            bsWS.Url = m_WebServiceURL
            bsWS.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

            ' Ping comes first; a bsException result closes the form before any data is requested.
            Response = bsWS.Ping(NorteVo.Globals.GenCert("Ping"))
            pingRet = New NorteVo.Parsers.Ping(Response)
            If pingRet.ReturnType = NorteVo.Parsers.ReturnTypes.bsException Then
                Call NorteVo.Globals.bsMessageBox("Server is currently not available", NorteVo.bsMsgBox.Buttons.OK_Only, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Ping")
                Me.Close()
                Exit Sub
            End If
            m_AppSeparator = pingRet.AppSeparator
            ' Each reply carries one table, and its name decides the case: USERS holds data,
            ' ERRORS holds a message in its first cell, and EMPTYDATASET means nothing was found.
            ds = bsWS.GetUsers(NorteVo.Globals.GenCert("GetUsers"))
            If Not ds Is Nothing Then
                If ds.Tables.Count = 1 Then
                    If ds.Tables(0).TableName = "USERS" Then
                        For Each dr In ds.Tables(0).Rows()
                            userName = ""
                            ' A null USER_ID leaves -1, so the name is still listed and maps to
                            ' -1.
                            u = -1
                            If Not IsDBNull(dr("USER_NAME")) Then
                                userName = CStr(dr("USER_NAME"))
                            End If
                            If Not IsDBNull(dr("USER_ID")) Then
                                u = CInt(dr("USER_ID"))
                            End If
                            ' Blank or null names are skipped entirely, so their ids are never
                            ' stored.
                            If userName IsNot Nothing AndAlso userName.Trim <> "" Then
                                ' Users go straight into the available list, which starts out
                                ' showing users; roles appear there only through the radio choice.
                                alAvailable.Items.Add(userName)
                                m_Users.Add(userName)
                                ' Users and roles share one Hashtable keyed by name. A duplicate
                                ' user name makes Add throw, and the outer Catch then skips the
                                ' remaining loading steps.
                                m_UserRoleHT.Add(userName, u)
                            End If
                        Next
                    End If
                    ' Shows the first cell's message if it is not blank, closes the form and
                    ' leaves Load, so roles and shares are never requested.
                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            If ds.Tables(0).Rows.Count > 0 Then
                                ErrMsg = ""
                                If IsDBNull(ds.Tables(0).Rows(0).Item(0)) = False Then
                                    ErrMsg = CStr(ds.Tables(0).Rows(0).Item(0))
                                    If ErrMsg IsNot Nothing AndAlso ErrMsg.Trim <> "" Then
                                        Me.Cursor = Cursors.Default
                                        Call NorteVo.Globals.bsMessageBox(ErrMsg, NorteVo.bsMsgBox.Buttons.OK_Only, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                        Finally
                            Me.Cursor = Cursors.Default
                            Me.Close()
                        End Try
                        Exit Sub
                    End If
                    ' No users at all: tells the user and closes the form.
                    If ds.Tables(0).TableName = "EMPTYDATASET" Then
                        'When connections come empty, stop connecting
                        Me.Cursor = Cursors.Default
                        Call NorteVo.Globals.bsMessageBox("No Users found.  Empty Dataset returned", NorteVo.bsMsgBox.Buttons.OK_Only, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                        Me.Close()
                    End If
                End If
            End If
            'Get all system GetRoles
            ds = bsWS.GetRoles(NorteVo.Globals.GenCert("GetRoles"))
            If Not ds Is Nothing Then
                If ds.Tables.Count = 1 Then
                    If ds.Tables(0).TableName = "ROLES" Then
                        For Each dr In ds.Tables(0).Rows()
                            roleName = ""
                            ' A null ROLE_ID leaves -1 as the stored id.
                            r = -1
                            If Not IsDBNull(dr("ROLE_NAME")) Then
                                roleName = CStr(dr("ROLE_NAME"))
                            End If
                            If Not IsDBNull(dr("ROLE_ID")) Then
                                r = CInt(dr("ROLE_ID"))
                            End If
                            If roleName IsNot Nothing AndAlso roleName.Trim <> "" Then
                                m_Roles.Add(roleName)
                                ' Same shared table as for users, so a role named like a user
                                ' keeps the user's id there.
                                If Not m_UserRoleHT.ContainsKey(roleName) Then m_UserRoleHT.Add(roleName, r)

                            End If

                        Next
                    End If
                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            If ds.Tables(0).Rows.Count > 0 Then
                                ErrMsg = ""
                                If IsDBNull(ds.Tables(0).Rows(0).Item(0)) = False Then
                                    ErrMsg = CStr(ds.Tables(0).Rows(0).Item(0))
                                    If ErrMsg IsNot Nothing AndAlso ErrMsg.Trim <> "" Then
                                        Me.Cursor = Cursors.Default
                                        Call NorteVo.Globals.bsMessageBox(ErrMsg, NorteVo.bsMsgBox.Buttons.OK_Only, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                        Finally
                            Me.Cursor = Cursors.Default
                            Me.Close()
                        End Try
                    End If
                    If ds.Tables(0).TableName = "EMPTYDATASET" Then
                        'When connections come empty, stop connecting
                        Me.Cursor = Cursors.Default
                        Call NorteVo.Globals.bsMessageBox("No Users found.  Empty Dataset returned", NorteVo.bsMsgBox.Buttons.OK_Only, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                        Me.Close()
                    End If
                End If
            End If

            'Get the users / roles currently shared with.  Get these for the selected object only
            slSelected.Items.Clear()
            ds = Nothing
            ' Names are listed as the service returns them; a name missing from m_UserRoleHT stays
            ' visible but is dropped when OK builds the id list.
            ds = bsWS.GetUserRolesSharedWithAlert(m_ReportId, NorteVo.Globals.GenCert("GetUserRolesSharedWithAlert"))
            If Not ds Is Nothing Then
                If ds.Tables.Count = 1 Then
                    If ds.Tables(0).TableName = "ALERTSHARES" Then
                        For Each dr In ds.Tables(0).Rows()
                            If Not IsDBNull(dr("USER_ROLE_NAME")) Then
                                slSelected.Items.Add(dr("USER_ROLE_NAME"))
                            End If
                        Next
                    End If
                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            If ds.Tables(0).Rows.Count > 0 Then
                                ErrMsg = ""
                                If IsDBNull(ds.Tables(0).Rows(0).Item(0)) = False Then
                                    ErrMsg = CStr(ds.Tables(0).Rows(0).Item(0))
                                    If ErrMsg IsNot Nothing AndAlso ErrMsg.Trim <> "" Then
                                        Me.Cursor = Cursors.Default
                                        Call NorteVo.Globals.bsMessageBox(ErrMsg, NorteVo.bsMsgBox.Buttons.OK_Only, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                        Finally
                            Me.Cursor = Cursors.Default
                            Me.Close()
                        End Try
                    End If
                    ' An empty result adds nothing here, so the owner default below applies.
                    If ds.Tables(0).TableName = "EMPTYDATASET" Then

                    End If
                End If
            End If
            ' With no current shares, the owner alone is shown as selected.
            If slSelected.Items.Count = 0 Then
                slSelected.Items.Add(m_Owner)
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Call NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK_Only, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Me.Cursor = Cursors.Default

            If bsWS IsNot Nothing Then
                bsWS.Dispose()
                bsWS = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Meant to be read by the caller after the form closes.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>
    ''' Copies each highlighted available name that is not already selected. For example, with
    ''' selected {Owner, B}, highlighting B and C gives {Owner, B, C}. If nothing is highlighted,
    ''' only the selection below changes.
    ''' </summary>
    Private Sub btnSelectOneR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectOneR.Click
        Dim idx As Integer
        Dim nm As String
        For idx = 0 To alAvailable.SelectedIndices.Count - 1
            nm = CStr(alAvailable.Items(alAvailable.SelectedIndices(idx)))
            ' If the item is not in the selected list, add it
            If slSelected.Items.IndexOf(nm) = -1 Then slSelected.Items.Add(nm)
        Next
        ' Highlights the last entry; with an empty list this is -1, which clears the selection.
        slSelected.SelectedIndex = slSelected.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Replaces the selected list with whatever the available list shows now, users or roles. The
    ''' owner drops out unless it is listed there, and OK adds it back.
    ''' </summary>
    Private Sub btnSelectAllR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAllR.Click
        Dim idx As Integer
        slSelected.Items.Clear()
        For idx = 0 To alAvailable.Items.Count - 1
            slSelected.Items.Add(alAvailable.Items(idx))
        Next
    End Sub
    ''' <summary>
    ''' Acts only when something is highlighted. It first records the highlighted names other than
    ''' the owner, then removes them by name, so the owner entry is kept.
    ''' </summary>
    Private Sub btnRemoveOneR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveOneR.Click
        Dim idx As Integer
        If slSelected.SelectedIndex >= 0 Then
            ' Can't remove from within a collection loop so make an array
            Dim items(slSelected.SelectedIndices.Count) As String
            For idx = 0 To slSelected.SelectedIndices.Count - 1
                If slSelected.Items(slSelected.SelectedIndices(idx)) <> m_Owner Then
                    items(idx) = CStr(slSelected.Items(slSelected.SelectedIndices(idx)))
                End If
            Next idx
            For idx = 0 To slSelected.SelectedIndices.Count - 1
                ' Now the items can be removed
                slSelected.Items.Remove(items(idx))
            Next
            ' Highlights the new last entry, if any remain.
            If slSelected.Items.Count > 0 Then
                slSelected.SelectedIndex = slSelected.Items.Count - 1
            End If
        End If
    End Sub


    ''' <summary>
    ''' Leaves the owner as the only selected entry and highlights it.
    ''' </summary>
    Private Sub btnRemoveAllR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveAllR.Click
        slSelected.Items.Clear()
        slSelected.Items.Add(m_Owner)
        If slSelected.Items.Count > 0 Then
            slSelected.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking an available name works like the select-one button.
    ''' </summary>
    Private Sub alAvailable_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles alAvailable.DoubleClick
        btnSelectOneR_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Double-clicking the owner does nothing. Other names go through the remove-one handler, which
    ''' removes every highlighted name, not just the clicked one.
    ''' </summary>
    Private Sub slSelected_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles slSelected.DoubleClick
        If slSelected.SelectedItem <> m_Owner Then
            btnRemoveOneR_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Index 1 shows roles and any other index shows users. Only the available list is rebuilt, so
    ''' users and roles can be mixed in the selected list.
    ''' </summary>
    Private Sub rdoUsersRoles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoUsersRoles.SelectedIndexChanged
        If rdoUsersRoles.SelectedIndex = 1 Then
            LoadRolesIntoAvailable()
        Else
            LoadUsersIntoAvailable()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the available list from m_Roles, leaving out blank names and the role whose trimmed
    ''' name is "PUBLIC".
    ''' </summary>
    Private Sub LoadRolesIntoAvailable()
        alAvailable.Items.Clear()
        If m_Roles IsNot Nothing Then
            For Each roleName As String In m_Roles
                If roleName IsNot Nothing AndAlso roleName.Trim <> "" _
                        AndAlso roleName.Trim <> "PUBLIC" Then
                    alAvailable.Items.Add(roleName)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the available list from m_Users, leaving out blank names.
    ''' </summary>
    Private Sub LoadUsersIntoAvailable()
        alAvailable.Items.Clear()
        If m_Users IsNot Nothing Then
            For Each userName As String In m_Users
                If userName IsNot Nothing AndAlso userName.Trim <> "" Then
                    alAvailable.Items.Add(userName)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the owner is selected and maps each selected name to its id. It then replaces the
    ''' report's alert shares with that id set. An error response or exception keeps the form open
    ''' with Status False.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim bsWS As LanreVex.LanreVexWebServices = Nothing
        Dim ErrFlag As Boolean = False
        Dim UserRole As String = ""
        Dim uid As Integer = -1
        Dim isOwnerThere As Boolean = False
        Dim Response As String = ""
        Dim ResponseArray() As String
        Dim delim As String() = New String() {m_AppSeparator}

        Try
            Me.Cursor = Cursors.WaitCursor

            bsWS = New LanreVex.LanreVexWebServices
            bsWS.Url = m_WebServiceURL
            bsWS.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

            'Check if owner is one of the items in listbox
            For Each UserRole In slSelected.Items
                If UserRole = m_Owner Then
                    isOwnerThere = True
                    Exit For
                End If
            Next

            If Not isOwnerThere Then
                ' Added to the visible list too, so the owner shows as selected if the form stays
                ' open after an error.
                slSelected.Items.Add(m_Owner)
            End If

            ' Ids follow the list order. For example, with Owner→5 and Sales→12 in the table,
            ' selected {Owner, Sales} sends {5, 12}. A name without an entry is left out, while an
            ' entry stored as -1 is sent as -1.
            Dim alUserRoleIds As New ArrayList
            For Each UserRole In slSelected.Items
                uid = -1
                ' The Hashtable indexer returns Nothing for an absent key instead of throwing,
                ' which makes this test the lookup guard.
                If Not m_UserRoleHT(UserRole) Is Nothing Then
                    uid = CInt(m_UserRoleHT(UserRole))
                    alUserRoleIds.Add(uid)
                End If
            Next

            Response = bsWS.SetAlertSharesForUsers(m_ReportId, alUserRoleIds.ToArray, NorteVo.Globals.GenCert("SetAlertSharesForUsers"))
            ' No response at all counts as success.
            If Response Is Nothing Then
                Response = "[OK]"
            End If
            ' An error response shows its message and leaves before m_Status is set, so the form
            ' stays open. Finally still disposes the proxy.
            If Response.StartsWith("[ERROR]") Then
                ResponseArray = Response.Split(delim, 2, StringSplitOptions.RemoveEmptyEntries)
                ' The message part is shown when the split gives two parts. For example,
                ' "[ERROR]" + separator + "Denied" gives {"[ERROR]", "Denied"}. Any other shape
                ' shows the whole response.
                If ResponseArray IsNot Nothing AndAlso ResponseArray.GetUpperBound(0) = 1 Then
                    Call NorteVo.Globals.bsMessageBox(ResponseArray(1), NorteVo.bsMsgBox.Buttons.OK_Only, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                Else
                    Call NorteVo.Globals.bsMessageBox(Response, NorteVo.bsMsgBox.Buttons.OK_Only, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
                End If
                Exit Sub
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' Stops the success steps after the Try, so an exception also leaves the form open
            ' with Status False.
            ErrFlag = True
            Call NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK_Only, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Me.Cursor = Cursors.Default
            If bsWS IsNot Nothing Then
                bsWS.Dispose()
                bsWS = Nothing
            End If
        End Try
        If ErrFlag = True Then Exit Sub
        ' Reached only when the response was not an error and nothing threw.
        m_Status = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without saving and reports False through Status.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

End Class
