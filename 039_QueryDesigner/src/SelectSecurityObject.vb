' Shows the users, roles and profiles held by a security web service and lets the caller pick from
' them, either as a modal picker or, in SecurityCenter mode, as a larger browser with a tree. The
' Load handler sizes the form by WindowType and pings the server. On success it starts Timer1,
' whose single tick applies the saved view style, fetches the full object list into the tree
' (LoadTree) and fills the list for the focused section (LoadListView). Focusing another tree
' section refetches that section's list. OK maps the selected list items back to their tree nodes
' through GetTreeListNode and exposes clones through SelectedSecurityObject(s), with Status
' telling the caller whether a choice was confirmed.
Imports NorteVo.Parsers
Imports NorteVo.LanreVex
Imports NorteVo.bsMsgBox
Imports NorteVo.Nodes
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList

Public Class SelectSecurityObject
  Private m_WebServiceURL As String
  ''' <summary>
  ''' These indices serve as the tree nodes' StateImageIndex and the list items' ImageIndex. They
  ''' are how a node or item is tied back to its section, so FocusedNodeChanged, LoadListView and
  ''' GetTreeListNode all depend on them staying distinct.
  ''' </summary>
  Public Const USER_INDEX As Short = 0
  Public Const ROLE_INDEX As Short = 1
  Public Const PROFILE_INDEX As Short = 2
  ''' <summary>
  ''' The three selector types share one layout with the tree hidden and the OK/Cancel panel shown.
  ''' SecurityCenter keeps the tree and hides the buttons.
  ''' </summary>
  Public Enum WindowTypes
    RoleSelector
    UserSelector
    ProfileSelector
    SecurityCenter
  End Enum
  ''' <summary>
  ''' None covers any node or item whose image index is not one of the three constants; LoadListView
  ''' then leaves the list unchanged.
  ''' </summary>
  Public Enum SecurityTypes
    User
    Role
    Profile
    None
  End Enum
  ''' <summary>
  ''' WindowType defaults to RoleSelector here, and the Load handler reads it, so callers must set
  ''' WindowType before the form is shown.
  ''' </summary>
  Public Sub New(ByVal WebServiceURL As String)
    MyBase.New()
    InitializeComponent()
    Me.m_WebServiceURL = WebServiceURL
    m_WindowType = WindowTypes.RoleSelector
  End Sub
  ''' <summary>
  ''' Section whose data is in the list; FocusedNodeChanged compares against it so moving between
  ''' nodes of the same section does not refetch.
  ''' </summary>
  Private m_CurrentSection As SecurityTypes
  ''' <summary>
  ''' The three section roots are rebuilt by each LoadTree call; GetTreeListNode searches only their
  ''' direct children.
  ''' </summary>
  Private UserNode As TreeListNode
  Private RoleNode As TreeListNode
  Private ProfileNode As TreeListNode

  Private Sub BlueSkySecurityCenter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Dim objWebSvc As NorteVo.Parsers.Ping
    Dim rc As String
    Dim p As LanreVexWebServices = Nothing
    Dim ScreenWidth As Integer
    Dim ScreenHeight As Integer

    ' Status starts False, so closing the form any way other than a validated OK reports no
    ' selection.
    m_Status = False
    m_SelectedSecurityObject = Nothing
    ScreenWidth = Screen.PrimaryScreen.Bounds.Width
    ScreenHeight = Screen.PrimaryScreen.Bounds.Height

    Select Case m_WindowType
      Case WindowTypes.RoleSelector, WindowTypes.UserSelector, WindowTypes.ProfileSelector
        ' Selector windows take half the primary screen and sit a quarter of the spare height from
        ' the top. On a 1920x1080 screen that gives 960x540 at Left (1920-960)/2 = 480 and Top
        ' (1080-540)/4 = 135.
        Width = ScreenWidth * 0.5
        Height = ScreenHeight * 0.5
        Left = (ScreenWidth - Width) / 2
        Top = (ScreenHeight - Height) / 4
        Me.DirTree.Visible = False
        Me.Splitter1.Visible = False
        btnPanel.Visible = True
        Bar3.Visible = False
        ObjectTreePanel.Visible = False
        ' With the button panel showing, Enter triggers OK and Esc triggers Cancel.
        AcceptButton = Me.btnOK
        CancelButton = Me.btnCancel
      Case WindowTypes.SecurityCenter
        ' SecurityCenter uses 70 percent: on 1920x1080 that is 1344x756, at Left 288 and Top
        ' (1080-756)/4 = 81.
        Width = ScreenWidth * 0.7
        Height = ScreenHeight * 0.7
        Left = (ScreenWidth - Width) / 2
        Top = (ScreenHeight - Height) / 4
        btnPanel.Visible = False
    End Select

    p = New LanreVexWebServices
    p.Url = m_WebServiceURL
    p.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

    ' The ping reply is parsed into a Ping object. A Failure result closes the form and exits
    ' before Timer1 is enabled, so no data is ever requested.
    rc = p.Ping(NorteVo.Globals.GenCert("Ping"))
    objWebSvc = New NorteVo.Parsers.Ping(rc)
    If objWebSvc.ReturnType = NorteVo.Parsers.ReturnTypes.Failure Then
      NorteVo.Globals.bsMessageBox("Server is currently not available", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Ping")
      Me.Close()
      Exit Sub
    End If
    m_AppSeparator = objWebSvc.AppSeparator
    p = Nothing

    ' Data loading is left to the timer tick so it runs after Load has returned and the form can
    ' be on screen while the loading circle shows.
    Timer1.Enabled = True
  End Sub

  Private m_Status As Boolean
  ''' <summary>
  ''' True only after btnOK_Click found a first selected item that maps to a tree node.
  ''' </summary>
  Public ReadOnly Property Status() As Boolean
    Get
      Return m_Status
    End Get
  End Property

  Private m_SelectedSecurityObject As SecurityObject
  Public ReadOnly Property SelectedSecurityObject() As SecurityObject
    Get
      Return m_SelectedSecurityObject
    End Get
  End Property
  Private m_SelectedSecurityObjects As ArrayList
  ''' <summary>
  ''' Nothing until OK is pressed; each press replaces it with a new list.
  ''' </summary>
  Public ReadOnly Property SelectedSecurityObjects() As ArrayList
    Get
      Return m_SelectedSecurityObjects
    End Get
  End Property
  Private m_WindowType As WindowTypes
  Public Property WindowType() As WindowTypes
    Get
      Return m_WindowType
    End Get
    Set(ByVal value As WindowTypes)
      m_WindowType = value
    End Set
  End Property

  Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    Dim p As LanreVexWebServices = Nothing
    Dim rc As DataSet
    Dim t As DataTable
    Dim c As NorteVo.MyAppConfig = Nothing

    ' The timer is switched off first, so the load runs once even if the web calls outlast the
    ' interval.
    Timer1.Enabled = False
    Try
      ShowLoadingCircle()
      Try
        If c IsNot Nothing Then
          c.Cleanup()
        End If
        c = New NorteVo.MyAppConfig(NorteVo.MyAppConfig.BlueSkyApplications.QueryDesigner)
        ' Any saved value other than "Details", including the "Icons" written by the menu, gives
        ' LargeIcon. If the configuration cannot be read, the exception is swallowed and the view
        ' is left as designed.
        If c.ConfigSettings.FavoriteUserView = "Details" Then
          lvObjects.View = View.Details
        Else
          lvObjects.View = View.LargeIcon
        End If
      Catch ex As Exception
      Finally
        If c IsNot Nothing Then
          c.Cleanup()
          c = Nothing
        End If
      End Try

      p = New LanreVexWebServices
      p.Url = m_WebServiceURL
      p.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()

      ' The tree and list are filled only when the reply holds a "SecurityObjects" table;
      ' otherwise both stay empty and no message is shown.
      rc = p.GetSecurityObjectsList(NorteVo.Globals.GenCert("GetSecurityObjectsList"))
      If rc IsNot Nothing Then
        t = rc.Tables("SecurityObjects")
        If t IsNot Nothing Then
          LoadTree(t)
          LoadListView()
        End If
      End If

    Catch ex As Exception
      ' The circle is hidden before the message box so it does not keep spinning behind the
      ' dialog; the Finally hides it again, which has no further effect.
      HideLoadingCircle()
      NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
    Finally
      HideLoadingCircle()
    End Try
  End Sub
  ''' <summary>
  ''' Turns each row into a SecurityObject, sorts them and hangs them under the Users, Roles and
  ''' Profiles roots, then focuses the root that matches WindowType. Null columns become -1 for the
  ''' id and "" for the text fields.
  ''' </summary>
  Private Sub LoadTree(ByVal dt As DataTable)
    Dim r As DataRow
    Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode
    Dim t As String
    Dim id As Integer
    Dim n1, n2 As String
    Dim d As System.Collections.SortedList = Nothing
    Dim sto As SecurityObject
    Try
      DirTree.BeginUpdate()

      d = New SortedList

      For Each r In dt.Rows
        id = -1
        n1 = ""
        n2 = ""
        t = ""
        If Not IsDBNull(r("OBJECT_ID")) Then
          id = r("OBJECT_ID")
        End If
        If Not IsDBNull(r("OBJECT_TYPE")) Then
          n1 = r("OBJECT_TYPE")
        End If
        If Not IsDBNull(r("OBJECT_NAME")) Then
          n2 = r("OBJECT_NAME")
        End If
        If Not IsDBNull(r("OBJECT_DESC")) Then
          t = r("OBJECT_DESC")
        End If
        sto = New SecurityObject
        sto.ObjectId = id
        sto.ObjectType = n1
        sto.ObjectName = n2
        sto.ObjectDesc = t
        ' The key is type followed by name, so a type "ROLE" with name "Admin" becomes
        ' "ROLEAdmin", and nodes are appended in key order. A repeated key makes SortedList.Add
        ' throw before the old tree is cleared; the catch shows the message and the previous tree
        ' stays.
        d.Add((sto.ObjectType & sto.ObjectName), sto)
      Next

      DirTree.Nodes.Clear()
      UserNode = DirTree.AppendNode(New Object() {"Users"}, Nothing)
      UserNode.StateImageIndex = USER_INDEX
      RoleNode = DirTree.AppendNode(New Object() {"Roles"}, Nothing)
      RoleNode.StateImageIndex = ROLE_INDEX
      ProfileNode = DirTree.AppendNode(New Object() {"Profiles"}, Nothing)
      ProfileNode.StateImageIndex = PROFILE_INDEX

      For Each sto In d.Values
        ' The type is matched case-insensitively, and rows of any other type are dropped. Each
        ' node's Tag gets a clone, so the tree owns its own copies.
        Select Case sto.ObjectType.ToUpper()
          Case "USER"
            n = DirTree.AppendNode(New Object() {sto.ObjectName}, UserNode)
            n.StateImageIndex = USER_INDEX
            n.Tag = sto.Clone
          Case "ROLE"
            n = DirTree.AppendNode(New Object() {sto.ObjectName}, RoleNode)
            n.StateImageIndex = ROLE_INDEX
            n.Tag = sto.Clone
          Case "PROFILE"
            n = DirTree.AppendNode(New Object() {sto.ObjectName}, ProfileNode)
            n.StateImageIndex = PROFILE_INDEX
            n.Tag = sto.Clone
        End Select
      Next

      d.Clear()
      d = Nothing

      ' m_CurrentSection is set to match the focused root. Timer1_Tick then calls LoadListView
      ' itself, so the list for that section is loaded after the tree is ready.
      Select Case m_WindowType
        Case WindowTypes.RoleSelector
          DirTree.SetFocusedNode(RoleNode)
          m_CurrentSection = SecurityTypes.Role
        Case WindowTypes.UserSelector
          DirTree.SetFocusedNode(UserNode)
          m_CurrentSection = SecurityTypes.User
        Case WindowTypes.ProfileSelector
          DirTree.SetFocusedNode(ProfileNode)
          m_CurrentSection = SecurityTypes.Profile
        Case WindowTypes.SecurityCenter
          DirTree.SetFocusedNode(UserNode)
          m_CurrentSection = SecurityTypes.User
          UserNode.ExpandAll()
      End Select
    Catch ex As Exception
      NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
    Finally
      ' EndUpdate sits in the Finally so it always pairs with BeginUpdate, including when building
      ' the tree fails.
      DirTree.EndUpdate()
      If d IsNot Nothing Then
        d.Clear()
        d = Nothing
      End If
    End Try
  End Sub
  ''' <summary>
  ''' Maps a list item back to its tree node. The ImageIndex picks the section root and the Tag
  ''' holds the id set by the Create*ListViewItems methods. A child matches only if its ObjectId
  ''' equals that id and its name equals the item text ignoring case. For example, an item "admin"
  ''' with Tag 7 and ImageIndex 1 is matched against Roles children with ObjectId 7 and name
  ''' "ADMIN". Nothing is returned when no child matches or the image index is unknown.
  ''' </summary>
  Private Function GetTreeListNode(ByVal lvi As ListViewItem) As TreeListNode
    Dim Id As Integer
    Dim n As TreeListNode
    Dim NodeName As String
    Dim rootN As TreeListNode = Nothing
    n = Nothing
    Dim rc As TreeListNode = Nothing
    Dim Section As SecurityTypes

    Select Case lvi.ImageIndex
      Case ROLE_INDEX
        Id = lvi.Tag
        NodeName = lvi.Text
        Section = SecurityTypes.Role
        rootN = RoleNode
      Case PROFILE_INDEX
        Id = lvi.Tag
        NodeName = lvi.Text
        Section = SecurityTypes.Profile
        rootN = ProfileNode
      Case USER_INDEX
        Id = lvi.Tag
        NodeName = lvi.Text
        Section = SecurityTypes.User
        rootN = UserNode
      Case Else
        Id = -1
        NodeName = ""
        Section = SecurityTypes.None
    End Select
    If rootN IsNot Nothing Then
      For Each n In rootN.Nodes
        If n.Tag IsNot Nothing AndAlso TypeOf (n.Tag) Is SecurityObject Then
          Dim so As SecurityObject = CType(n.Tag, SecurityObject)
          If so.ObjectId = Id And so.ObjectName.ToUpper() = NodeName.ToUpper Then
            rc = n
            Exit For
          End If
        End If
      Next
    End If
    Return rc
  End Function

  Private m_AppSeparator As String

  ''' <summary>
  ''' The section comes from the first selected node rather than from the event arguments. The list
  ''' is refetched only when that section differs from the one already shown.
  ''' </summary>
  Private Sub DirTree_FocusedNodeChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTreeList.FocusedNodeChangedEventArgs) Handles DirTree.FocusedNodeChanged
    Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode
    Dim Section As SecurityTypes

    n = GetSelectedNode()
    Select Case n.StateImageIndex
      Case USER_INDEX
        Section = SecurityTypes.User
      Case ROLE_INDEX
        Section = SecurityTypes.Role
      Case PROFILE_INDEX
        Section = SecurityTypes.Profile
      Case Else
        Section = SecurityTypes.None
    End Select
    If Section <> m_CurrentSection Then
      m_CurrentSection = Section
      LoadListView()
    End If
  End Sub

  ''' <summary>
  ''' Returns the first node in the tree's selection, or Nothing when nothing is selected.
  ''' </summary>
  Private Function GetSelectedNode() As DevExpress.XtraTreeList.Nodes.TreeListNode
    Dim n As DevExpress.XtraTreeList.Nodes.TreeListNode = Nothing
    If DirTree.Selection IsNot Nothing AndAlso DirTree.Selection.Count > 0 Then
      If DirTree.Selection(0) IsNot Nothing Then
        n = DirTree.Selection(0)
      End If
    End If
    Return n
  End Function
  Private Sub lvObjects_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvObjects.DoubleClick
    ' A double-click runs the same validation and close path as the OK button.
    btnOK_Click(sender, e)
  End Sub
  ''' <summary>
  ''' Rebuilds the list from a fresh web call for the section of the selected tree node. The users,
  ''' roles and profiles each come from their own service method and have their own column layout.
  ''' An exception from reading the node, for example when none is selected, is absorbed by the
  ''' outer Try, which leaves the list as it was.
  ''' </summary>
  Public Sub LoadListView()
    Dim ds As DataSet
    Dim n As TreeListNode
    Dim j As LanreVexWebServices = Nothing
    Dim Section As SecurityTypes

    Try
      n = GetSelectedNode()
      Select Case n.StateImageIndex
        Case USER_INDEX
          Section = SecurityTypes.User
        Case ROLE_INDEX
          Section = SecurityTypes.Role
        Case PROFILE_INDEX
          Section = SecurityTypes.Profile
        Case Else
          Section = SecurityTypes.None
      End Select
      Try
        ShowLoadingCircle()
        j = New LanreVexWebServices
        j.Url = m_WebServiceURL
        j.Timeout = NorteVo.Globals.GetWebServiceTimeoutMilliSeconds()
        Select Case Section
          Case SecurityTypes.User
            ds = j.GetUsers(NorteVo.Globals.GenCert("GetUsers"))
            CreateUserListViewItems(ds)
          Case SecurityTypes.Role
            ds = j.GetRoles(NorteVo.Globals.GenCert("GetRoles"))
            CreateRoleListViewItems(ds)
          Case SecurityTypes.Profile
            ds = j.GetProfilesView(NorteVo.Globals.GenCert("GetProfilesView"))
            CreateProfileListViewItems(ds)
          Case Else
            ' For SecurityTypes.None the list keeps its current contents; the inner Finally still
            ' hides the circle.
            Return
        End Select

      Catch ex As Exception
        HideLoadingCircle()
        NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
      Finally
        HideLoadingCircle()
      End Try

    Catch ex As Exception
    Finally
    End Try
  End Sub
  ''' <summary>
  ''' Clears the items and columns, then builds five columns and one item per row whose USER_NAME is
  ''' not blank. USER_ID goes into the Tag, which GetTreeListNode later compares with the tree
  ''' objects' ids. Null columns become "" and the id becomes -1. If a column is missing, the catch
  ''' shows the error and the list is left with its columns and no items.
  ''' </summary>
  Private Sub CreateUserListViewItems(ByVal ds As DataSet)
    Dim ch As ColumnHeader
    Dim i As Integer
    Dim r As DataRow
    Dim t As DataTable
    Dim id As Integer = -1
    Dim n, fn, ln, e, des As String
    Dim lvi As ListViewItem
    Dim k As String = Chr(13) & Chr(10)

    Dim lvia() As ListViewItem = Nothing

    Try
      lvObjects.BeginUpdate()
      lvObjects.Items.Clear()
      lvObjects.Columns.Clear()

      ch = New ColumnHeader
      ch.Text = "User name"
      ch.Width = 150
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "First name"
      ch.Width = 75
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "Last name"
      ch.Width = 90
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "Email"
      ch.Width = 150
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "Description"
      ch.Width = 500
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)
      If ds IsNot Nothing Then
        t = ds.Tables(0)
        If t IsNot Nothing Then
          For Each r In t.Rows
            id = -1
            n = ""
            fn = ""
            ln = ""
            e = ""
            des = ""
            If Not IsDBNull(r("USER_ID")) Then
              id = r("USER_ID")
            End If
            If Not IsDBNull(r("USER_NAME")) Then
              n = r("USER_NAME")
            End If
            If Not IsDBNull(r("FIRST_NAME")) Then
              fn = r("FIRST_NAME")
            End If
            If Not IsDBNull(r("LAST_NAME")) Then
              ln = r("LAST_NAME")
            End If
            If Not IsDBNull(r("EMAIL")) Then
              e = r("EMAIL")
            End If

            If Not IsDBNull(r("DESCRIPTION")) Then
              des = r("DESCRIPTION")
              ' CRLF is replaced before LF so each line break becomes a single space. For example,
              ' "a" CRLF "b" LF "c" becomes "a b c". Replacing LF first would leave a stray CR,
              ' giving "a" CR " b c".
              des = des.Replace(k, " ")
              des = des.Replace(vbLf, " ")
            End If
            If n Is Nothing Then
              n = ""
            End If
            If n.Trim <> "" Then
              lvi = New ListViewItem(n, USER_INDEX)
              lvi.SubItems.Add(fn)
              lvi.SubItems.Add(ln)
              lvi.SubItems.Add(e)
              lvi.SubItems.Add(des)
              lvi.UseItemStyleForSubItems = False
              lvi.Tag = id
              ' The array grows by one slot per accepted row; skipped rows do not advance i, so
              ' there are no gaps. All items are added in one AddRange inside
              ' BeginUpdate/EndUpdate.
              ReDim Preserve lvia(i)
              lvia(i) = lvi
              i = i + 1
            End If
          Next
        End If
      End If
      ' lvia is still Nothing when no row had a name, leaving only the column headers.
      If lvia IsNot Nothing Then
        If lvia.GetUpperBound(0) >= 0 Then
          lvObjects.Items.AddRange(lvia)
        End If
      End If
    Catch ex As Exception
      NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
    Finally
      lvObjects.EndUpdate()
    End Try
  End Sub
  ''' <summary>
  ''' Same clear-and-rebuild pattern as the user list, with six columns. Admin holds the role name
  ''' and the Tag holds ROLE_ID.
  ''' </summary>
  Private Sub CreateRoleListViewItems(ByVal ds As DataSet)
    Dim ch As ColumnHeader
    Dim i As Integer
    Dim r As DataRow
    Dim t As DataTable
    Dim id As Integer = -1
    Dim des As String
    Dim lvi As ListViewItem
    Dim k As String = Chr(13) & Chr(10)
    Dim Admin As String
    Dim SysAdmin As String = "No"
    Dim ObjAdmin As String = "No"
    Dim ObjDesigner As String = "No"
    Dim ObjUser As String = "No"

    Dim lvia() As ListViewItem = Nothing

    Try
      lvObjects.BeginUpdate()
      lvObjects.Items.Clear()
      lvObjects.Columns.Clear()

      ch = New ColumnHeader
      ch.Text = "Role name"
      ch.Width = 150
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "Sys Admin"
      ch.Width = 90
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "Object Administrator"
      ch.Width = 90
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "Object Designer"
      ch.Width = 90
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "Object User"
      ch.Width = 90
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "Description"
      ch.Width = 500
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      If ds IsNot Nothing Then
        t = ds.Tables(0)
        If t IsNot Nothing Then
          For Each r In t.Rows
            id = -1
            Admin = ""
            SysAdmin = "No"
            ObjAdmin = "No"
            ObjDesigner = "No"
            ObjUser = "No"
            ' When ROLE_DESCRIPTION is null, the description column shows "No", since that is the
            ' starting value here.
            des = "No"
            If Not IsDBNull(r("ROLE_ID")) Then
              id = r("ROLE_ID")
            End If
            If Not IsDBNull(r("ROLE_NAME")) Then
              Admin = r("ROLE_NAME")
            End If

            If Not IsDBNull(r("SYSTEM_ADMIN")) Then
              ' A flag shows "Yes" only when it equals -1. Any other value, such as 1 or 0, gives
              ' "No", and so does a null value, which keeps the "No" set at the start of the row.
              SysAdmin = IIf(r("SYSTEM_ADMIN") = -1, "Yes", "No")
            End If
            If Not IsDBNull(r("OBJECT_ADMINISTRATOR")) Then
              ObjAdmin = IIf(r("OBJECT_ADMINISTRATOR") = -1, "Yes", "No")
            End If
            If Not IsDBNull(r("OBJECT_DESIGNER")) Then
              ObjDesigner = IIf(r("OBJECT_DESIGNER") = -1, "Yes", "No")
            End If
            If Not IsDBNull(r("OBJECT_USER")) Then
              ObjUser = IIf(r("OBJECT_USER") = -1, "Yes", "No")
            End If
            If Not IsDBNull(r("ROLE_DESCRIPTION")) Then
              des = r("ROLE_DESCRIPTION")
              des = des.Replace(k, " ")
              des = des.Replace(vbLf, " ")
            End If
            If Admin Is Nothing Then
              Admin = ""
            End If
            If Admin.Trim <> "" Then
              lvi = New ListViewItem(Admin, ROLE_INDEX)
              lvi.SubItems.Add(SysAdmin)
              lvi.SubItems.Add(ObjAdmin)
              lvi.SubItems.Add(ObjDesigner)
              lvi.SubItems.Add(ObjUser)
              lvi.SubItems.Add(des)
              lvi.UseItemStyleForSubItems = False
              lvi.Tag = id
              ReDim Preserve lvia(i)
              lvia(i) = lvi
              i = i + 1
            End If
          Next
        End If
      End If

      If lvia IsNot Nothing Then
        If lvia.GetUpperBound(0) >= 0 Then
          lvObjects.Items.AddRange(lvia)
        End If
      End If

    Catch ex As Exception
      NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
    Finally
      lvObjects.EndUpdate()
    End Try
  End Sub
  ''' <summary>
  ''' Same clear-and-rebuild pattern with eight columns: profile name, world, table, column,
  ''' operator, two values and the description. The Tag holds PROFILE_ID for GetTreeListNode.
  ''' </summary>
  Private Sub CreateProfileListViewItems(ByVal ds As DataSet)
    Dim ch As ColumnHeader
    Dim i As Integer
    Dim r As DataRow
    Dim t As DataTable
    Dim id As Integer = -1
    Dim Profile, World, Table, Column, [Operator], Value1, Value2, Description As String
    Dim lvi As ListViewItem
    Dim k As String = Chr(13) & Chr(10)

    Dim lvia() As ListViewItem = Nothing

    Try
      lvObjects.BeginUpdate()
      lvObjects.Items.Clear()
      lvObjects.Columns.Clear()

      ch = New ColumnHeader
      ch.Text = "Profile name"
      ch.Width = 150
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "World"
      ch.Width = 90
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "Table"
      ch.Width = 90
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "Column name"
      ch.Width = 90
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "Op"
      ch.Width = 40
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "Value1"
      ch.Width = 90
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "Value2"
      ch.Width = 90
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      ch = New ColumnHeader
      ch.Text = "Description"
      ch.Width = 500
      ch.TextAlign = HorizontalAlignment.Left
      lvObjects.Columns.Add(ch)

      If ds IsNot Nothing Then
        t = ds.Tables(0)
        If t IsNot Nothing Then
          For Each r In t.Rows
            id = -1
            Profile = ""
            World = ""
            Table = ""
            Column = ""
            [Operator] = ""
            Value1 = ""
            Value2 = ""
            Description = ""
            If Not IsDBNull(r("PROFILE_ID")) Then
              id = r("PROFILE_ID")
            End If
            If Not IsDBNull(r("PROFILE_NAME")) Then
              Profile = r("PROFILE_NAME")
            End If

            If Not IsDBNull(r("WORLD_NAME")) Then
              World = r("WORLD_NAME")
            End If
            If Not IsDBNull(r("TABLE_NAME")) Then
              Table = r("TABLE_NAME")
            End If
            If Not IsDBNull(r("COLUMN_NAME")) Then
              Column = r("COLUMN_NAME")
            End If
            If Not IsDBNull(r("OPERATOR")) Then
              [Operator] = r("OPERATOR")
            End If
            If Not IsDBNull(r("VALUE1")) Then
              Value1 = r("VALUE1")
            End If
            If Not IsDBNull(r("VALUE2")) Then
              Value2 = r("VALUE2")
            End If
            If Not IsDBNull(r("DESCRIPTION")) Then
              Description = r("DESCRIPTION")
              Description = Description.Replace(k, " ")
              Description = Description.Replace(vbLf, " ")
            End If
            If Profile Is Nothing Then
              Profile = ""
            End If
            ' Rows with a blank profile name are skipped, as are blank names in the user and role
            ' lists.
            If Profile.Trim <> "" Then
              lvi = New ListViewItem(Profile, PROFILE_INDEX)
              lvi.SubItems.Add(World)
              lvi.SubItems.Add(Table)
              lvi.SubItems.Add(Column)
              lvi.SubItems.Add([Operator])
              lvi.SubItems.Add(Value1)
              lvi.SubItems.Add(Value2)
              lvi.SubItems.Add(Description)
              lvi.UseItemStyleForSubItems = False
              lvi.Tag = id
              ReDim Preserve lvia(i)
              lvia(i) = lvi
              i = i + 1
            End If
          Next
        End If
      End If
      If lvia IsNot Nothing Then
        If lvia.GetUpperBound(0) >= 0 Then
          lvObjects.Items.AddRange(lvia)
        End If
      End If
    Catch ex As Exception
      NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Critical, "Error")
    Finally
      lvObjects.EndUpdate()
    End Try
  End Sub

  Private Sub ShowLoadingCircle()
    Dim pt As Point = New Point()
    ' The circle is hidden and stopped before it is moved, so it does not show at its old spot.
    LoadingCircle.Visible = False
    LoadingCircle.Active = False
    ' Centres the circle over the list. For example, with the list at X 196, width 418,
    ' and a circle 75 wide: 196 + (418-75)/2 = 367.5, which becomes 368 when stored in the
    ' Integer X. The lines below clamp it so it is never left of or above the list.
    pt.X = lvObjects.Location.X + ((lvObjects.Width - LoadingCircle.Width) / 2)
    pt.Y = lvObjects.Location.Y + ((lvObjects.Height - LoadingCircle.Height) / 2)
    If pt.X < lvObjects.Location.X Then
      pt.X = lvObjects.Location.X
    End If
    If pt.Y < lvObjects.Location.Y Then
      pt.Y = lvObjects.Location.Y
    End If

    LoadingCircle.Location = pt

    LoadingCircle.Visible = True
    LoadingCircle.Active = True
    ' DoEvents lets the circle paint before the caller starts a blocking web call on the UI
    ' thread. Other queued events, such as clicks, are processed at this point as well.
    Application.DoEvents()
  End Sub
  Private Sub HideLoadingCircle()
    LoadingCircle.Visible = False
    LoadingCircle.Active = False
    ' DoEvents repaints so the circle disappears before a following message box or idle state.
    Application.DoEvents()
  End Sub
  Private Sub ViewDetailsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewDetailsToolStripMenuItem.Click
    Dim c As NorteVo.MyAppConfig = Nothing
    ' The view changes at once, and the choice is then saved so Timer1_Tick applies it next time
    ' the form loads. A failure while saving is swallowed; only the saved setting is lost.
    lvObjects.View = View.Details
    Try
      c = New NorteVo.MyAppConfig(NorteVo.MyAppConfig.BlueSkyApplications.QueryDesigner)
      c.ConfigSettings.FavoriteUserView = "Details"
      c.WriteConfigFile()
    Catch ex As Exception

    Finally
      If c IsNot Nothing Then
        c.Cleanup()
        c = Nothing
      End If
    End Try
  End Sub

  Private Sub ViewIconsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewIconsToolStripMenuItem.Click
    Dim c As NorteVo.MyAppConfig = Nothing
    lvObjects.View = View.LargeIcon
    Try
      c = New NorteVo.MyAppConfig(NorteVo.MyAppConfig.BlueSkyApplications.QueryDesigner)
      ' "Icons" is saved here; Timer1_Tick treats every value other than "Details" as LargeIcon.
      c.ConfigSettings.FavoriteUserView = "Icons"
      c.WriteConfigFile()
    Catch ex As Exception

    Finally
      If c IsNot Nothing Then
        c.Cleanup()
        c = Nothing
      End If
    End Try

  End Sub

  ''' <summary>
  ''' SelectedSecurityObject is a clone of the first selected item's tree object.
  ''' SelectedSecurityObjects gets clones of every selected item that maps to a tree node. The list
  ''' is replaced with a new one on each press.
  ''' </summary>
  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    Dim lvi As ListViewItem = Nothing
    Dim ttn As TreeListNode = Nothing
    m_SelectedSecurityObject = Nothing
    ' Both results are reset on every press, so a rejected press leaves SelectedSecurityObject as
    ' Nothing.
    m_SelectedSecurityObjects = New ArrayList

    If Me.lvObjects.Items.Count > 0 Then
      If Me.lvObjects.SelectedItems.Count > 0 Then

        If Me.lvObjects.SelectedItems(0) IsNot Nothing Then
          lvi = Me.lvObjects.SelectedItems(0)
          ' Only the first selected item decides SelectedSecurityObject; the loop below then
          ' collects a clone for every selected item that maps to a tree node, including that
          ' first one again.
          ttn = GetTreeListNode(lvi)
          If ttn IsNot Nothing Then
            If TypeOf (ttn.Tag) Is SecurityObject Then
              Dim so As SecurityObject = CType(ttn.Tag, SecurityObject)
              m_SelectedSecurityObject = so.Clone
            End If
          End If
        End If
        If Me.lvObjects.SelectedItems IsNot Nothing Then
          If Me.lvObjects.SelectedItems.Count > 0 Then
            For Each lvi In Me.lvObjects.SelectedItems
              ttn = GetTreeListNode(lvi)
              If ttn IsNot Nothing Then
                If TypeOf (ttn.Tag) Is SecurityObject Then
                  Dim so As SecurityObject = CType(ttn.Tag, SecurityObject)
                  m_SelectedSecurityObjects.Add(so.Clone)
                End If
              End If
            Next
          End If
        End If
      End If
    End If
    ' Validation checks only the first selected item. If it has no matching tree node, the message
    ' appears and the form stays open, even if other selected items matched and were added to
    ' SelectedSecurityObjects.
    If m_SelectedSecurityObject Is Nothing Then
      NorteVo.Globals.bsMessageBox("Please select a value first...", NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Exclamation, "Validation")
      Return
    End If
    ' Status is set before Close, so a caller reading it after ShowDialog returns sees True.
    m_Status = True
    Me.Close()
  End Sub

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    ' Callers should check Status before using SelectedSecurityObject or SelectedSecurityObjects.
    m_Status = False
    Me.Close()
  End Sub
End Class
