''' <summary>
''' A dialog that lets the user choose which roles are assigned to one world, query or performance
''' book, and saves the choice through a web service. On load it pings the server. It then fills the
''' left list with every role and builds a name-to-id table, and fills the right list with the roles
''' the object already has. The move buttons shift names between the lists, and removal always keeps
''' ADMINISTRATOR on the right. OK maps the right-hand names back to ids through the table and sends
''' them to the matching set call. When that call reports no error, it sets Status and the
''' selected-role properties, which the caller reads after the dialog closes.
''' </summary>
Public Class RoleAssignment
    ''' <summary>
    ''' The value chosen here decides which pair of get and set web calls the dialog makes for the
    ''' object id.
    ''' </summary>
    Public Enum ObjectTypes
        World = 0
        Query = 1
        PerformanceBook = 2
    End Enum
    '*************************************** Private members ****************************************
    Private m_SelectedRoleIds As ArrayList
    Private m_SelectedRoleNames As ArrayList
    Private m_WebServiceURL As String
    Private m_AppSeparator As String
    ''' <summary>
    ''' Maps each role name to its role id, built from the full role list on load. btnOK_Click uses
    ''' it to turn the names shown in the lists back into ids, and a name missing from it is dropped
    ''' there.
    ''' </summary>
    Private m_AvailRolesHT As Hashtable

    Private m_ObjectID As Integer
    Private m_ObjectType As ObjectTypes
    ''' <summary>
    ''' Becomes True only after the set call came back without an error message; Cancel and every
    ''' failure path leave it False.
    ''' </summary>
    Private m_Status As Boolean

    '*************************************** Constructor ********************************************
    Public Sub New(ByVal WebServiceURL As String, ByVal ObjectId As Integer, ByVal ObjectType As ObjectTypes)
        InitializeComponent()

        m_WebServiceURL = WebServiceURL
        m_AppSeparator = ""
        m_ObjectID = ObjectId
        m_ObjectType = ObjectType

        ' Created here as well as on load so btnOK_Click never finds it Nothing, even when load
        ' leaves early at the ping check.
        m_AvailRolesHT = New Hashtable()
        m_Status = False
    End Sub

    '*************************************** Form Methods ******************************************
    Private Sub RoleAssignment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dr As DataRow
        Dim ds As DataSet
        Dim ErrorMsg As String = ""
        Dim ret As String = ""

        Dim lRoleId As Integer = 0
        Dim sRoleName As String = ""
        Dim theErrorMsg As String = ""
        Try
            Cursor = Cursors.WaitCursor
            ' Each handler builds its own proxy and must set Url and Timeout before the first
            ' call.
            Dim dws As New LanreVex.LanreVexWebServices()
            dws.Url = m_WebServiceURL
            dws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
            ' Every web call passes a certificate from GenCert made with that call's own method
            ' name.
            ret = dws.Ping(NorteVo.Globals.GenCert("Ping"))
            Dim p As New NorteVo.Parsers.Ping(ret)
            If p.ReturnType = NorteVo.Parsers.ReturnTypes.AppServerIsNotAvailable Then
                NorteVo.Globals.bsMessageBox("Server is currently not available", NorteVo.bsMsgBox.Buttons.MB_OK, NorteVo.bsMsgBox.MsgBoxStyle.INFORMATION, "Ping")
                ' Close does not leave this handler, so it is left explicitly after the
                ' message.
                Me.Close()
                Exit Sub
            End If
            m_AppSeparator = p.AppSeparator

            ' Rebuilt on every load so roles from an earlier load do not linger.
            m_AvailRolesHT = New Hashtable()
            ' The reply is read as one table whose name gives its kind: ROLES carries data, ERRORS
            ' carries a message in its first cell, and EMPTYDATASET means nothing was found. A
            ' reply with any other table count is skipped silently.
            ds = dws.GetRoles(NorteVo.Globals.GenCert("GetRoles"))
            If Not ds Is Nothing Then
                If ds.Tables.Count = 1 Then
                    If ds.Tables(0).TableName = "ROLES" Then
                        For Each dr In ds.Tables(0).Rows
                            ' A null id becomes -1 and a null name an empty string. Such a row
                            ' still enters the table, but blank names never reach the list.
                            lRoleId = -1
                            sRoleName = ""
                            If Not IsDBNull(dr("ROLE_ID")) Then lRoleId = CType(dr("ROLE_ID"), Integer)
                            If Not IsDBNull(dr("ROLE_NAME")) Then sRoleName = CType(dr("ROLE_NAME"), String)
                            ' Only the first id for a name is kept. For example, rows (3, SALES)
                            ' then (7, SALES) leave SALES mapped to 3, while both rows still add
                            ' SALES to the left list.
                            If m_AvailRolesHT(sRoleName) Is Nothing Then
                                m_AvailRolesHT.Add(sRoleName, lRoleId)
                            End If
                            If Not sRoleName Is Nothing AndAlso Not sRoleName.Trim() = "" Then
                                Me.alRoles.Items.Add(sRoleName)
                            End If
                        Next dr
                    End If
                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            If ds.Tables(0).Rows.Count > 0 Then
                                theErrorMsg = ""
                                If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                                    theErrorMsg = CType(ds.Tables(0).Rows(0)(0), String)
                                    If Not theErrorMsg Is Nothing AndAlso Not theErrorMsg.Trim = "" Then
                                        Me.Cursor = Cursors.Default
                                        NorteVo.Globals.bsMessageBox(theErrorMsg, NorteVo.bsMsgBox.Buttons.MB_OK, NorteVo.bsMsgBox.MsgBoxStyle.CRITICAL, "Error")
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            Me.Cursor = Cursors.Default
                        Finally
                            ' The Finally closes the form whether or not the error message could
                            ' be shown.
                            Me.Cursor = Cursors.Default
                            Me.Close()
                        End Try
                    End If
                    If ds.Tables(0).TableName = "EMPTYDATASET" Then
                        Me.Cursor = Cursors.Default
                        NorteVo.Globals.bsMessageBox("No Roles found.  Empty Dataset returned", NorteVo.bsMsgBox.Buttons.MB_OK, NorteVo.bsMsgBox.MsgBoxStyle.CRITICAL, "Error")
                        Me.Close()
                    End If
                End If
            End If

            ' This step reads the roles already assigned to the object. If m_ObjectType matches no
            ' case, ds still holds the full-role reply above, and that reply fills the right list
            ' instead.
            Select Case m_ObjectType
                Case ObjectTypes.World
                    ds = dws.GetRolesForWorld(m_ObjectID, NorteVo.Globals.GenCert("GetRolesForWorld"))
                    Exit Select
                Case ObjectTypes.Query
                    ds = dws.GetRolesForQuery(m_ObjectID, NorteVo.Globals.GenCert("GetRolesForQuery"))
                    Exit Select
                Case ObjectTypes.PerformanceBook
                    ds = dws.GetRolesForPerformanceBook(m_ObjectID, NorteVo.Globals.GenCert("GetRolesForPerformanceBook"))
                    Exit Select
            End Select
            If Not ds Is Nothing Then
                If ds.Tables.Count = 1 Then
                    If ds.Tables(0).TableName = "ROLES" Then
                        For Each dr In ds.Tables(0).Rows
                            lRoleId = -1
                            sRoleName = ""
                            If Not IsDBNull(dr("ROLE_ID")) Then lRoleId = CType(dr("ROLE_ID"), Integer)
                            If Not IsDBNull(dr("ROLE_NAME")) Then sRoleName = CType(dr("ROLE_NAME"), String)
                            If Not sRoleName Is Nothing AndAlso Not sRoleName.Trim() = "" Then
                                ' These names are not checked against m_AvailRolesHT. A name
                                ' absent from it stays visible, but OK leaves it out of the ids it
                                ' sends.
                                Me.slRoles.Items.Add(sRoleName)
                            End If
                        Next dr
                    End If
                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            If ds.Tables(0).Rows.Count > 0 Then
                                ErrorMsg = ""
                                If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                                    ErrorMsg = CType(ds.Tables(0).Rows(0)(0), String)
                                    If Not ErrorMsg Is Nothing AndAlso Not ErrorMsg.Trim = "" Then
                                        Me.Cursor = Cursors.Default
                                        NorteVo.Globals.bsMessageBox(ErrorMsg, NorteVo.bsMsgBox.Buttons.MB_OK, NorteVo.bsMsgBox.MsgBoxStyle.CRITICAL, "Error")
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                        Finally
                            Me.Cursor = Cursors.Default
                            Me.Close()
                        End Try
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception during loading, including a failed ping or a network timeout, ends
            ' here as a message and leaves the form open with whatever lists were filled.
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.MB_OK, NorteVo.bsMsgBox.MsgBoxStyle.CRITICAL, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Public ReadOnly Property SelectedRoleIds() As ArrayList
        Get
            ' Holds the ids sent by the last successful OK and is Nothing before that, so read it
            ' only when Status is True.
            Return m_SelectedRoleIds
        End Get
    End Property

    Public ReadOnly Property SelectedRoleNames() As ArrayList
        Get
            Return m_SelectedRoleNames
        End Get
    End Property

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    '*************************************** Control Event Methods *********************************
    Private Sub btnSelectOneR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectOneR.Click
        Dim icnt As Integer = 0
        Dim idx As Integer = 0
        Dim tempr As String

        ' Only left-hand names not already on the right are added, so the right list never gains a
        ' duplicate through this button.
        For icnt = 0 To Me.alRoles.SelectedIndices.Count - 1
            tempr = CStr(Me.alRoles.Items(Me.alRoles.SelectedIndices(icnt)))
            idx = Me.slRoles.Items.IndexOf(tempr)
            If idx = -1 Then
                Me.slRoles.Items.Add(tempr)
            End If
        Next icnt
        ' With an empty right list this sets SelectedIndex to -1, which simply clears the
        ' selection.
        Me.slRoles.SelectedIndex = slRoles.Items.Count - 1
    End Sub
    Private Sub btnSelectAllR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectAllR.Click
        ' Clearing first keeps the copy free of duplicates, so the right list ends as an exact
        ' copy of the left list in the same order.
        Me.slRoles.Items.Clear()
        Dim icnt As Integer = 0
        For icnt = 0 To Me.alRoles.Items.Count - 1
            Me.slRoles.Items.Add(Me.alRoles.Items(icnt))
        Next icnt
    End Sub
    Private Sub btnRemoveOneR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveOneR.Click
        If Me.slRoles.SelectedIndex >= 0 Then
            Dim icnt As Integer = 0
            ' Names are copied out before any removal because removing items shifts
            ' SelectedIndices, and reading it while removing would skip or misread entries.
            Dim selectedRoles(Me.slRoles.SelectedIndices.Count) As String
            For icnt = 0 To Me.slRoles.SelectedIndices.Count - 1
                selectedRoles(icnt) = CStr(Me.slRoles.Items(Me.slRoles.SelectedIndices(icnt)))
            Next icnt
            For icnt = 0 To Me.slRoles.SelectedIndices.Count - 1
                ' ADMINISTRATOR is never removed by this button, even when it is selected.
                If Not selectedRoles(icnt) = "ADMINISTRATOR" Then Me.slRoles.Items.Remove(selectedRoles(icnt))
            Next icnt

            If Me.slRoles.Items.Count > 0 Then
                Me.slRoles.SelectedIndex = Me.slRoles.Items.Count - 1
            End If
        End If
    End Sub
    Private Sub btnRemoveAllR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveAllR.Click
        Me.slRoles.Items.Clear()
        ' Remove-all still leaves ADMINISTRATOR on the right, added even when the left list holds
        ' no such role.
        Me.slRoles.Items.Add("ADMINISTRATOR")
        If Me.slRoles.Items.Count > 0 Then
            Me.slRoles.SelectedIndex = 0
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim ErrorMsg As String = ""
        Dim ds As DataSet = Nothing
        Dim ret As String = ""

        Dim arr() As Object
        Dim RoleId As Integer = 0
        Dim RoleName As String = ""
        Dim nCounts As Integer = 0
        Dim boolError As Boolean = False
        Try
            Cursor = Cursors.WaitCursor

            Dim dws As New LanreVex.LanreVexWebServices()
            dws.Url = m_WebServiceURL
            dws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
            ' Ids are packed from slot 0 in the order of the right-hand list.
            ReDim arr(Me.slRoles.Items.Count - 1)
            nCounts = 0
            ' Fresh lists on each click, so entries from an earlier failed attempt do not carry
            ' over.
            m_SelectedRoleIds = New ArrayList()
            m_SelectedRoleNames = New ArrayList()
            For Each RoleName In Me.slRoles.Items
                ' Only names found in the table become ids, so both selected lists can end shorter
                ' than the right-hand list.
                If Not m_AvailRolesHT(RoleName) Is Nothing Then
                    RoleId = CType(m_AvailRolesHT(RoleName), Integer)
                    arr(nCounts) = RoleId
                    nCounts = nCounts + 1
                    m_SelectedRoleIds.Add(RoleId)
                    m_SelectedRoleNames.Add(RoleName)
                End If
            Next

            Select Case m_ObjectType
                Case ObjectTypes.World
                    ds = dws.SetWorldRoles(m_ObjectID, arr, NorteVo.Globals.GenCert("SetWorldRoles"))
                    Exit Select
                Case ObjectTypes.Query
                    ds = dws.SetQueryRoles(m_ObjectID, arr, NorteVo.Globals.GenCert("SetQueryRoles"))
                    Exit Select
                Case ObjectTypes.PerformanceBook
                    ds = dws.SetPerformanceBookRoles(m_ObjectID, arr, NorteVo.Globals.GenCert("SetPerformanceBookRoles"))
                    Exit Select
            End Select
            ' Any exception from here on is caught below and shown as a message. The dialog then stays
            ' open and Status stays False.
            If ds.Tables(0).TableName = "ERRORS" Then
                Try
                    If ds.Tables(0).Rows.Count > 0 Then
                        ErrorMsg = ""
                        If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                            ErrorMsg = CType(ds.Tables(0).Rows(0)(0), String)
                            If Not ErrorMsg Is Nothing AndAlso Not ErrorMsg.Trim = "" Then
                                Me.Cursor = Cursors.Default
                                boolError = True
                                NorteVo.Globals.bsMessageBox(ErrorMsg, NorteVo.bsMsgBox.Buttons.MB_OK, NorteVo.bsMsgBox.MsgBoxStyle.CRITICAL, "Error")
                            End If
                        End If
                    End If
                Catch ex As Exception
                    Me.Cursor = Cursors.Default
                    boolError = True
                    NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.MB_OK, NorteVo.bsMsgBox.MsgBoxStyle.CRITICAL, "Error")
                Finally
                    Me.Cursor = Cursors.Default
                End Try
            End If
            If Not dws Is Nothing Then
                ' The proxy is disposed before the result decides whether the dialog closes.
                dws.Dispose()
                dws = Nothing
            End If
            If boolError Then
                ' After an error the dialog stays open with Status False, so the user can change
                ' the roles and press OK again.
                Exit Sub
            End If
            ' Status is set before Close so the caller sees True once the dialog has gone.
            m_Status = True
            Me.Close()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.MB_OK, NorteVo.bsMsgBox.MsgBoxStyle.CRITICAL, "Error")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Cancel leaves the selected-role lists as the last OK left them, so the caller must check
        ' Status before reading them.
        m_Status = False
        Me.Close()
    End Sub

End Class
