' Runs a dialog for picking a file or folder in a server-side directory tree, to open or to save.
' The constructor sets defaults, and callers set the properties before showing the form. Load
' pings the web service and keeps the separator, OS and compression values it returns. It then
' reads the home folder, looks up the user's name and admin flag, sets up the list view, and
' starts Timer1 (which calls InitForm once) and the background worker bw. btnOK_Click builds the
' chosen path, checks the server for an existing file on save types, splits the path into the
' read-only path properties, sets Status to True and closes. The web service proxy ws is shared by
' Load and btnOK_Click and is disposed when the form closes.
Imports System.Xml
Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList.Nodes
Imports PririVex
Imports NorteVo.LanreVex
Imports ICSharpCode.SharpZipLib.Zip
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class BlueSkyOpenSaveForm
  Inherits DevExpress.XtraEditors.XtraForm

#Region " File Events "

#End Region

#Region " Controls "

#End Region

#Region " Variable Declarations "

  Private m_ReportFileNames() As String
  Private m_ReportDescriptions() As String
  Private m_ReportResultDirectory As String
  Private m_BookReports As DataSet
  Private m_InternalMessageSeparator As String

#End Region

#Region " Properties "

  Public Property CurrentServerName() As String
    Get
      Return m_CurrentServerName
    End Get
    Set(ByVal Value As String)
      m_CurrentServerName = Value
    End Set
  End Property
  Public Property ConfigureForCalledFromAdministrator() As Boolean
    Get
      Return m_ConfigureForCalledFromAdministrator
    End Get
    Set(ByVal Value As Boolean)
      m_ConfigureForCalledFromAdministrator = Value
    End Set
  End Property
  Public Property ConfigureForSharedOnly() As Boolean
    Get
      Return m_ConfigureForSharedOnly
    End Get
    Set(ByVal Value As Boolean)
      m_ConfigureForSharedOnly = Value
    End Set
  End Property
  ''' <summary>
  ''' Backed by m_CurrentArea, which defaults to ServerAreas.World. btnOK_Click uses it to choose
  ''' the name rule: Files keeps the typed name as it is, every other area gets ".XML" appended, and
  ''' PerformanceBookReports also rejects spaces, "&amp;" and "?".
  ''' </summary>
  Public Property SelectedArea() As ServerAreas
    Get
      Return m_CurrentArea

    End Get
    Set(ByVal Value As ServerAreas)
      m_CurrentArea = Value
    End Set
  End Property
  ''' <summary>
  ''' The getter returns the panel's Visible value rather than m_ShowAreaSelection. Under WinForms
  ''' rules, that value reads False while the form itself is not yet shown, even right after it is
  ''' set to True.
  ''' </summary>
  Public Property ShowAreaSelection() As Boolean
    Get
      Return pnlAreaSelection.Visible
    End Get
    Set(ByVal Value As Boolean)
      m_ShowAreaSelection = Value
      pnlAreaSelection.Visible = Value
    End Set
  End Property
  Public Property MyOrSharedArea() As MyOrSharedAreas
    Get
      Return m_MyOrSharedArea
    End Get
    Set(ByVal Value As MyOrSharedAreas)
      m_MyOrSharedArea = Value
    End Set
  End Property
  ''' <summary>
  ''' Load resets this to False. It becomes True only at the end of a successful btnOK_Click, so
  ''' Cancel, a failed Ping, a failed check or an exception all leave it False.
  ''' </summary>
  Public ReadOnly Property Status() As Boolean
    Get
      Return m_Status
    End Get
  End Property
  ''' <summary>
  ''' When the Objects tab is active and a directory node is found, btnOK_Click overwrites any value
  ''' set here with the folder path plus the typed name.
  ''' </summary>
  Public Property FullPath() As String
    Get
      Return m_FullPath
    End Get
    Set(ByVal Value As String)
      m_FullPath = Value
    End Set
  End Property
  ''' <summary>
  ''' This and the next four read-only properties are filled only by btnOK_Click on the Objects tab,
  ''' and only when the path split succeeds.
  ''' </summary>
  Public ReadOnly Property Directory() As String
    Get
      Return m_Directory
    End Get
  End Property
  Public ReadOnly Property FileName() As String
    Get
      Return m_FileName
    End Get
  End Property
  Public ReadOnly Property FileNameNoExtension() As String
    Get
      Return m_FileNameNoExtension
    End Get
  End Property
  Public ReadOnly Property RelativePath() As String
    Get
      Return m_RelativePath
    End Get
  End Property
  Public ReadOnly Property RelativePathWithFileName() As String
    Get
      Return m_RelativePathWithFileName
    End Get
  End Property
  ''' <summary>
  ''' The setter also writes the id in brackets to both user labels, for example 42 shows as "[42]".
  ''' Load uses this id to look up the user name, so it must be set before the form is shown.
  ''' </summary>
  Public Property CurrentUserId() As Integer
    Get
      Return m_CurUserId
    End Get
    Set(ByVal Value As Integer)
      m_CurUserId = Value
      lblUserId.Text = "[" + m_CurUserId.ToString + "]"
      lblUserId2.Text = "[" + m_CurUserId.ToString + "]"
    End Set
  End Property
  Public Property CurrentUserName() As String
    Get
      Return m_CurUserName
    End Get
    Set(ByVal Value As String)
      m_CurUserName = Value
    End Set
  End Property
  ''' <summary>
  ''' Backed by m_WorldsDesignerCanAccess.
  ''' </summary>
  Public Property WorldsUserCanAccess() As Hashtable
    Get
      Return m_WorldsDesignerCanAccess
    End Get
    Set(ByVal Value As Hashtable)
      m_WorldsDesignerCanAccess = Value
    End Set
  End Property
  Public Property ApplicationName() As String
    Get
      Return m_ApplicationName
    End Get
    Set(ByVal Value As String)
      m_ApplicationName = Value
    End Set
  End Property
  Public Property ApplicationArea() As ApplicationAreas
    Get
      Return m_ApplicationArea
    End Get
    Set(ByVal Value As ApplicationAreas)
      m_ApplicationArea = Value
    End Set
  End Property
  Public Property ApplicationIsUserSpecific() As Boolean
    Get
      Return m_ApplicationIsUserSpecific
    End Get
    Set(ByVal Value As Boolean)
      m_ApplicationIsUserSpecific = Value
    End Set
  End Property
  Public Property ApplicationAllowSharing() As Boolean
    Get
      Return m_ApplicationAllowSharing
    End Get
    Set(ByVal Value As Boolean)
      m_ApplicationAllowSharing = Value
    End Set
  End Property
  ''' <summary>
  ''' Of the Show flags, Load applies only ShowNewFolder, ShowDelete and ShowSharedWorkbooksTab.
  ''' They must therefore be set before the form loads to affect those controls.
  ''' </summary>
  Public Property ShowClearCache() As Boolean
    Get
      Return m_ShowClearCache
    End Get
    Set(ByVal Value As Boolean)
      m_ShowClearCache = Value
    End Set
  End Property
  Public Property ShowDelete() As Boolean
    Get
      Return m_ShowDelete
    End Get
    Set(ByVal Value As Boolean)
      m_ShowDelete = Value
    End Set
  End Property
  Public Property ShowFavorites() As Boolean
    Get
      Return m_ShowFavorites
    End Get
    Set(ByVal Value As Boolean)
      m_ShowFavorites = Value
    End Set
  End Property
  Public Property ShowNewFolder() As Boolean
    Get
      Return m_ShowNewFolder
    End Get
    Set(ByVal Value As Boolean)
      m_ShowNewFolder = Value
    End Set
  End Property
  Public Property ShowSharedWorkbooksTab() As Boolean
    Get
      Return m_ShowSharedWorkbooksTab
    End Get
    Set(ByVal Value As Boolean)
      m_ShowSharedWorkbooksTab = Value
    End Set
  End Property
  Public Property ShowContextMenu() As Boolean
    Get
      Return m_ShowContextMenu
    End Get
    Set(ByVal Value As Boolean)
      m_ShowContextMenu = Value
    End Set
  End Property

#End Region

#Region " Startup Methods "

  ''' <summary>
  ''' DialogType later decides whether OK checks the server for an existing file, and WebServiceURL
  ''' is used whenever ws is created. The rest sets defaults: World area, user name "Unknown", not
  ''' admin, and every Show flag True.
  ''' </summary>
  Public Sub New(ByVal DialogType As DialogTypes, ByVal WebServiceURL As String)

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    m_DialogType = DialogType
    m_WebServiceURL = WebServiceURL
    m_CurrentArea = ServerAreas.World
    m_FullPath = ""
    m_IsUserASysAdmin = False
    m_CurUserName = "Unknown"
    m_IgnoreEnterKey = False
    m_ItemJustDeleted = False
    m_FolderJustAdded = False
    m_InInitForm = False
    m_ShowAreaSelection = True
    m_MetadataLoadingComplete = False
    m_MetadataDS = Nothing
    m_ConfigureForSharedOnly = False
    m_ConfigureForCalledFromAdministrator = False
    m_CurrentServerName = ""
    m_ShowClearCache = True
    m_ShowDelete = True
    m_ShowFavorites = True
    m_ShowNewFolder = True
    m_ShowSharedWorkbooksTab = True
    m_ShowContextMenu = True
    m_ApplicationName = ""
    m_ApplicationArea = ApplicationAreas.Files
    m_ApplicationIsUserSpecific = True
    m_ApplicationAllowSharing = False
    ' With the tab headers hidden, the user cannot switch tabs, so only code selects a page. The
    ' shared tab and the share button start hidden.
    Tabs.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
    SharedTab.PageVisible = False
    m_MyOrSharedArea = MyOrSharedAreas.MyObjects
    btnShare.Visible = False

  End Sub

  ''' <summary>
  ''' The steps run in a fixed order: the Ping must come first because it supplies m_AppSeparator,
  ''' which the home-folder parser and later parsers need. Every web call blocks the UI thread.
  ''' </summary>
  Private Sub BlueSkyOpenSaveForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    Dim GetBlueSkyHomes As NorteVo.Parsers.GetBlueSkyHomes
    Dim NumTries As Integer = 0
    Dim jobResult As String
    Dim dStartTime As Stopwatch
    Dim parserPingResults As NorteVo.Parsers.Ping

    Dim bskyStartupPath As String = ""
    Dim logString As String = ""

    Try
      ' Status is reset to False, so an early exit or an error leaves the dialog reporting no
      ' selection.
      m_Status = False
      lblCurrentPath.Text = ""

      SetupPersonalizedSettings()

      SetupDialogForDialogType()
      ShowLoadingCircle()
      ' DoEvents lets the loading circle paint before the blocking web calls start.
      System.Windows.Forms.Application.DoEvents()

      bskyStartupPath = AppDomain.CurrentDomain.BaseDirectory
      ' Adds a trailing backslash so the joined log path is well formed, for example "C:\App"
      ' becomes "C:\App\BSOSLoad.log".
      If Not bskyStartupPath(bskyStartupPath.Length - 1) = "\" Then
        bskyStartupPath = bskyStartupPath & "\"
      End If

      If File.Exists(bskyStartupPath + "BSOSLoad.log") Then
        ' Deletes the previous trace so this load starts a fresh log. A failed delete is ignored.
        Try
          File.Delete(bskyStartupPath + "BSOSLoad.log")
        Catch ex As Exception
        End Try

      End If

      Globals.TraceLog("BSOSLoad", "Starting Form Load, UserId = " + m_CurUserId.ToString)

      ' The proxy is created only when none exists, so one created earlier is reused.
      If ws Is Nothing Then
        ws = New NorteVo.LanreVex.LanreVexWebServices
        ws.Url = m_WebServiceURL
        ws.Timeout = Globals.GetWebServiceTimeoutMilliSeconds()
      End If

      ' Do the ping test
      Globals.TraceLog("BSOSLoad", "Sending Ping Test")
      dStartTime = New Stopwatch()
      ' Only the Ping round trip is timed, and both labels show that same figure.
      dStartTime.Start()
      jobResult = ws.Ping(Globals.GenCert("Ping"))
      dStartTime.Stop()
      lblServerMsg1.Text = "Last server access: " + dStartTime.ElapsedMilliseconds.ToString + " ms"
      lblServerMsg2.Text = "Last server access: " + dStartTime.ElapsedMilliseconds.ToString + " ms"
      Globals.TraceLog("BSOSLoad", "Ping Test returned: " + dStartTime.ElapsedMilliseconds.ToString + " ms")
      parserPingResults = New Parsers.Ping(jobResult)
      ' If the server is unreachable, the form closes with Status still False.
      If parserPingResults.ReturnType = Parsers.ReturnTypes.ERROR Then
        Globals.bsMessageBox("Server is currently not available", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "Ping")
        Me.Close()
        Exit Sub
      End If

      ' These values from the Ping are kept for the parsers used later, including DoesFileExist in
      ' btnOK_Click.
      m_AppSeparator = parserPingResults.AppSeparator
      m_ServerOS = parserPingResults.ServerOS
      m_UseCompression = parserPingResults.UseCompression

      Globals.TraceLog("BSOSLoad", "Requesting BlueSky Homes")
      jobResult = ws.GetBlueSkyHomes(Globals.GenCert("GetBlueSkyHomes"))
      GetBlueSkyHomes = New Parsers.GetBlueSkyHomes(jobResult, m_AppSeparator)
      ' This home folder is the prefix that btnOK_Click removes to build the relative paths.
      m_BlueSkyHome = GetBlueSkyHomes.BlueSkyHome
      Globals.TraceLog("BSOSLoad", "Returned from getting BlueSky Homes")

      Globals.TraceLog("BSOSLoad", "Request: Is User A SysAdmin")
      Dim ds As DataSet = Nothing
      Dim dt As DataTable = Nothing
      Dim dr As DataRow = Nothing
      Dim uname As String = ""
      ' The name and admin flag change only if the first table is named USERS, has a row and holds
      ' a non-blank USER_NAME. Otherwise the name stays "Unknown" and the admin flag stays False.
      ds = ws.GetUserById(m_CurUserId, Globals.GenCert("GetUserById"))
      If ds IsNot Nothing AndAlso ds.Tables IsNot Nothing AndAlso ds.Tables.Count >= 1 Then
        dt = ds.Tables(0)
        If dt.TableName = "USERS" AndAlso dt.Rows IsNot Nothing AndAlso dt.Rows.Count > 0 Then
          dr = dt.Rows(0)
          If Not IsDBNull(dr("USER_NAME")) Then uname = dr("USER_NAME")
          If uname Is Nothing Then
            uname = ""
          End If
          If uname.Trim <> "" Then
            m_CurUserName = uname
            m_IsUserASysAdmin = ws.IsUserASysAdmin(uname, Globals.GenCert("IsUserASysAdmin"))
          End If
        End If
      End If
      Globals.TraceLog("BSOSLoad", "Returned from Request: Is User A SysAdmin")

      Globals.TraceLog("BSOSLoad", "Local work: Calling SetupListView")
      SetupListView()
      Globals.TraceLog("BSOSLoad", "Returned from: Calling SetupListView")

      Globals.TraceLog("BSOSLoad", "Local work: Timer Enabled in Form Load")
      ' Timer1 defers InitForm to its Tick handler instead of running it inside Load.
      Timer1.Enabled = True
      lblArrow.Visible = True

      bw.RunWorkerAsync()

      ' The shared tab is selected before page 0 is hidden, so the page being hidden is never the
      ' selected one.
      If m_ConfigureForSharedOnly Then
        If m_DialogType = DialogTypes.OpenSelectedAreaOnly Then
          Tabs.SelectedTabPage = SharedTab
          System.Windows.Forms.Application.DoEvents()
          Tabs.TabPages.Item(0).PageVisible = False
          System.Windows.Forms.Application.DoEvents()
        End If
      End If

      If Not m_ShowNewFolder Then
        btnNewFolder.Visible = False
      End If
      If Not m_ShowDelete Then
        btnDelete.Visible = False
      End If
      If Not m_ShowSharedWorkbooksTab Then
        SharedTab.PageVisible = False
      End If

    Catch ex As Exception
      Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
      Exit Sub
    Finally

    End Try

  End Sub

  ''' <summary>
  ''' The proxy is disposed and cleared, so any later use of ws builds a new one.
  ''' </summary>
  Private Sub BlueSkyOpenSaveForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
    If ws IsNot Nothing Then
      ws.Dispose()
    End If
    ws = Nothing
  End Sub

#End Region

#Region " Form Events "

  Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
    Try
      ' The timer is disabled before InitForm runs, so a slow InitForm is not started again by
      ' another tick. Exceptions from InitForm are swallowed.
      Timer1.Enabled = False
      Globals.TraceLog("BSOSLoad", "Local work: Timer Tick, Calling InitForm")
      InitForm()
      Globals.TraceLog("BSOSLoad", "Returned from: Calling InitForm")
    Catch ex As Exception
    Finally
      Timer1.Enabled = False
    End Try
  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
    Dim dir As BlueSkyDirectoryNode = Nothing
    Dim logString As String = ""
    Dim fi As System.IO.FileInfo
    Dim node As DevExpress.XtraTreeList.Nodes.TreeListNode
    Dim br As String = Microsoft.VisualBasic.vbCrLf
    Dim DoesFileExist As NorteVo.Parsers.DoesFileExist
    Dim jobResult As String
    Dim dStartTime As Stopwatch = Nothing

    ' Runs first, so a folder path typed into the name box moves the tree focus and leaves only
    ' the file name in the box.
    ResolveDirectory()

    ' Check that a file name was entered
    If txtFileName.Text.Trim() = "" Then
      Globals.bsMessageBox("Please enter a file name", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "Validation")
      Exit Sub
    End If

    ' Check special situtations for performance books
    If Tabs.SelectedTabPage.Text = ObjectsTab.Text Then
      If m_CurrentArea = ServerAreas.PerformanceBookReports Then
        ' InStr returns a 1-based position, or 0 when the text is not found. Because "Or" is used
        ' rather than "OrElse", all three tests always run.
        If InStr(txtFileName.Text, " ") > 0 Or InStr(txtFileName.Text, "&") > 0 Or InStr(txtFileName.Text, "?") > 0 Then
          logString += "Performance Book Reports are XML files that are served " + br
          logString += "via the web. Spaces and special characters in the " + br
          logString += "filename are not permitted for this reason"
          Globals.bsMessageBox(logString, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Information, "Validation")
          Exit Sub
        End If
      End If

      node = GetSelectedDirectoryNode()
      ' The focused node's Tag holds its BlueSkyDirectoryNode, and that node supplies the folder
      ' path.
      dir = node.Tag

      If dir IsNot Nothing Then
        m_FullPath = dir.FullPath
        ' The path gets a trailing separator so the typed name joins cleanly onto it.
        If m_FullPath(m_FullPath.Length - 1) <> "\" Then
          m_FullPath &= "\"
        End If

        If m_CurrentArea = ServerAreas.Files Then
          ' in ServerAreas.Files, the user could be entering any file name so it's okay to have .XML in the file name
          m_FullPath = m_FullPath + txtFileName.Text
        Else
          ' Outside Files, "Q1" becomes "...\Q1.XML", while "q1.xml" is kept as typed because the
          ' test ignores case.
          If Not txtFileName.Text.EndsWith(".xml", StringComparison.OrdinalIgnoreCase) Then
            m_FullPath = m_FullPath & txtFileName.Text & ".XML"
          Else
            m_FullPath = m_FullPath & txtFileName.Text
          End If
        End If

        ' Collapses doubled separators, for example when the folder path already ends in "\" and
        ' the typed name starts with "\".
        m_FullPath = m_FullPath.Replace("\\", "\")
      End If

      ' Save dialogs (but SaveDialog) refuse any existing file. A server error or an existing file
      ' leaves the dialog open with Status still False.
      If m_DialogType = DialogTypes.Save Or m_DialogType = DialogTypes.SaveAs Or m_DialogType = DialogTypes.SaveSelectedAreaOnly Then
        ' The proxy is recreated here if it was never made or has been cleared.
        If ws Is Nothing Then
          ws = New NorteVo.LanreVex.LanreVexWebServices
          ws.Url = m_WebServiceURL
          ws.Timeout = Globals.GetWebServiceTimeoutMilliSeconds()
        End If

        ShowLoadingCircle()
        dStartTime = New Stopwatch()
        dStartTime.Start()
        jobResult = ws.DoesFileExist(m_FullPath, Globals.GenCert("DoesFileExist"))
        dStartTime.Stop()
        HideLoadingCircle()

        lblServerMsg1.Text = "Last server access: " + dStartTime.ElapsedMilliseconds.ToString + " ms"
        lblServerMsg2.Text = "Last server access: " + dStartTime.ElapsedMilliseconds.ToString + " ms"

        ' The response is parsed with the separator from the Load-time Ping.
        DoesFileExist = New Parsers.DoesFileExist(jobResult, m_AppSeparator)
        If DoesFileExist.ReturnType = Parsers.ReturnTypes.ERROR Then
          Globals.bsMessageBox(DoesFileExist.ErrorMessage, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
          Exit Sub
        Else
          If DoesFileExist.FileExists Then
            Globals.bsMessageBox(txtFileName.Text + " already exists.  You cannot overwrite an existing file", bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
            Exit Sub
          End If
        End If
      End If

      ' FileInfo only splits the path. Every occurrence of the home folder is removed: with home
      ' "D:\BlueSky", "D:\BlueSky\World\Q1.XML" gives RelativePath "\World" and
      ' RelativePathWithFileName "\World\Q1.XML". Any exception is shown and the dialog stays
      ' open with Status still False.
      Try
        fi = New FileInfo(m_FullPath)
        m_FileName = fi.Name
        m_Directory = fi.DirectoryName
        m_RelativePath = (fi.DirectoryName).Replace(m_BlueSkyHome, "")
        m_RelativePathWithFileName = (m_FullPath).Replace(m_BlueSkyHome, "")
        m_FileNameNoExtension = Path.GetFileNameWithoutExtension(m_FileName)

      Catch ex As Exception
        Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OkOnly, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Exit Sub
      End Try

    End If

    ' On the shared tab the Objects-tab path building is skipped. After
    ' GetSelectedShareFile(False), Status is set to True without any server check.
    If Tabs.SelectedTabPage.Text = SharedTab.Text Then
      GetSelectedShareFile(False)
    End If


    m_Status = True
    Me.Close()
  End Sub

  ''' <summary>
  ''' Closes with Status False, so the caller must ignore the path properties.
  ''' </summary>
  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    m_Status = False
    Me.Close()
  End Sub

  ''' <summary>
  ''' Reloads the tree, refocuses the node found for ParentFullPath, records the deleted flag and
  ''' clears the name box.
  ''' </summary>
  Public Sub RefreshDialog(ByVal ParentFullPath As String, ByVal ItemDeletedFlag As Boolean)
    LoadDirTree()
    ' A Nothing path is treated as empty, which skips the refocus.
    If ParentFullPath Is Nothing Then ParentFullPath = ""
    If ParentFullPath.Trim <> "" Then
      DirTree.SetFocusedNode(FindTreeListNode(ParentFullPath))
    End If
    m_ItemJustDeleted = ItemDeletedFlag
    txtFileName.Text = ""
  End Sub
  Public Sub SetFileName(ByVal FileName As String)
    txtFileName.Text = FileName
  End Sub

  Private Sub BlueSkyOpenSaveForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
    ShowLoadingCircleOnFormResize()
  End Sub

  ''' <summary>
  ''' Enter submits only when the text contains ".XML" (any case) or has no backslash. For example,
  ''' "Q1" and "World\Q1.xml" submit, but "World\Sub" only moves the tree focus to that folder.
  ''' </summary>
  Private Sub txtFileName_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFileName.KeyUp
    If e.KeyCode = Keys.Enter Then
      If InStr(txtFileName.Text.ToUpper, ".XML") > 0 Or InStr(txtFileName.Text.ToUpper, "\") = 0 Then
        btnOK_Click(sender, e)
      End If
      ResolveDirectory()
    End If
  End Sub

  ''' <summary>
  ''' Always returns True. Only text containing a backslash is processed. If no tree node matches
  ''' the extracted path, the focus and the name box are left unchanged.
  ''' </summary>
  Private Function ResolveDirectory() As Boolean
    Dim bsd As New BlueSkyDirectory
    Dim ret As Boolean = True
    Dim filenameWithPath As String = txtFileName.Text
    ' InStr's Integer result is used as a Boolean here, so any nonzero position counts as True.
    If InStr(filenameWithPath, "\") Then
      Dim extractedPath As String
      ' The folder part is split off only when the text contains ".xml", in any case. Otherwise the
      ' whole text is treated as a folder path.
      If InStr(filenameWithPath.ToUpper, ".XML") Then
        extractedPath = bsd.ExtractPath(filenameWithPath)
      Else
        extractedPath = filenameWithPath
      End If
      ' Normalises the path to one leading backslash and no trailing one, for example "World\Sub\"
      ' becomes "\World\Sub" before the node lookup.
      If Not extractedPath.StartsWith("\") Then
        extractedPath = "\" + extractedPath
      End If
      If extractedPath.EndsWith("\") Then
        extractedPath = extractedPath.Substring(0, extractedPath.Length - 1)
      End If

      Dim filename As String
      If InStr(filenameWithPath.ToUpper, ".XML") Then
        filename = bsd.ExtractFileName(filenameWithPath)
      Else
        filename = ""
      End If

      Dim tn As TreeListNode = FindTreeListNodeByRelativePath(extractedPath)
      If tn IsNot Nothing Then
        DirTree.FocusedNode = tn
        ' For folder-only text the file name is empty, so a successful lookup clears the name box.
        txtFileName.Text = filename
      End If

    End If
    Return ret
  End Function

#End Region

End Class
