' Shows a dialog where the owner of a shared object picks the users and roles that may use it,
' saves that list through the web service, and can email the people newly added. On load it pings
' the service to get the separator used in error replies, fills the user and role lists and the
' name-to-id tables, and reads the object's current share list into the selected list, keeping a
' copy as the original selections. The OK handler turns the selected names into ids through the
' combined table and calls the set method for the object type. Then, for every type except widget
' sets, SendSharedWithEmails gathers addresses only for names that were not in the original
' selections. The constructors only store their arguments, so all service work waits until the
' form loads, and Status is True only after OK finishes without a flagged error.
Imports System.Data.OleDb
Imports BrasaZa
Imports NorteVo


''' <summary>
''' The form keeps all of its state in the fields below, which Load fills and the button handlers
''' read, so the handlers only make sense after Load has run.
''' </summary>
Public Class ShareObjectForm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Set to True only at the end of a successful OK; the constructors and Cancel set it to False,
    ''' and callers read it through Status after the dialog closes.
    ''' </summary>
    Dim m_Status As Boolean
    ''' <summary>
    ''' Assigned to the Url of each service proxy that Load and OK create; no proxy lives longer
    ''' than one handler.
    ''' </summary>
    Dim m_WebServiceURL As String
    ''' <summary>
    ''' Empty until Load reads it from the ping reply; OK uses it as the delimiter when it splits an
    ''' "[ERROR]" reply.
    ''' </summary>
    Dim m_AppSeparator As String
    ''' <summary>
    ''' Passed to every get-shares and set-shares call, and to the recent-workbook call in
    ''' SendSharedWithEmails.
    ''' </summary>
    Dim m_ObjectId As Integer
    ''' <summary>
    ''' Name that stays in the selected list: Load adds it when no shares come back, Remove All and
    ''' OK add it back, and single removal skips it; it is also named as the sharer in the email
    ''' body.
    ''' </summary>
    Dim m_Owner As String
    Dim m_OwnerId As Integer
    ''' <summary>
    ''' Users and roles in the order the service returned them, duplicates included; the radio
    ''' handler refills the available list from these.
    ''' </summary>
    Dim m_Users As ArrayList
    Dim m_Roles As ArrayList
    ''' <summary>
    ''' Maps each user or role name to its id for OK; the first name seen wins, and since users load
    ''' first, a role with the same name as a user keeps the user's id here.
    ''' </summary>
    Dim m_UserRoleHT As Hashtable
    ''' <summary>
    ''' Separate user and role tables let SendSharedWithEmails choose between GetUserById and
    ''' GetUsersInRole for a name.
    ''' </summary>
    Dim m_UsersHT As Hashtable
    Dim m_RolesHT As Hashtable
    ''' <summary>
    ''' Names that were selected when Load finished, each stored as both key and value; names found
    ''' here get no notification email.
    ''' </summary>
    Dim m_OrigSelections As Hashtable

    ''' <summary>
    ''' Decides the header text, which share list Load reads, which set method OK calls and whether
    ''' emails are offered.
    ''' </summary>
    Dim m_ObjectType As SharedObjectTypes
    Dim m_ObjectName As String
    Dim m_ApplicationName As String
    ''' <summary>
    ''' Only the third constructor sets this; when it is not blank, the email body gets a folder
    ''' line.
    ''' </summary>
    Dim m_RelativePath As String

    ''' <summary>
    ''' Each member has its own get-shares and set-shares call pair on the service; WidgetSet also
    ''' changes the wording from Share to Publish and skips emails.
    ''' </summary>
    Enum SharedObjectTypes
        Workbook
        ExcelAddInDataset
        Application
        Editor
        Dashboard
        WidgetSet
    End Enum

    ''' <summary>
    ''' Raised in Load's Finally, so listeners hear it after success, after an error and after a
    ''' failed ping that closes the form.
    ''' </summary>
    Public Event DoneLoading()

    ''' <summary>
    ''' Stores the arguments only; application name and path stay empty, so an Application-type
    ''' lookup sends an empty application name.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal ObjectId As Integer, ByVal ObjectName As String, ByVal Owner As String, ByVal OwnerId As Integer, ByVal ObjectType As SharedObjectTypes)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_WebServiceURL = WebServiceURL
        m_AppSeparator = ""
        m_Status = False
        m_ObjectId = ObjectId
        m_Owner = Owner
        m_OwnerId = OwnerId
        m_ObjectType = ObjectType
        m_ObjectName = ObjectName
        m_ApplicationName = ""
        m_RelativePath = ""
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Adds the application name, which Load passes to the Application-type share lookup.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal ObjectId As Integer, ByVal ObjectName As String, ByVal Owner As String, ByVal OwnerId As Integer, ByVal ObjectType As SharedObjectTypes, ByVal ApplicationName As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_WebServiceURL = WebServiceURL
        m_AppSeparator = ""
        m_Status = False
        m_ObjectId = ObjectId
        m_Owner = Owner
        m_OwnerId = OwnerId
        m_ObjectType = ObjectType
        m_ObjectName = ObjectName
        m_ApplicationName = ApplicationName
        m_RelativePath = ""
        ' Add any initialization after the InitializeComponent() call.

    End Sub


    ''' <summary>
    ''' Adds the folder path that SendSharedWithEmails puts into the email body.
    ''' </summary>
    Public Sub New(ByVal WebServiceURL As String, ByVal ObjectId As Integer, ByVal ObjectName As String, ByVal Owner As String, ByVal OwnerId As Integer, ByVal ObjectType As SharedObjectTypes, ByVal ApplicationName As String, ByVal ObjectPath As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        m_WebServiceURL = WebServiceURL
        m_AppSeparator = ""
        m_Status = False
        m_ObjectId = ObjectId
        m_Owner = Owner
        m_OwnerId = OwnerId
        m_ObjectType = ObjectType
        m_ObjectName = ObjectName
        m_ApplicationName = ApplicationName
        m_RelativePath = ObjectPath
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Load runs the service calls in a fixed order: ping, users, roles, then the current shares
    ''' for this object type, and finally snapshots the selection; a single proxy serves every call
    ''' and is disposed in the Finally.
    ''' </summary>
    Private Sub ShareObjectForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim ds As DataSet
        Dim dr As DataRow

        Dim ErrMessage As String = ""
        Dim UserId As Integer
        Dim UserName As String
        Dim RoleId As Integer
        Dim RoleName As String
        Dim res As String
        Dim ws As LanreVex.LanreVexWebServices = Nothing

        ' Locals start at neutral values; each row loop resets name and id again so a null column
        ' never carries over a value from the row before.
        UserId = 0
        UserName = ""
        ErrMessage = ""
        RoleName = ""
        RoleId = 0
        res = ""
        Try
            ' Fresh collections are created on each load so the lists and tables never keep names
            ' from an earlier load.
            m_Users = New ArrayList
            m_Roles = New ArrayList
            m_UserRoleHT = New Hashtable
            m_UsersHT = New Hashtable
            m_RolesHT = New Hashtable
            m_OrigSelections = New Hashtable
            Me.Cursor = Cursors.WaitCursor

            ' Proxy settings come from the constructor URL and the shared timeout, and every call
            ' carries a cert built from the call's name.
            ws = New LanreVex.LanreVexWebServices
            ws.Url = m_WebServiceURL
            ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
            ' The ping must succeed before anything else; on an error reply the form closes and
            ' Exit Sub still passes through the Finally, which disposes the proxy and raises
            ' DoneLoading.
            res = ws.Ping(NorteVo.Globals.GenCert("Ping"))
            Dim oPing As New NorteVo.Parsers.Ping(res)
            If oPing.ReturnType = NorteVo.Parsers.ReturnTypes.Errors Then
                NorteVo.Globals.bsMessageBox("Server is currently not available", , bsMsgBox.MsgBoxStyle.Critical, "Ping")
                Me.Close()
                Exit Sub
            End If

            ' The separator from the ping is stored for OK, which needs it to split error replies
            ' from the set calls.
            m_AppSeparator = oPing.AppSeparator

            ' A null name is turned into an empty string so the Trim test below cannot fail; an
            ' empty name gives the plain title "Share".
            If m_ObjectName Is Nothing Then m_ObjectName = ""

            If m_ObjectName.Trim <> "" Then
                Me.Text = "Share:  " & m_ObjectName
            Else
                Me.Text = "Share"
            End If
            ' Only the header labels change per type; WidgetSet also replaces the window title set
            ' just above with "Publish".
            Select Case m_ObjectType
                Case SharedObjectTypes.Workbook
                    lblHeader1.Text = "Share Workbook"
                    lblHeader2.Text = "Share your workbook with other users in the BlueSky system"
                    lblDescription.Text = "Select the Users / Roles you would like to share this Workbook with"

                Case SharedObjectTypes.ExcelAddInDataset
                    lblHeader1.Text = "Share Query"
                    lblHeader2.Text = "Share your query with other users in the BlueSky system"
                    lblDescription.Text = "Select the Users / Roles you would like to share this Query with"

                Case SharedObjectTypes.Application
                    lblHeader1.Text = "Share Application Document"
                    lblHeader2.Text = "Share your application document with other users in the BlueSky system"
                    lblDescription.Text = "Select the Users / Roles you would like to share this document with"

                Case SharedObjectTypes.Editor
                    lblHeader1.Text = "Share Editor"
                    lblHeader2.Text = "Share this Editor with other users in the BlueSky system"
                    lblDescription.Text = "Select the Users / Roles you would like to share this Editor with"
                Case SharedObjectTypes.Dashboard
                    lblHeader1.Text = "Share Dashboard"
                    lblHeader2.Text = "Share this Dashboard with other users in the BlueSky system"
                    lblDescription.Text = "Select the Users / Roles you would like to share this Dashboard with"

                Case SharedObjectTypes.WidgetSet
                    lblHeader1.Text = "Publish Widget Set"
                    lblHeader2.Text = "Publish this Widget Set to other users in the BlueSky system"
                    lblDescription.Text = "Select the Users / Roles you would like to publish this Widget Set to"
                    Me.Text = "Publish"
            End Select

            ' Each reply is expected to hold exactly one table, and its name tells the kind of
            ' reply: the data table, ERRORS or EMPTYDATASET; replies with any other table count
            ' are ignored.
            ds = ws.GetUsers(NorteVo.Globals.GenCert("GetUsers"))
            If Not ds Is Nothing AndAlso ds.Tables.Count = 1 Then
                If ds.Tables(0).TableName = "USERS" Then
                    Try
                        For Each dr In ds.Tables(0).Rows
                            UserName = ""
                            ' A null USER_ID gives id -1, and that -1 is stored in the tables and
                            ' later sent by OK.
                            UserId = -1
                            If Not IsDBNull(dr("USER_NAME")) Then UserName = dr("USER_NAME")
                            If Not IsDBNull(dr("USER_ID")) Then UserId = dr("USER_ID")

                            ' Users with a blank name are skipped; only users go into the
                            ' available list here, so the dialog opens showing users. Two rows
                            ' named ann with ids 5 and 9 put ann into the list twice, while both
                            ' tables keep 5.
                            If Not UserName Is Nothing AndAlso UserName.Trim <> "" Then
                                alAvailable.Items.Add(UserName)
                                m_Users.Add(UserName)
                                If m_UserRoleHT(UserName) Is Nothing Then
                                    m_UserRoleHT.Add(UserName, UserId)
                                End If
                                If m_UsersHT(UserName) Is Nothing Then
                                    m_UsersHT.Add(UserName, UserId)
                                End If
                            End If
                        Next
                    Finally            'Need try finally for dispose
                    End Try
                End If
                ' On an ERRORS reply the first cell of the first row is shown if it is not blank,
                ' and the Finally closes the form whether or not a message was shown or reading
                ' the cell threw.
                If ds.Tables(0).TableName = "ERRORS" Then
                    Try
                        If ds.Tables(0).Rows.Count > 0 Then
                            ErrMessage = ""
                            If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                                ErrMessage = ds.Tables(0).Rows(0)(0)
                                If Not ErrMessage Is Nothing AndAlso ErrMessage.Trim <> "" Then
                                    Me.Cursor = Cursors.Default
                                    NorteVo.Globals.bsMessageBox(ErrMessage, , , "Error")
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
                ' An EMPTYDATASET reply shows a fixed message and closes the form.
                If ds.Tables(0).TableName = "EMPTYDATASET" Then
                    Me.Cursor = Cursors.Default
                    NorteVo.Globals.bsMessageBox("No Users found.  Empty Dataset returned", , , "Error")
                    Me.Close()
                End If
            End If

            ' Roles are read the same way as users but are not shown yet; they go into the
            ' available list only when the radio group switches to index 1.
            ds = ws.GetRoles(NorteVo.Globals.GenCert("GetRoles"))
            If Not ds Is Nothing AndAlso ds.Tables.Count = 1 Then
                If ds.Tables(0).TableName = "ROLES" Then
                    Try
                        For Each dr In ds.Tables(0).Rows
                            RoleName = ""
                            RoleId = -1
                            If Not IsDBNull(dr("ROLE_NAME")) Then RoleName = dr("ROLE_NAME")
                            If Not IsDBNull(dr("ROLE_ID")) Then RoleId = dr("ROLE_ID")

                            If Not RoleName Is Nothing AndAlso RoleName.Trim <> "" Then
                                m_Roles.Add(RoleName)
                                ' A role joins the combined table only if no user or role already
                                ' has that name, so a clash keeps the id that was seen first.
                                If m_UserRoleHT(RoleName) Is Nothing Then
                                    m_UserRoleHT.Add(RoleName, RoleId)
                                End If
                                If m_RolesHT(RoleName) Is Nothing Then
                                    m_RolesHT.Add(RoleName, RoleId)
                                End If
                            End If
                        Next
                    Finally            'Need try finally for dispose
                    End Try
                End If
                If ds.Tables(0).TableName = "ERRORS" Then
                    Try
                        If ds.Tables(0).Rows.Count > 0 Then
                            ErrMessage = ""
                            If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                                ErrMessage = ds.Tables(0).Rows(0)(0)
                                If Not ErrMessage Is Nothing AndAlso ErrMessage.Trim <> "" Then
                                    Me.Cursor = Cursors.Default
                                    NorteVo.Globals.bsMessageBox(ErrMessage, , , "Error")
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
                ' The same fixed message and close as for users, here for an empty role reply.
                If ds.Tables(0).TableName = "EMPTYDATASET" Then
                    Me.Cursor = Cursors.Default
                    NorteVo.Globals.bsMessageBox("No Users found.  Empty Dataset returned", , , "Error")
                    Me.Close()
                End If
            End If

            ' Cleared so the selected list holds exactly the current shares of this object.
            slSelected.Items.Clear()

            ' Each object type has its own lookup and expects its own table name; the matching
            ' USER_ROLE_NAME values go straight into the selected list, and EMPTYDATASET leaves it
            ' empty.
            If m_ObjectType = SharedObjectTypes.Workbook Then
                ds = Nothing
                ds = ws.GetUserRolesSharedWithAlert(m_ObjectId, NorteVo.Globals.GenCert("GetUserRolesSharedWithAlert"))
                If Not ds Is Nothing AndAlso ds.Tables.Count = 1 Then
                    If ds.Tables(0).TableName = "ALERTSHARES" Then
                        Try
                            For Each dr In ds.Tables(0).Rows
                                If Not IsDBNull(dr("USER_ROLE_NAME")) Then
                                    slSelected.Items.Add(dr("USER_ROLE_NAME"))
                                End If
                            Next
                        Finally            'Need try finally for dispose
                        End Try
                    End If
                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            If ds.Tables(0).Rows.Count > 0 Then
                                ErrMessage = ""
                                If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                                    ErrMessage = ds.Tables(0).Rows(0)(0)
                                    If Not ErrMessage Is Nothing AndAlso ErrMessage.Trim <> "" Then
                                        Me.Cursor = Cursors.Default
                                        NorteVo.Globals.bsMessageBox(ErrMessage, , , "Error")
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
                        'Do nothing
                    End If
                End If
            End If

            ' Same pattern for queries, using the dataset share lookup and the DATASETSHARES
            ' table.
            If m_ObjectType = SharedObjectTypes.ExcelAddInDataset Then
                ds = Nothing
                ds = ws.GetUserRolesSharedWithDataset(m_ObjectId, NorteVo.Globals.GenCert("GetUserRolesSharedWithDataset"))
                If Not ds Is Nothing AndAlso ds.Tables.Count = 1 Then
                    If ds.Tables(0).TableName = "DATASETSHARES" Then
                        Try
                            For Each dr In ds.Tables(0).Rows
                                If Not IsDBNull(dr("USER_ROLE_NAME")) Then
                                    slSelected.Items.Add(dr("USER_ROLE_NAME"))
                                End If
                            Next
                        Finally            'Need try finally for dispose
                        End Try
                    End If
                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            If ds.Tables(0).Rows.Count > 0 Then
                                ErrMessage = ""
                                If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                                    ErrMessage = ds.Tables(0).Rows(0)(0)
                                    If Not ErrMessage Is Nothing AndAlso ErrMessage.Trim <> "" Then
                                        Me.Cursor = Cursors.Default
                                        NorteVo.Globals.bsMessageBox(ErrMessage, , , "Error")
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
                        'Do nothing
                    End If
                End If
            End If

            ' Same pattern for application documents, using the APPLICATIONDOCSHARES table.
            If m_ObjectType = SharedObjectTypes.Application Then
                ds = Nothing
                ' Only this lookup also takes the application name, so it depends on the
                ' constructor that received it.
                ds = ws.GetUserRolesSharedWithApplicationDoc(m_ObjectId, m_ApplicationName, NorteVo.Globals.GenCert("GetUserRolesSharedWithApplicationDoc"))
                If Not ds Is Nothing AndAlso ds.Tables.Count = 1 Then
                    If ds.Tables(0).TableName = "APPLICATIONDOCSHARES" Then
                        Try
                            For Each dr In ds.Tables(0).Rows
                                If Not IsDBNull(dr("USER_ROLE_NAME")) Then
                                    slSelected.Items.Add(dr("USER_ROLE_NAME"))
                                End If
                            Next
                        Finally            'Need try catch for dispose
                        End Try
                    End If
                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            If ds.Tables(0).Rows.Count > 0 Then
                                ErrMessage = ""
                                If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                                    ErrMessage = ds.Tables(0).Rows(0)(0)
                                    If Not ErrMessage Is Nothing AndAlso ErrMessage.Trim <> "" Then
                                        Me.Cursor = Cursors.Default
                                        NorteVo.Globals.bsMessageBox(ErrMessage, , , "Error")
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
                        'Do nothing
                    End If
                End If
            End If
            ' Same pattern for editors, using the EDITORSHARES table.
            If m_ObjectType = SharedObjectTypes.Editor Then
                ds = Nothing
                ds = ws.GetUserRolesSharedWithEditor(m_ObjectId, NorteVo.Globals.GenCert("GetUserRolesSharedWithEditor"))
                If Not ds Is Nothing AndAlso ds.Tables.Count = 1 Then
                    If ds.Tables(0).TableName = "EDITORSHARES" Then
                        Try
                            For Each dr In ds.Tables(0).Rows
                                If Not IsDBNull(dr("USER_ROLE_NAME")) Then
                                    slSelected.Items.Add(dr("USER_ROLE_NAME"))
                                End If
                            Next
                        Finally            'Need try catch for dispose
                        End Try
                    End If
                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            If ds.Tables(0).Rows.Count > 0 Then
                                ErrMessage = ""
                                If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                                    ErrMessage = ds.Tables(0).Rows(0)(0)
                                    If Not ErrMessage Is Nothing AndAlso ErrMessage.Trim <> "" Then
                                        Me.Cursor = Cursors.Default
                                        NorteVo.Globals.bsMessageBox(ErrMessage, , , "Error")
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
                        'Do nothing
                    End If
                End If
            End If

            ' Same pattern for dashboards, using the DASHBOARDSHARES table.
            If m_ObjectType = SharedObjectTypes.Dashboard Then
                ds = Nothing
                ds = ws.GetUserRolesSharedWithDashboard(m_ObjectId, NorteVo.Globals.GenCert("GetUserRolesSharedWithDashboard"))
                If Not ds Is Nothing AndAlso ds.Tables.Count = 1 Then
                    If ds.Tables(0).TableName = "DASHBOARDSHARES" Then
                        Try
                            For Each dr In ds.Tables(0).Rows
                                If Not IsDBNull(dr("USER_ROLE_NAME")) Then
                                    slSelected.Items.Add(dr("USER_ROLE_NAME"))
                                End If
                            Next
                        Finally            'Need try catch for dispose
                        End Try
                    End If
                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            If ds.Tables(0).Rows.Count > 0 Then
                                ErrMessage = ""
                                If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                                    ErrMessage = ds.Tables(0).Rows(0)(0)
                                    If Not ErrMessage Is Nothing AndAlso ErrMessage.Trim <> "" Then
                                        Me.Cursor = Cursors.Default
                                        NorteVo.Globals.bsMessageBox(ErrMessage, , , "Error")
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
                        'Do nothing
                    End If
                End If
            End If
            ' Same pattern for widget sets, using the WIDGETSHARES table.
            If m_ObjectType = SharedObjectTypes.WidgetSet Then
                ds = Nothing
                ds = ws.GetUserRolesSharedWithWidget(m_ObjectId, NorteVo.Globals.GenCert("GetUserRolesSharedWithWidget"))
                If Not ds Is Nothing AndAlso ds.Tables.Count = 1 Then
                    If ds.Tables(0).TableName = "WIDGETSHARES" Then
                        Try
                            For Each dr In ds.Tables(0).Rows
                                If Not IsDBNull(dr("USER_ROLE_NAME")) Then
                                    slSelected.Items.Add(dr("USER_ROLE_NAME"))
                                End If
                            Next
                        Finally            'Need try catch for dispose
                        End Try
                    End If
                    If ds.Tables(0).TableName = "ERRORS" Then
                        Try
                            If ds.Tables(0).Rows.Count > 0 Then
                                ErrMessage = ""
                                If Not IsDBNull(ds.Tables(0).Rows(0)(0)) Then
                                    ErrMessage = ds.Tables(0).Rows(0)(0)
                                    If Not ErrMessage Is Nothing AndAlso ErrMessage.Trim <> "" Then
                                        Me.Cursor = Cursors.Default
                                        NorteVo.Globals.bsMessageBox(ErrMessage, , , "Error")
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
                        'Do nothing
                    End If
                End If
            End If

            ' An object with no shares starts with just its owner selected, so the owner is always
            ' in the list when the dialog appears.
            If slSelected.Items.Count = 0 Then slSelected.Items.Add(m_Owner)

            Dim s As String
            ' Snapshot of what was selected at load; the Nothing check skips a name that appears
            ' twice, because Hashtable.Add would throw on a duplicate key.
            For Each s In slSelected.Items
                If m_OrigSelections(s) Is Nothing Then m_OrigSelections.Add(s, s)
            Next

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")

        Finally
            ' Runs on every path, including Exit Sub after a failed ping: the cursor is restored,
            ' the proxy is disposed and DoneLoading fires.
            Me.Cursor = Cursors.Default
            If Not ws Is Nothing Then
                ws.Dispose()
                ws = Nothing
            End If
            RaiseEvent DoneLoading()
        End Try
    End Sub

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>
    ''' Read only by Load's Application lookup, so a value set after the form has loaded changes
    ''' nothing.
    ''' </summary>
    Public Property ApplicationName() As String
        Get
            Return m_ApplicationName
        End Get
        Set(ByVal Value As String)
            m_ApplicationName = Value
        End Set
    End Property

    ''' <summary>
    ''' Copies each highlighted available item that is not yet selected. With ann and bob
    ''' highlighted and ann already selected, only bob is added, and the last item in the list
    ''' becomes the selection.
    ''' </summary>
    Private Sub btnSelectOneR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectOneR.Click
        Dim i, j As Integer
        Dim SelectedItem As String
        For i = 0 To alAvailable.SelectedIndices.Count - 1
            SelectedItem = alAvailable.Items(alAvailable.SelectedIndices(i))
            j = slSelected.Items.IndexOf(SelectedItem)
            If j = -1 Then
                slSelected.Items.Add(SelectedItem)
            End If
        Next
        slSelected.SelectedIndex = slSelected.Items.Count - 1
    End Sub

    ''' <summary>
    ''' Replaces the whole selected list with the available list as it is shown now, users or roles;
    ''' the owner stays only if it is in that list, and OK adds it back if it is not.
    ''' </summary>
    Private Sub btnSelectAllR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelectAllR.Click
        slSelected.Items.Clear()
        Dim i As Integer
        For i = 0 To alAvailable.Items.Count - 1
            slSelected.Items.Add(alAvailable.Items(i))
        Next
    End Sub

    ''' <summary>
    ''' Names are gathered into an array first and removed in a second loop, because removing items
    ''' while going through SelectedIndices would shift the indices still to be read; owner entries
    ''' stay Nothing and are not gathered.
    ''' </summary>
    Private Sub btnRemoveOneR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveOneR.Click
        If slSelected.SelectedIndex >= 0 Then
            Dim i As Integer
            Dim a(slSelected.SelectedIndices.Count) As String
            For i = 0 To slSelected.SelectedIndices.Count - 1
                If slSelected.Items(slSelected.SelectedIndices(i)) <> m_Owner Then
                    a(i) = slSelected.Items(slSelected.SelectedIndices(i))
                End If
            Next
            For i = 0 To slSelected.SelectedIndices.Count - 1
                slSelected.Items.Remove(a(i))
            Next
            If slSelected.Items.Count > 0 Then
                slSelected.SelectedIndex = slSelected.Items.Count - 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaves only the owner and selects it, so the list is never empty after Remove All.
    ''' </summary>
    Private Sub btnRemoveAllR_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRemoveAllR.Click
        slSelected.Items.Clear()
        slSelected.Items.Add(m_Owner)
        If slSelected.Items.Count > 0 Then
            slSelected.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking an available item works like the add button on the current highlight.
    ''' </summary>
    Private Sub alAvailable_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles alAvailable.DoubleClick
        btnSelectOneR_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Double-click removal is skipped when the clicked item is the owner, on top of the owner
    ''' check inside the remove handler.
    ''' </summary>
    Private Sub slSelected_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles slSelected.DoubleClick
        If slSelected.SelectedItem <> m_Owner Then
            btnRemoveOneR_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Index 1 shows roles and any other index shows users; the selected list is left as it is, so
    ''' users and roles can be mixed in it.
    ''' </summary>
    Private Sub rdoUsersRoles_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles rdoUsersRoles.SelectedIndexChanged
        If rdoUsersRoles.SelectedIndex = 1 Then
            LoadRolesIntoAvailable()
        Else
            LoadUsersIntoAvailable()
        End If
    End Sub
    ''' <summary>
    ''' Blank role names are skipped, and so is a role named exactly PUBLIC once trimmed, so that
    ''' role can never be picked from the list.
    ''' </summary>
    Private Sub LoadRolesIntoAvailable()
        alAvailable.Items.Clear()
        Dim s As String
        If Not m_Roles Is Nothing Then
            For Each s In m_Roles
                If Not s Is Nothing AndAlso s.Trim <> "" Then
                    If s.Trim <> "PUBLIC" Then alAvailable.Items.Add(s)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Refills the available list from the stored user names, skipping blank ones, in the order the
    ''' service returned them.
    ''' </summary>
    Private Sub LoadUsersIntoAvailable()
        alAvailable.Items.Clear()
        Dim s As String
        If Not m_Users Is Nothing Then
            For Each s In m_Users
                If Not s Is Nothing AndAlso s.Trim <> "" Then
                    alAvailable.Items.Add(s)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Saves the selection by making sure the owner is in it, turning names into ids, calling the
    ''' set method for the type, checking the reply, then offering emails; the form closes only if
    ''' no error was flagged.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim errFlag As Boolean = False
        Dim Str As String = ""
        Dim UserRoleId As Integer = -1
        Dim OwnerSelectedFlag As Boolean = False
        Dim res As String = ""
        ' A one-element array holding the separator from the ping, as String.Split needs for a
        ' string delimiter.
        Dim delim As String() = New String(0) {}
        delim(0) = m_AppSeparator
        Dim a As String()
        Dim cr As String = ""
        Dim nl As String = ControlChars.NewLine
        Dim ObjectDesc As String = ""
        Dim ws As LanreVex.LanreVexWebServices = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            ws = New LanreVex.LanreVexWebServices
            ws.Url = m_WebServiceURL
            ws.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds
            ' The owner is added to the visible list itself if missing, so the saved list and the
            ' later email pass both include it.
            For Each Str In slSelected.Items
                If Str = m_Owner Then
                    OwnerSelectedFlag = True
                    Exit For
                End If
            Next
            If Not OwnerSelectedFlag Then slSelected.Items.Add(m_Owner)
            Dim AllUserRoleIds As New ArrayList
            ' Names that are not in the combined table are dropped without a message. Selected ann
            ' and Sales with ann mapped to 5 and Sales to 12 send [5, 12].
            For Each Str In slSelected.Items
                UserRoleId = -1
                If Not m_UserRoleHT(Str) Is Nothing Then
                    UserRoleId = m_UserRoleHT(Str)
                    AllUserRoleIds.Add(UserRoleId)
                End If
            Next
            ' Exactly one set call runs for the object type; ObjectDesc is the type label used in
            ' the email subject and body.
            If m_ObjectType = SharedObjectTypes.Workbook Then
                ObjectDesc = "BlueSky Workbook"
                res = ws.SetAlertSharesForUsers(m_ObjectId, AllUserRoleIds.ToArray, NorteVo.Globals.GenCert("SetAlertSharesForUsers"))
            End If
            If m_ObjectType = SharedObjectTypes.ExcelAddInDataset Then
                ObjectDesc = "Bluesky Excel Builder Query"
                res = ws.SetDatasetSharesForUsers(m_ObjectId, AllUserRoleIds.ToArray, NorteVo.Globals.GenCert("SetDatasetSharesForUsers"))
            End If
            If m_ObjectType = SharedObjectTypes.Application Then
                ObjectDesc = "BlueSky Application Document"
                res = ws.SetApplicationDocSharesForUsers(m_ObjectId, AllUserRoleIds.ToArray, NorteVo.Globals.GenCert("SetApplicationDocSharesForUsers"))
            End If
            If m_ObjectType = SharedObjectTypes.Editor Then
                ObjectDesc = "Bluesky Editor"
                res = ws.SetEditorSharesForUsers(m_ObjectId, AllUserRoleIds.ToArray, NorteVo.Globals.GenCert("SetEditorSharesForUsers"))
            End If
            If m_ObjectType = SharedObjectTypes.Dashboard Then
                ObjectDesc = "Bluesky Dashboard"
                res = ws.SetDashboardSharesForUsers(m_ObjectId, AllUserRoleIds.ToArray, NorteVo.Globals.GenCert("SetDashboardSharesForUsers"))
            End If
            If m_ObjectType = SharedObjectTypes.WidgetSet Then
                ObjectDesc = "Bluesky Widget Set"
                res = ws.SetWidgetSharesForUsers(m_ObjectId, AllUserRoleIds.ToArray, NorteVo.Globals.GenCert("SetWidgetSharesForUsers"))
            End If

            ' A null reply counts as success.
            If res Is Nothing Then res = "[OK]"
            ' An error reply starts with "[ERROR]" and is split on the separator with empty parts
            ' dropped. With separator "|", "[ERROR]|No access" gives two parts and shows "No
            ' access". Any other number of parts leaves errFlag False.
            If res.StartsWith("[ERROR]") Then
                a = res.Split(delim, StringSplitOptions.RemoveEmptyEntries)
                If Not a Is Nothing AndAlso a.GetUpperBound(0) = 1 Then
                    NorteVo.Globals.bsMessageBox(a(1), , , "Error")
                    errFlag = True
                End If
            End If
            ' The email step runs after the set call even when its reply was an error; widget sets
            ' never get emails.
            If m_ObjectType <> SharedObjectTypes.WidgetSet Then
                SendSharedWithEmails(ws, ObjectDesc)
            End If

        Catch exp As Exception
            Me.Cursor = Cursors.Default
            errFlag = True
            NorteVo.Globals.bsMessageBox(exp.Message, , , "Error")
        Finally
            Me.Cursor = Cursors.Default
            If Not ws Is Nothing Then
                ws.Dispose()
                ws = Nothing
            End If
        End Try
        ' Status turns True and the form closes only when no error was flagged above.
        If errFlag Then Exit Sub
        m_Status = True
        Me.Close()
    End Sub

   
    ''' <summary>
    ''' Closes with Status False; nothing has been sent to the service.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Uses the caller's open proxy, which the caller disposes. The work runs in two phases,
    ''' gathering addresses and sending mail, and each moves the progress bar from 0 to at most 50;
    ''' DoEvents keeps the label and bar repainting during service calls.
    ''' </summary>
    Private Sub SendSharedWithEmails(ByRef ws As LanreVex.LanreVexWebServices, ByVal ObjectType As String)
        Dim count As Int32
        Dim ds As DataSet
        Dim em As String = ""
        Dim EmailsHT As Hashtable = New Hashtable
        Dim AllEmails As String = ""
        Dim s1 As String = ""
        Dim firstItem As Boolean = True
        Dim sub1 As String = ""
        Dim body As String = ""
        Dim NL As String = ControlChars.NewLine
        Dim Total As Int32 = 0
        Dim count2 As Int32 = 0
        Dim p As Int32 = 0
        Dim msg As String = ""
        Dim res As String = ""
        Dim UsersHT As Hashtable = New Hashtable
        Dim UserId As Integer = -1
        Dim vals As Object()
        Dim value As String = ""
        Dim indx As Integer = 0
        Dim confirm As Boolean = True
        Dim AddShareRes As String = ""
        Try
            lblStatus.Visible = True
            lblStatus.Text = "Gathering information..."
            pg.EditValue = 0
            pg.Visible = True
            Application.DoEvents()
            ' Progress for the gathering phase is counted over every selected item, including
            ' those skipped as unchanged.
            Total = slSelected.Items.Count
            For Each itm As String In slSelected.Items
                ' Only names added since load are looked up; a name matching a user is treated as
                ' a user even if a role has the same name.
                If m_OrigSelections(itm) Is Nothing Then    'don't add users w/no change
                    If m_UsersHT(itm) Is Nothing = False Then
                        UserId = m_UsersHT(itm)
                        ds = ws.GetUserById(UserId, NorteVo.Globals.GenCert("GetUserById"))
                        AddEmailAddresses(ds, EmailsHT, UsersHT)
                    ElseIf m_RolesHT(itm) Is Nothing = False Then
                        UserId = m_RolesHT(itm)
                        ds = ws.GetUsersInRole(UserId, NorteVo.Globals.GenCert("GetUsersInRole"))
                        AddEmailAddresses(ds, EmailsHT, UsersHT)
                    End If
                End If
                count2 += 1
                If Total > 0 Then
                    ' Percent of items done, then halved. For 3 of 4 items: 0.75 becomes 75, and
                    ' 75 / 2 = 37.5 rounds to 38, since Math.Round rounds halves to the even
                    ' number.
                    p = Math.Round(Math.Abs(count2 / Total) * 100)
                    p = Math.Round(Math.Abs(p / 2))
                    pg.EditValue = p
                    Application.DoEvents()
                End If
            Next

            ' For workbooks, once at least one recipient user name was found, two calls record the
            ' workbook against those names; any failure here is ignored so emails can still be
            ' offered.
            If m_ObjectType = SharedObjectTypes.Workbook Then
                Try
                    lblStatus.Text = "Saving Recent Workbooks..."
                    Application.DoEvents()
                    If UsersHT.Count > 0 Then
                        ' Copies the hashtable's user name values into the object array the
                        ' service call takes; indx starts at 0 and is used only here.
                        ReDim vals(UsersHT.Count - 1)
                        For Each value In UsersHT.Values
                            vals(indx) = value
                            indx += 1
                        Next
                        confirm = ws.CleanUpLatestShares(NorteVo.Globals.GenCert("CleanUpLatestShares"))
                        AddShareRes = ws.AddLatestSharedWorkbook(m_ObjectId, vals, NorteVo.Globals.GenCert("AddLatestSharedWorkbook"))
                    End If
                Catch ex As Exception
                Finally
                    lblStatus.Text = ""
                    Application.DoEvents()
                End Try
            End If

            ' Subject and body are built once and sent unchanged to every batch.
            sub1 = "BlueSky - New Shared " & ObjectType & ": " & m_ObjectName
            body = "This is to notify you that the user """ & m_Owner & """ has shared a new " & ObjectType & " with you!" & NL & NL
            body &= ObjectType & " Name: " & m_ObjectName & NL
            If m_RelativePath Is Nothing Then m_RelativePath = ""
            If m_RelativePath.Trim <> "" Then
                body &= ObjectType & " Folder: " & m_RelativePath & NL
            End If

            count2 = 0
            Total = EmailsHT.Count
            ' The user is asked only when there is at least one address; answering No sends
            ' nothing.
            If EmailsHT.Count > 0 Then
                msg = ""
                msg &= "Would you like to send a notification e-mail to the new user's that you've shared this " & ObjectType & " with?"
                If NorteVo.Globals.bsMessageBox(msg, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Notify Users?") = bsMsgBox.ReturnValues.Yes Then
                    lblStatus.Text = "Sending Emails..."
                    Application.DoEvents()
                    ' Addresses are joined with commas and sent in batches of ten. For 23
                    ' addresses, mail goes out at the 10th and 20th address, and the last 3 go
                    ' after the loop.
                    For Each em In EmailsHT.Values
                        count += 1
                        If firstItem Then
                            firstItem = False
                            s1 = ""
                        Else
                            s1 = ", "
                        End If
                        AllEmails &= s1 & em
                        ' When a batch is full, the join state resets so the next batch starts
                        ' without a leading comma.
                        If count >= 10 Then
                            firstItem = True
                            s1 = ""
                            count = 0
                            res = ws.sysSendEmail(AllEmails, "", "", sub1, body, False, NorteVo.Globals.GenCert("sysSendEmail"))
                            ' An error reply stops the sending; batches already sent stay sent,
                            ' and the Finally still hides the label and progress bar.
                            If res.StartsWith("[ERROR]") Then
                                res = "Error occurred. Unable to send emails" & NL & NL & res
                                NorteVo.Globals.bsMessageBox(res, , , "Error")
                                Exit Sub
                            End If
                            AllEmails = ""
                        End If
                        count2 += 1
                        If Total > 0 Then
                            p = Math.Round(Math.Abs(count2 / Total) * 100)
                            p = Math.Round(Math.Abs(p / 2))
                            pg.EditValue = p
                            Application.DoEvents()
                        End If
                    Next

                    ' Sends the leftover addresses, if any. When the count was a multiple of ten,
                    ' AllEmails is empty here and nothing more is sent.
                    If AllEmails Is Nothing OrElse AllEmails.Trim = "" Then
                    Else
                        ' The bar jumps to 100 just before the last batch, although the loop above
                        ' tops out at 50.
                        pg.EditValue = 100
                        Application.DoEvents()
                        res = ws.sysSendEmail(AllEmails, "", "", sub1, body, False, NorteVo.Globals.GenCert("sysSendEmail"))
                        If res.StartsWith("[ERROR]") Then
                            res = "Error occurred. Unable to send emails" & NL & NL & res
                            NorteVo.Globals.bsMessageBox(res, , , "Error")
                            Exit Sub
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        Finally
            lblStatus.Visible = False
            pg.Visible = False
            Application.DoEvents()
        End Try
    End Sub

    ''' <summary>
    ''' Reads a USERS table reply, from either GetUserById or GetUsersInRole, and adds each address
    ''' and user name keyed by itself, so people reached through several roles are counted once;
    ''' other table names add nothing and any exception is silently ignored.
    ''' </summary>
    Private Sub AddEmailAddresses(ByVal ds As DataSet, ByRef Emails As Hashtable, ByRef UserNames As Hashtable)
        Dim dr As DataRow
        Dim Email As String = ""
        Dim UserName As String = ""
        Try

            If Emails Is Nothing Then Emails = New Hashtable
            ' A null reply or one with no tables adds nothing.
            If ds Is Nothing OrElse ds.Tables.Count <= 0 Then Exit Sub
            If ds.Tables(0).TableName = "USERS" Then
                Try
                    For Each dr In ds.Tables(0).Rows
                        Email = ""
                        If Not IsDBNull(dr("EMAIL")) Then
                            Email = dr("EMAIL")
                            If Email Is Nothing Then Email = ""
                            If Email.Trim <> "" Then
                                ' Only addresses that contain "@" are kept; the Nothing check
                                ' avoids a duplicate-key exception from Hashtable.Add.
                                If InStr(Email, "@") > 0 Then
                                    If Emails(Email) Is Nothing Then Emails.Add(Email, Email)
                                End If
                            End If
                        End If
                        ' User names are gathered apart from addresses, so a user with no valid
                        ' address is still recorded for the recent-workbook call.
                        If Not IsDBNull(dr("USER_NAME")) Then
                            UserName = dr("USER_NAME")
                            If UserName Is Nothing Then UserName = ""
                            If UserName.Trim <> "" Then
                                If UserNames(UserName) Is Nothing Then UserNames.Add(UserName, UserName)
                            End If
                        End If
                    Next
                Finally            'Need try catch for dispose
                End Try
            End If
        Catch ex As Exception
        End Try
    End Sub

End Class
