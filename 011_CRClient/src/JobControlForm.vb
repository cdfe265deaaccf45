' Job control window: it connects to the server through a SmartConnection, lists the application
' domains the user may work in, browses each domain's job folders in JobsTree, and shows one
' status row per job in JobsList, which LoopTimer keeps refreshing. Server replies arrive as
' CRProcessCommand objects. They come straight from the connection at first and through the
' m_SendAndWait wrapper once InitSetup has run, and CRServerConnection_DataReceived hands each
' reply command to a Process* method that updates the view. Toolbar and menu actions take the
' single selected row, build a CRJobWorld from its name plus m_CurAppDomain and m_CurRelativePath,
' and send a command. Compile, document and ping requests instead wait in a modal
' CRSendAndWaitForm, with LoopTimer paused. State shared across these paths includes m_AppDomains,
' m_CurAppDomain, m_CurRelativePath, ADPath and m_BuildingDirectory, and a lost connection flows
' from CRServerConnection_ConnectionClosed into ReTryReConnect.
#Region " Imports "

Imports PelreTo.PririRia
Imports CRAdmin.CRAdmin
Imports CRUsersRoles.CRAdmin.CRSecurityCheck

#End Region

Public Class JobControlForm

#Region " Class Level Declarations "
    Private Declare Function SendMessageAPI Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Const WM_SETREDRAW = 11
    ''' <summary>
    ''' Mutable counter stored in mPaintFrozenHT so that nested FreezePainting True/False pairs can
    ''' be counted per control. It is a class rather than a structure, so the instance fetched from
    ''' the Hashtable is the stored one and incrementing it changes the count in the table.
    ''' </summary>
    Private Class PaintFrozenCount
        Public Count As Integer
    End Class

    ''' <summary>
    ''' The live server link. It is replaced by every Connect and every reconnect attempt, and set
    ''' to Nothing whenever an attempt does not come up valid, which is why most users test it for
    ''' Nothing or call ValidateConnection before sending.
    ''' </summary>
    Private CRServerConnection As SmartConnection
    ''' <summary>
    ''' Set when SendClientInfoToServer has actually sent the client details, and forced True by
    ''' Timer1_Tick once it accepts the connection. Timer1_Tick reads it together with
    ''' m_ValidConnection to tell which handshake stage has been reached.
    ''' </summary>
    Private m_ClientInfoSent As Boolean
    ''' <summary>
    ''' Counts Timer1 ticks while neither a valid connection nor sent client info has been seen.
    ''' Once it exceeds the configured ServerTimeout, Timer1 stops and the no-response path runs.
    ''' Connect and Load reset it to 0.
    ''' </summary>
    Private m_NumTicks As Integer
    ''' <summary>
    ''' Hidden owner window for the help viewer, created on first use by btnHelp or lblHelp and
    ''' reused after that.
    ''' </summary>
    Private m_HelpForm As Form
    ''' <summary>
    ''' True after Connect fails to validate or after Timer1_Tick has already reported no response.
    ''' It keeps the no-response message and the reconnect call from firing a second time for the
    ''' same failure.
    ''' </summary>
    Private m_NoServerResponse As Boolean
    ''' <summary>
    ''' Created by InitSetup. From then on it carries the ordinary requests and raises replies,
    ''' time-outs and closures into this form. It is Nothing until InitSetup runs, so each request
    ''' method checks it before sending.
    ''' </summary>
    Private m_SendAndWait As CRSendAndWait
    ''' <summary>
    ''' Domains sent by the server, either inside the CRConnObject of SENDCLIENTINFO or as the reply
    ''' to ADMIN_REQUESTAPPDOMAINLIST. The combo box holds only their names, so every lookup goes
    ''' back to this array and matches names ignoring case.
    ''' </summary>
    Private m_AppDomains() As CRApplicationDomain
    ''' <summary>
    ''' Domain for the combo box's current selection, looked up by SetupVarPointers, RefreshTree and
    ''' ProcessGetAppDomains. While it is Nothing, RefreshJobsView does nothing and every job action
    ''' shows an error instead of sending.
    ''' </summary>
    Private m_CurAppDomain As CRApplicationDomain
    ''' <summary>
    ''' Folder under the domain whose jobs are listed: "\" for the Jobs root, or a form such as
    ''' "\Daily\" below it. Status entries are shown only when their JobPath equals it, ignoring
    ''' case, and it is passed to CRJobWorld as the job's relative path.
    ''' </summary>
    Private m_CurRelativePath As String
    ''' <summary>
    ''' When set, the next status reply clears JobsList completely, columns included, before filling
    ''' it. SetupVarPointers sets it on every folder change, and ProcessJobStatusFile clears it
    ''' after the rebuild.
    ''' </summary>
    Private m_RebuildListFlag As String
    ''' <summary>
    ''' Set by Timer1_Tick when it accepts the connection, which also turns Timer1 off.
    ''' </summary>
    Private m_ValidConnection As Boolean
    ''' <summary>
    ''' Tree node whose folder listing was last requested. ProcessDirectoryInfo adds the returned
    ''' folders under this node, so only one listing can be outstanding at a time.
    ''' </summary>
    Private LastFullPathRequestNode As System.Windows.Forms.TreeNode
    ''' <summary>
    ''' Log file of the last ADMIN_REQUESTJOBLOG. It is saved at request time because
    ''' ProcessRequestLog needs it, together with m_LastJobName, to build the log viewer when the
    ''' reply arrives.
    ''' </summary>
    Private m_LastLogRequest As String
    Private m_LastJobName As String
    ''' <summary>
    ''' Re-entry guard. While ReTryReConnect runs, and after Closing has set it,
    ''' CRServerConnection_ConnectionClosed returns at once instead of starting another reconnect.
    ''' </summary>
    Private m_InReTryConnect As Boolean
    ''' <summary>
    ''' Listing being processed by ProcessDirectoryInfo. It is cleared before each request and again
    ''' in that method's Finally.
    ''' </summary>
    Private DirInfo As CRServerDirectoryInfo
    ''' <summary>
    ''' Domain file path with a trailing backslash. JobsTree_BeforeExpand joins it with the domain
    ''' name and the node path to build the server folder it requests.
    ''' </summary>
    Private ADPath As String
    ''' <summary>
    ''' When True, EnumerateDirs also adds .xml files as leaf nodes. Load sets it False.
    ''' </summary>
    Private m_ShowFiles As Boolean
    ''' <summary>
    ''' True until the first LoopTimer tick after Load or after a folder listing. That tick switches
    ''' the interval from the short startup value to ctlRefreshEvery seconds. While it is True,
    ''' changes to ctlRefreshEvery do not touch the timer.
    ''' </summary>
    Private m_JustIn As Boolean
    ''' <summary>
    ''' True from RequestDirectoryInfo until ProcessDirectoryInfo finishes. LoopTimer_Tick and
    ''' RefreshJobsView skip their work while it is set, so no status request is sent while a folder
    ''' listing is pending.
    ''' </summary>
    Private m_BuildingDirectory As Boolean
    ''' <summary>
    ''' Upper-cased host name and one address of this machine, both collected by Connect and sent
    ''' back in PROCESSCLIENTINFO.
    ''' </summary>
    Private m_ClientDNSName As String
    Private m_ClientIPAddress As String
    ''' <summary>
    ''' Server address, port and credentials from the constructor. Connect uses the address and
    ''' port, and ShowMonitor passes all four to each JobMonitorForm. ReTryReConnect uses
    ''' Globals.ServerIPAddress and Globals.ServerPort instead.
    ''' </summary>
    Private m_ServerIP As String
    Private m_ServerPort As String
    Private m_User As String
    Private m_Pwd As String
    ''' <summary>
    ''' Most recent full status reply, including jobs in folders other than the current one.
    ''' CompileALLJobs walks it to compile every job it lists.
    ''' </summary>
    Private m_LastFullJobStatusCollection As CRJobStatusCollection
    ''' <summary>
    ''' FreezePainting counters, keyed by the control's hash code, each holding a PaintFrozenCount.
    ''' </summary>
    Private mPaintFrozenHT As New Hashtable
    ''' <summary>
    ''' Cleared whenever the list is rebuilt, so ProcessJobStatusFile adds the six columns again and
    ''' reattaches the image list.
    ''' </summary>
    Private m_ColumnsCreated As Boolean
    Private m_ImagesCreated As Boolean
    ''' <summary>
    ''' Application base directory with a trailing backslash. The help file is looked up there.
    ''' </summary>
    Private ThePath As String
    ''' <summary>
    ''' Set by ForceCollapsedNodeRefresh so the following status reply does not expand the node the
    ''' user just collapsed. That reply clears it again.
    ''' </summary>
    Private m_IsCollapsing As Boolean
#End Region

#Region " Constructor "

    ''' <summary>
    ''' Only stores the connection details. Nothing connects until the Load handler calls Connect,
    ''' so no request works before the form has loaded.
    ''' </summary>
    Public Sub New(ByVal ServerIP As String, ByVal Port As String, ByVal User As String, ByVal Pwd As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_ServerIP = ServerIP
        m_ServerPort = Port
        m_User = User
        m_Pwd = Pwd

    End Sub

#End Region

#Region " - Events - "
    Private m_NoConnectionMessageBoxSent As Boolean
    ''' <summary>
    ''' Raised by mnuOpenDesign_Click with the job's design file path and its domain name. Opening
    ''' the design is left to whoever handles the event.
    ''' </summary>
    Public Event OpenDesign(ByVal JobXMLPath As String, ByVal AppDomainName As String)
    ''' <summary>
    ''' Raised after a compile run with the design file paths of the jobs that compiled without
    ''' errors.
    ''' </summary>
    Public Event RefreshLastCompiledDate(ByVal jobList As ArrayList)
#End Region

#Region " Form Load/Unload "

    ''' <summary>
    ''' Resets every state flag, sets up the list and the scheduler button, then connects. The
    ''' resets must come before Connect, because Connect starts Timer1 and its tick reads these
    ''' flags.
    ''' </summary>
    Private Sub JobControlForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ThePath = System.AppDomain.CurrentDomain.BaseDirectory
        ' Adds a trailing backslash so file names can be appended directly; for example "C:\App"
        ' becomes "C:\App\".
        If ThePath.Substring(ThePath.Length - 1) <> "\" Then ThePath += "\"
        HelpProvider1.HelpNamespace = ThePath & "VISHelp.chm"

        m_ValidConnection = False
        m_NumTicks = 0
        m_ClientInfoSent = False
        m_AppDomains = Nothing
        m_ShowFiles = False
        m_JustIn = True
        m_ColumnsCreated = False
        m_ImagesCreated = False
        m_RebuildListFlag = True
        m_BuildingDirectory = False
        m_IsCollapsing = False
        m_NoConnectionMessageBoxSent = False
        m_InReTryConnect = False
        Call SetupListView()

        ' The scheduler button starts enabled. It is disabled only when a SCHEDULING scheme exists
        ' and its OnOff is 0; having no schemes or no such scheme leaves it enabled.
        btnScheduler.Enabled = True
        btnDeleteJob.Visible = False
        btnHelp.Visible = False
        If Globals.ClientSchemes IsNot Nothing Then
            Dim schedulingScheme As SmartX.VelleRio.VISScheme = Nothing
            schedulingScheme = Globals.ClientSchemes.GetScheme("SCHEDULING")
            If schedulingScheme IsNot Nothing Then
                If schedulingScheme.OnOff = 0 Then
                    btnScheduler.Enabled = False
                End If
            End If
        End If

        ' Connect starts Timer1 on success, and Timer1_Tick continues the setup from there.
        Call Connect()

    End Sub

#Region " - Reconnect Support - "
    'These are called from the Main Form (VBXChangeForm) when the connection to the server is detected as lost,
    'So, we want the open forms that work with objects on the server to act accordingly, by either changing their status
    'bar text, or by closing.  Depending on the design of the form, and what it does on a regular timebase, such as refreshing
    'its object from the server, it may be best to close it, or change the status bar to alert the user of the condition.
    ' - These delegates are used from the calling thread to check for InvokeRequired
    ' - These SubProcedures contain the code that is executed on the right thread, by Invoke.

    Public Sub TryReconnecting(ByVal str As String)
        ' Runs ReTryReConnect on the UI thread. Invoke blocks the calling thread until the
        ' reconnect attempts finish, and any exception thrown by Invoke is discarded.
        If Me.InvokeRequired Then
            Try
                Me.Invoke(New TryReconnectDelegate(AddressOf ReTryReConnect), New Object() {str})
            Catch ex As Exception

            End Try
        Else
            ReTryReConnect(str)
        End If
    End Sub
    Public Delegate Sub TryReconnectDelegate(ByVal str As String)

    ''' <summary>
    ''' When called off the UI thread, it calls itself again through Invoke, and that second call
    ''' takes the Else branch.
    ''' </summary>
    Public Sub SetCursor(ByVal c As Windows.Forms.Cursor)
        If Me.InvokeRequired Then
            Me.Invoke(New SetCursorDelegate(AddressOf SetCursor), New Object() {c})
        Else
            Me.Cursor = c
        End If
    End Sub
    Public Delegate Sub SetCursorDelegate(ByVal c As Windows.Forms.Cursor)

    ''' <summary>
    ''' Same self-invoking pattern. ProcessGetAppDomains and RefreshJobsView use it to close the
    ''' form after a blocking message box.
    ''' </summary>
    Public Sub CloseForm(ByVal msg As String)
        If Me.InvokeRequired Then
            Me.Invoke(New CloseFormDelegate(AddressOf CloseForm), New Object() {msg})
        Else
            Me.Close()
        End If
    End Sub
    Public Delegate Sub CloseFormDelegate(ByVal msg As String)

    ''' <summary>
    ''' Forwards to ServerStatusChanged on the UI thread, which writes sbStatus and pumps messages.
    ''' </summary>
    Public Sub SetServerStatusBarText(ByVal str As String)
        If Me.InvokeRequired Then
            Me.Invoke(New SetStatusBarTextDelegate(AddressOf ServerStatusChanged), New Object() {str})
        Else
            ServerStatusChanged(str)
        End If
    End Sub
    Public Delegate Sub SetStatusBarTextDelegate(ByVal str As String)
#End Region

#End Region

#Region " Private SubProcedures "

    ''' <summary>
    ''' Detail view with ascending sort, so rows are kept in order by their Job text no matter when
    ''' ProcessJobStatusFile adds them.
    ''' </summary>
    Private Sub SetupListView()
        JobsList.View = View.Details
        JobsList.LabelEdit = False
        JobsList.AllowColumnReorder = False
        JobsList.CheckBoxes = False
        JobsList.FullRowSelect = True
        JobsList.GridLines = False
        JobsList.Sorting = SortOrder.Ascending
    End Sub

    ''' <summary>
    ''' Collects this machine's details, drops any old connection, and opens a new SmartConnection.
    ''' Only a connection that comes up valid gets the raw DataReceived and ConnectionClosed
    ''' handlers and starts Timer1, which then watches for the handshake.
    ''' </summary>
    Private Sub Connect()
        Dim ClientInfo As New CRClientInfo
        Dim CRGF As New CRGlobalFunctions
        Dim Index As Integer
        Dim Index2 As Integer
        Dim IPaddr As System.Net.IPAddress
        Dim topOctet As Integer
        Dim IPSplit As String()

        m_ValidConnection = False
        m_ClientInfoSent = False
        m_NumTicks = 0

        ' Host name is upper-cased before it is sent to the server.
        m_ClientDNSName = UCase(System.Net.Dns.GetHostName)
        Index = 0
        topOctet = 0
        Index2 = 0
        ' Picks the first address whose text splits into exactly four dotted parts, which is the
        ' first IPv4 entry. For example, with an IPv6 entry followed by an IPv4 entry the loop
        ' stops at Index 1. If none qualifies, Index2 stays 0 and the first address is used.
        For Index = 0 To System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList.GetUpperBound(0) Step 1
            IPaddr = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(Index)
            If Not IPaddr Is Nothing Then
                IPSplit = IPaddr.ToString.Split(New Char() {"."c})
                If IPSplit IsNot Nothing AndAlso IPSplit.GetUpperBound(0) = 3 Then
                    Index2 = Index
                    Exit For
                End If
            End If
        Next
        ' If indexing fails, the first address is used as long as the list is not empty. With an
        ' empty list, m_ClientIPAddress keeps whatever value it had before.
        Try
            m_ClientIPAddress = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(Index2).ToString
        Catch ex As Exception
            If System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList.GetUpperBound(0) >= 0 Then
                m_ClientIPAddress = System.Net.Dns.GetHostEntry(System.Net.Dns.GetHostName).AddressList(0).ToString
            End If
        End Try

        ' An old connection that still reports valid is disconnected before it is replaced.
        If CRGF.ValidateConnection(CRServerConnection, False) Then
            CRServerConnection.Disconnect()
            CRServerConnection = Nothing
        End If

        Try
            CRServerConnection = New PelreTo.PririRia.SmartConnection
            ' The reply handlers work this form's controls, so replies are raised on its thread.
            Call CRServerConnection.Synchronize(Me)
            ' A connection that is not valid after ConnectTo is discarded, so the
            ' ValidateConnection check below treats it as a failure.
            Call CRServerConnection.ConnectTo(m_ServerIP, m_ServerPort)
            If CRServerConnection IsNot Nothing Then
                If Not CRServerConnection.ConnectionValid Then CRServerConnection = Nothing
            Else
                ServerStatusChanged("Unable to connect to server")
            End If
            ' On success, Timer1 starts watching for the handshake. The raw DataReceived handler
            ' carries replies until InitSetup swaps it for m_SendAndWait.
            If CRGF.ValidateConnection(CRServerConnection, False) Then
                m_NoServerResponse = False
                Timer1.Enabled = True
                AddHandler CRServerConnection.DataReceived, AddressOf CRServerConnection_DataReceived
                AddHandler CRServerConnection.ConnectionClosed, AddressOf CRServerConnection_ConnectionClosed
            Else
                ' On failure, Timer1 stays off, so nothing more happens until a reconnect or
                ' another Connect.
                m_NoServerResponse = True
                Timer1.Enabled = False
            End If
        Catch ex As Exception
            MsgBox(ProcessException(ex, "Connect"), MsgBoxStyle.Exclamation, "Error")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Pings the server and returns the String payload of the PROCESSPING reply. It returns "" on a
    ''' time-out, a reply of another type, or an error, and returns "Reconnecting" at once after
    ''' calling Connect when the connection is not valid. LoopTimer and list painting are held off
    ''' during the wait.
    ''' </summary>
    Function ValidateServerConnection() As String
        Dim s As String = ""
        Dim myTimedConnection As CRSendAndWaitForm = Nothing
        Dim TimeoutMsg As CRProcessCommand = Nothing

        Try
            If Not CRServerConnection.ConnectionValid Then
                Call Connect()
                Return "Reconnecting"
            Else
                LoopTimer.Enabled = False
                SetCursor(Cursors.WaitCursor)
                FreezePainting(JobsList) = True
                ServerStatusChanged("Validating Connection...")

                ' This wait form gets a fixed value of 600 instead of Globals.ServerWaitTime.
                myTimedConnection = New CRSendAndWaitForm(CRServerConnection, 600)
                TimeoutMsg = New CRProcessCommand("PING", CRProcessCommand.CRCommandState.Ask)
                TimeoutMsg.ObjectToProcess = New CRSimpleMessage("OK")
                myTimedConnection.SendObject = TimeoutMsg
                ' The dialog sends the ping itself when shown and stays hidden. ShowDialog returns
                ' once a reply with command PROCESSPING arrives or the wait runs out.
                myTimedConnection.SendOnShowDialog = True
                myTimedConnection.HideWindow = True
                myTimedConnection.ExpectedReturnCommand = "PROCESSPING"

                myTimedConnection.ShowDialog()
                ' Only a reply that did not time out and whose payload is a String is returned;
                ' anything else leaves s as "".
                If myTimedConnection.TimedOutFlag = False Then
                    If (myTimedConnection.ReturnObject IsNot Nothing) Then
                        If TypeOf myTimedConnection.ReturnObject Is CRProcessCommand Then
                            If TypeOf CType(myTimedConnection.ReturnObject, CRProcessCommand).ObjectToProcess Is String Then
                                s = CType(CType(myTimedConnection.ReturnObject, CRProcessCommand).ObjectToProcess, String)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            SetCursor(Cursors.Default)
            MsgBox(ProcessException(ex, "mnuDocumentAllJobs"), MsgBoxStyle.Exclamation, "Error")
        Finally
            ' Always restored here: painting, cursor, status text and LoopTimer. The wait form is
            ' then re-armed on the connection with the global wait time before its events are
            ' unhooked and it is disposed.
            FreezePainting(JobsList) = False
            SetCursor(Cursors.Default)
            ServerStatusChanged("Connected to: " & Globals.ServerIPAddress)
            Application.DoEvents()
            LoopTimer.Enabled = True
            If myTimedConnection IsNot Nothing Then
                myTimedConnection.Reset(CRServerConnection, Globals.ServerWaitTime)
                myTimedConnection.UnHookEvents()
                myTimedConnection.Dispose()
                myTimedConnection = Nothing
            End If
        End Try
        Return s
    End Function


    ''' <summary>
    ''' Runs on the UI thread through TryReconnecting. It drops the dead connection and makes up to
    ''' three fresh connection attempts to the globally configured server, sleeping one second after
    ''' each attempt that comes up invalid. m_InReTryConnect stays True throughout, so any
    ''' ConnectionClosed raised meanwhile is ignored.
    ''' </summary>
    Private Sub ReTryReConnect(ByVal str As String)

        Dim sClient As String = ""

        Dim CRCF As CRAppConfig.CR.CRConfigFile
        Dim index As Integer = 0
        Dim ConnectAttempts As Integer
        Dim ConnectSuccess As Boolean
        Dim ServerTimeout As Integer
        Dim BaseDir As String

        Dim Retry As Integer = 0

        ' For example, if the first two attempts are invalid and the third is valid, the user sees
        ' about two seconds of waiting and then "Connected to:".
        ConnectAttempts = 3
        ConnectSuccess = False


        Try
            Me.Cursor = Cursors.WaitCursor
            m_InReTryConnect = True
            CRCF = New CRAppConfig.CR.CRConfigFile
            ' The timeout is read once, and the config object is cleaned up immediately after.
            ServerTimeout = CRCF.ConfigSettings.ServerTimeout
            CRCF.Cleanup()
            CRCF = Nothing

            BaseDir = System.AppDomain.CurrentDomain.BaseDirectory
            If BaseDir.Substring(BaseDir.Length - 1) <> "\" Then BaseDir += "\"

            CRServerConnection.Disconnect()
            CRServerConnection = Nothing
            ' Attempt numbers 1 to 3 are shown in the status bar.
            For index = 1 To ConnectAttempts
                Try
                    SetServerStatusBarText("Attempting to auto re-connect: " & index.ToString)
                    CRServerConnection = New PelreTo.PririRia.SmartConnection
                    CRServerConnection.Synchronize(Me)
                    CRServerConnection.ConnectTo(Globals.ServerIPAddress, Globals.ServerPort, False)
                    If CRServerConnection IsNot Nothing Then
                        If Not CRServerConnection.ConnectionValid Then
                            CRServerConnection = Nothing
                            SetServerStatusBarText("Waiting 1 second to attempt auto re-connect")
                            System.Threading.Thread.Sleep(1000)
                        Else
                            ' An existing m_SendAndWait is pointed at the new connection with
                            ' Reset, so the event hooks added by InitSetup are kept. Only when
                            ' none exists does InitSetup build one, and it does not request the
                            ' domain list again.
                            If m_SendAndWait IsNot Nothing Then
                                m_SendAndWait.Reset(CRServerConnection, ServerTimeout)
                            Else
                                Call InitSetup(False)
                            End If
                            SetServerStatusBarText("Connected to: " & Globals.ServerIPAddress)
                            ConnectSuccess = True
                            Exit For
                        End If
                    End If
                Catch ex As Exception
                    ' Any exception ends all attempts right after its message is shown.
                    ' ConnectSuccess stays False, so the "Unable to auto re-connect" message
                    ' follows.
                    MsgBox(ex.Message)
                    Exit For
                End Try
            Next

            If Not ConnectSuccess Then
                SetServerStatusBarText("Server has disconnected")
                MsgBox("Unable to auto re-connect to the server, please make sure the server is running, and that you have a valid network connection", MsgBoxStyle.Exclamation, "Error")
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        Finally
            ' The cursor and the guard flag are restored even when an error escaped the loop.
            Me.Cursor = Cursors.Default
            m_InReTryConnect = False
        End Try

    End Sub
#End Region

#Region " Winsock "

    ' Handler to process data
    Private Sub CRServerConnection_DataReceived(ByVal data As Object)
        ' Central dispatcher for server replies. It handles only CRProcessCommand objects, matched
        ' by exact Command text; other objects and unknown commands are ignored. It is fed by the
        ' raw connection until InitSetup runs and by m_SendAndWait.ServerResponse afterwards. Each
        ' branch restores the default cursor before handing the payload to its Process* method.
        If TypeOf data Is CRProcessCommand Then
            Dim p As CRProcessCommand = data
            Select Case p.Command
                Case "SENDCLIENTINFO"
                    SetCursor(Cursors.Default)
                    SendClientInfoToServer(p.ObjectToProcess)
                Case "PROCESSSERVERERROR"
                    SetCursor(Cursors.Default)
                    Globals.BuildServerErrorMessage(p.ObjectToProcess)
                Case "ADMIN_PROCESSAPPDOMAINLIST"
                    SetCursor(Cursors.Default)
                    ProcessGetAppDomains(p.ObjectToProcess)
                Case "PROCESSDIRECTORYINFO"
                    SetCursor(Cursors.Default)
                    ProcessDirectoryInfo(p.ObjectToProcess)
                Case "PROCESSJOBSTATUSFILE"
                    SetCursor(Cursors.Default)
                    ProcessJobStatusFile(p.ObjectToProcess)
                Case "PROCESSSTARTPROCESS"
                    SetCursor(Cursors.Default)
                    ProcessStartProcess(p.ObjectToProcess)
                Case "PROCESSSTOPPROCESS"
                    SetCursor(Cursors.Default)
                    ProcessStopProcess(p.ObjectToProcess)
                Case "PROCESSRESETPROCESS"
                    SetCursor(Cursors.Default)
                    ProcessResetProcess(p.ObjectToProcess)
                Case "PROCESSFORCERESETPPROCESS"
                    SetCursor(Cursors.Default)
                    ProcessForceResetProcess(p.ObjectToProcess)
                Case "PROCESSDELETEJOBRETURN"
                    SetCursor(Cursors.Default)
                    ProcessDeleteJobReturn(p.ObjectToProcess)
                Case "PROCESSREQUESTLOG"
                    SetCursor(Cursors.Default)
                    ProcessRequestLog(p.ObjectToProcess)
            End Select
        End If
    End Sub

    'SendClientInfoToServer - This is an initial one time call to send server needed info about the client
    ', such as DNS Name and IP Address, It is here so that the network package only goes in one direction
    ', server to client(s), client to server(s)
    Public Sub SendClientInfoToServer(ByVal obj As Object)
        ' Answers SENDCLIENTINFO. It keeps any domain list carried in a CRConnObject, then replies
        ' with PROCESSCLIENTINFO containing the host name and address gathered by Connect.
        ' m_ClientInfoSent is set only when the send actually happens.
        Dim ClientInfo As New CRClientInfo
        Dim SendPackage As New CRProcessCommand("PROCESSCLIENTINFO", CRProcessCommand.CRCommandState.Ask)

        ' Keeping the domains here lets Timer1_Tick fill the combo box directly from them, without
        ' sending ADMIN_REQUESTAPPDOMAINLIST.
        If TypeOf obj Is CRConnObject Then
            m_AppDomains = CType(obj, CRConnObject).AppDomains
        End If

        'Send client info right away.
        ClientInfo.DNSName = m_ClientDNSName
        ClientInfo.IPAddress = m_ClientIPAddress
        SendPackage.ObjectToProcess = ClientInfo
        Dim CRGF As New CRGlobalFunctions
        If CRGF.ValidateConnection(CRServerConnection, True) Then
            CRServerConnection.Send(SendPackage)
            m_ClientInfoSent = True
        End If
        CRGF = Nothing
    End Sub

#Region " - Call these from anywhere in the client - "
    ''' <summary>
    ''' Asks for the domain list through m_SendAndWait. Before InitSetup has created it, this does
    ''' nothing. The reply returns as ADMIN_PROCESSAPPDOMAINLIST and goes to ProcessGetAppDomains.
    ''' </summary>
    Public Sub GetAppDomains()
        Dim CRGF As New CRGlobalFunctions
        Dim SendPackage As CRProcessCommand

        If m_SendAndWait IsNot Nothing Then
            SendPackage = New CRProcessCommand("ADMIN_REQUESTAPPDOMAINLIST", CRProcessCommand.CRCommandState.Ask)
            SendPackage.ObjectToProcess = Nothing
            If CRGF.ValidateConnection(CRServerConnection, True) Then
                m_SendAndWait.Send(SendPackage)
            End If
            CRGF = Nothing
        End If
    End Sub

#End Region

#End Region

#Region " Create Specific Data Views "

    ''' <summary>
    ''' Refills the domain combo box and builds the root Jobs node. A new array replaces
    ''' m_AppDomains only when obj is one, so Timer1_Tick can pass the stored array back in. If the
    ''' filtered list is empty, the form closes.
    ''' </summary>
    Private Sub ProcessGetAppDomains(ByVal obj As Object)
        Dim objCRCF As CRAppConfig.CR.CRConfigFile = Nothing
        Dim vboAD As CRApplicationDomain
        Dim FavoriteAppDomain As String = ""
        Dim FavoriteIndex As Integer = 0
        If TypeOf obj Is CRApplicationDomain() Then
            m_AppDomains = CType(obj, CRApplicationDomain())
        End If

        If m_AppDomains IsNot Nothing Then
            cboAppDomains.Items.Clear()

            Dim vCRsec As New CRUsersRoles.CRAdmin.CRSecurityCheck(Globals.MyCurrentRoles)
            ' A domain is listed when the security check answers Yes for job control, or when the
            ' current user is an admin.
            For Each vboAD In m_AppDomains
                'Only show Apps that the user has sercurity rights to.
                If vCRsec.CanUserJobControlIn(vboAD.m_ApplicationDomainName) = SecurityAnswers.Yes Or Globals.MyUserRoles.Users(Globals.CurrentUsername).IsAdmin Then
                    cboAppDomains.Items.Add(vboAD.m_ApplicationDomainName)
                End If

            Next
            vCRsec = Nothing

            ' The favourite falls back to "SharedDomain" when the setting is Nothing, blank, or
            ' cannot be read.
            Try
                objCRCF = New CRAppConfig.CR.CRConfigFile
                FavoriteAppDomain = objCRCF.ConfigSettings.FavoriteAppDomain
                If FavoriteAppDomain Is Nothing Then FavoriteAppDomain = "SharedDomain"
                If FavoriteAppDomain.Trim = "" Then FavoriteAppDomain = "SharedDomain"
            Catch ex As Exception
                FavoriteAppDomain = "SharedDomain"
            Finally
                objCRCF.Cleanup()
            End Try

            objCRCF = Nothing

            ' FindStringExact ignores case. A favourite that is no longer listed selects the first
            ' item instead. Setting SelectedIndex raises cboAppDomains_SelectedIndexChanged, which
            ' rebuilds the tree and saves the favourite back.
            If cboAppDomains.Items.Count > 0 Then
                FavoriteIndex = cboAppDomains.FindStringExact(FavoriteAppDomain.Trim)
                If FavoriteIndex < 0 Then
                    FavoriteIndex = 0
                End If
                cboAppDomains.SelectedIndex = FavoriteIndex
            Else
                MsgBox("Application Domain list is empty, you may not have proper security access to any Application Domains", MsgBoxStyle.OkOnly, "Warning")
                CloseForm("")
                Exit Sub
            End If

            ' The selected name is matched back to its domain object ignoring case; if names
            ' repeat, the last match wins.
            Dim CurAppDomain As String = CType(cboAppDomains.Items(cboAppDomains.SelectedIndex), String)
            Dim tmpAppDom As CRApplicationDomain = Nothing
            For Each vboAD In m_AppDomains
                If vboAD.m_ApplicationDomainName.ToUpper = CurAppDomain.ToUpper Then
                    tmpAppDom = vboAD
                End If
            Next
            ' The root "Jobs" node gets one empty placeholder child so it shows an expander.
            ' Expanding it makes JobsTree_BeforeExpand request the real folder listing from the
            ' server.
            JobsTree.Nodes.Clear()
            Dim NewNode As New TreeNode
            Try

                NewNode.ImageIndex = 0
                NewNode.SelectedImageIndex = 0
                ADPath = tmpAppDom.m_FilePath
                If ADPath.Substring(ADPath.Length - 1, 1) <> "\" Then ADPath += "\"
                NewNode.Text = "Jobs"
                JobsTree.Nodes.Add(NewNode)
                NewNode.Nodes.Add("")
                JobsTree.Nodes(0).Expand()
                m_CurAppDomain = tmpAppDom
                m_CurRelativePath = "\"
            Catch ex As Exception
                ProcessException(ex, "Cannot create initial node:" & ex.ToString)
            End Try
        End If
    End Sub


    ' This ProcessDirectoryInfo uses the custom class CRServerDirectoryInfo for passing the server directory paths back and forth
    Private Sub ProcessDirectoryInfo(ByVal obj As Object)
        ' Handles a PROCESSDIRECTORYINFO reply. It adds folder nodes under
        ' LastFullPathRequestNode, selects that node, points m_CurRelativePath at it, and sets
        ' LoopTimer to 500 ms with m_JustIn, so status comes quickly and the user's interval
        ' returns on the next tick. Every exit re-arms m_SendAndWait and clears
        ' m_BuildingDirectory.
        Dim objCRCF As CRAppConfig.CR.CRConfigFile
        Dim ServerTimeout As Integer

        Try
            objCRCF = New CRAppConfig.CR.CRConfigFile
            ServerTimeout = objCRCF.ConfigSettings.ServerTimeout
            objCRCF.Cleanup()
            objCRCF = Nothing
            DirInfo = CType(obj, CRServerDirectoryInfo)
            ' A listing with neither directories nor files is treated as unreadable. Exit Sub
            ' inside Try still runs Finally, so Reset is called again there.
            If DirInfo.ServerDirectories Is Nothing And DirInfo.ServerFiles Is Nothing Then
                SetCursor(Cursors.Default)
                MsgBox("Drive is not ready")
                m_SendAndWait.Reset(CRServerConnection, ServerTimeout)
                Exit Sub
            End If

            EnumerateDirs(DirInfo)
            LastFullPathRequestNode.Expand()
            JobsTree.SelectedNode = LastFullPathRequestNode
            ' SetupVarPointers also sets m_RebuildListFlag, so the next status reply starts the
            ' list from scratch for this folder.
            Call SetupVarPointers(JobsTree.SelectedNode.FullPath)
            m_BuildingDirectory = False
            m_JustIn = True
            LoopTimer.Interval = 500
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        Finally
            DirInfo = Nothing
            m_SendAndWait.Reset(CRServerConnection, ServerTimeout)
            SetCursor(Cursors.Default)
            m_BuildingDirectory = False
        End Try
    End Sub

    Private Sub ProcessJobStatusFile(ByVal obj As Object)
        Dim CRJS As CRJobStatusCollection
        Dim Item As CRJobStatus
        Dim lvI As ListViewItem
        Dim lvIFound As ListViewItem
        Dim RuntimeSpan As System.TimeSpan
        Dim RunFromTime As System.DateTime
        Dim RunToTime As System.DateTime
        Dim DisplayTimeSpan As System.TimeSpan
        Dim i As Integer
        Dim ItemsToAddCount As Integer = 0
        Dim ItemsToRemoveCount As Integer = 0
        Dim NewItemsToAdd() As ListViewItem

        Dim RunFromString As String = ""
        Dim RunToString As String = ""
        ' A new DateTimeFormatInfo carries invariant-culture names, so "AM"/"PM" and numeric
        ' months parse the same whatever the machine's regional settings.
        Dim vbpDTF As New System.Globalization.DateTimeFormatInfo
        Dim sPrettyFormattedRuntimeSpan As String = ""

        Try
            SetCursor(Cursors.Default)
            FreezePainting(JobsList) = True
            If TypeOf obj Is CRJobStatusCollection Then
                CRJS = CType(obj, CRJobStatusCollection)
            Else
                Exit Sub
            End If

            ' The whole collection is kept, even entries for other folders, so CompileALLJobs can
            ' walk every job.
            m_LastFullJobStatusCollection = CRJS
            'Check to see if we need to rebuild the list
            If m_RebuildListFlag Then
                ' Clear removes columns as well as rows, so both the column flag and the image
                ' flag are reset with it.
                JobsList.Clear()
                m_ColumnsCreated = False
                m_ImagesCreated = False
                m_RebuildListFlag = False
            End If

            ' Columns are removed here and added again after the loop has collected the rows.
            If m_ColumnsCreated = False Then
                JobsList.Columns.Clear()
            End If
            i = 0

            For Each Item In CRJS
                Dim itemFind As Boolean = False
                ' Only entries whose JobPath equals the current relative path, ignoring case, are
                ' shown. For example, with m_CurRelativePath "\Daily\", an entry with JobPath
                ' "\daily\" is shown and one with "\" is skipped.
                If m_CurRelativePath.ToUpper = Item.JobPath.ToUpper Then
                    ' Existing rows are matched by exact, case-sensitive name. Sub-items 1 to 5
                    ' are Status, PID, Started, Ended and Runtime.
                    For Each lvIFound In JobsList.Items
                        If Item.JobName = lvIFound.Text Then
                            itemFind = True
                            lvIFound.SubItems(1).Text = Item.JobStatus.ToString
                            lvIFound.SubItems(2).Text = Item.ProcessID
                            lvIFound.SubItems(3).Text = Item.RunFromDate & " " & Item.RunFromTime
                            lvIFound.SubItems(4).Text = Item.RunToDate & " " & Item.RunToTime
                            Try
                                ' Runtime is shown only for Finished jobs whose start and end
                                ' text are both present. Any parse failure leaves the cell blank
                                ' instead of stopping the refresh.
                                If Item.JobStatus = CRJobStatus.StatusTypes.Finished Then
                                    If Not (lvIFound.SubItems(3).Text.Trim = "") And Not (lvIFound.SubItems(4).Text.Trim = "") Then
                                        RunFromString = lvIFound.SubItems(3).Text
                                        RunToString = lvIFound.SubItems(4).Text
                                        ' Both texts must match "M/d/yyyy h:mm tt". For example, a
                                        ' start of 9:05 PM and an end of 10:20 PM on the same day
                                        ' give 1 hour 15 minutes, shown as "1 hour and 15
                                        ' minutes".
                                        RunFromTime = System.DateTime.ParseExact(RunFromString, "M/d/yyyy h:mm tt", vbpDTF)
                                        RunToTime = System.DateTime.ParseExact(RunToString, "M/d/yyyy h:mm tt", vbpDTF)
                                        ' Subtracting the tick spans equals end time minus start
                                        ' time.
                                        Dim runFromSpan As New TimeSpan(RunFromTime.Ticks)
                                        Dim runToSpan As New TimeSpan(RunToTime.Ticks)
                                        RuntimeSpan = runToSpan.Subtract(runFromSpan)
                                        lvIFound.SubItems(5).Text = FormattedRuntime(RuntimeSpan)
                                    Else
                                        lvIFound.SubItems(5).Text = ""
                                    End If
                                Else
                                    lvIFound.SubItems(5).Text = ""
                                End If
                            Catch ex As Exception
                                lvIFound.SubItems(5).Text = ""
                            Finally
                                DisplayTimeSpan = Nothing
                                RuntimeSpan = Nothing
                                RunFromTime = Nothing
                                RunToTime = Nothing
                            End Try
                            ' Aborted gets a red background with white text, Running gets blue
                            ' text, and Stopped gets red text. Every other state is black on
                            ' white. These per-cell colours show only because
                            ' UseItemStyleForSubItems is False on the rows.
                            Select Case Item.JobStatus
                                Case CRJobStatus.StatusTypes.Finished
                                    lvIFound.SubItems(1).BackColor = Color.White
                                    lvIFound.SubItems(1).ForeColor = Color.Black
                                Case CRJobStatus.StatusTypes.Running
                                    lvIFound.SubItems(1).BackColor = Color.White
                                    lvIFound.SubItems(1).ForeColor = Color.Blue
                                Case CRJobStatus.StatusTypes.Aborted
                                    lvIFound.SubItems(1).BackColor = Color.Red
                                    lvIFound.SubItems(1).ForeColor = Color.White
                                Case CRJobStatus.StatusTypes.Stopped
                                    lvIFound.SubItems(1).BackColor = Color.White
                                    lvIFound.SubItems(1).ForeColor = Color.Red
                                Case CRJobStatus.StatusTypes.Ready
                                    lvIFound.SubItems(1).BackColor = Color.White
                                    lvIFound.SubItems(1).ForeColor = Color.Black
                                Case CRJobStatus.StatusTypes.Finished
                                    lvIFound.SubItems(1).BackColor = Color.White
                                    lvIFound.SubItems(1).ForeColor = Color.Black
                                Case Else ' Unknown, Starting, Any other cases go here...
                                    lvIFound.SubItems(1).BackColor = Color.White
                                    lvIFound.SubItems(1).ForeColor = Color.Black
                            End Select
                        End If
                    Next
                    ' A new row gets image 3 for Batch jobs and 2 for all others. ResetJob,
                    ' ShowMonitor and mnuDocumentFromSequence test ImageIndex 3 to recognise batch
                    ' rows.
                    If itemFind = False Then

                        Dim CLVI As ListViewItem
                        If Item.JobType = CRJobStatus.JobTypes.Batch Then
                            CLVI = New ListViewItem(Item.JobName, 3)
                        Else
                            CLVI = New ListViewItem(Item.JobName, 2)
                        End If
                        CLVI.UseItemStyleForSubItems = False
                        Select Case Item.JobStatus
                            Case CRJobStatus.StatusTypes.Finished
                                ' Same colours as the update branch, given here in the order text
                                ' colour, background colour.
                                CLVI.SubItems.Add(Item.JobStatus.ToString, Color.Black, Color.White, JobsList.Font)
                            Case CRJobStatus.StatusTypes.Running
                                CLVI.SubItems.Add(Item.JobStatus.ToString, Color.Blue, Color.White, JobsList.Font)
                            Case CRJobStatus.StatusTypes.Aborted
                                CLVI.SubItems.Add(Item.JobStatus.ToString, Color.White, Color.Red, JobsList.Font)
                            Case CRJobStatus.StatusTypes.Stopped
                                CLVI.SubItems.Add(Item.JobStatus.ToString, Color.Red, Color.White, JobsList.Font)
                            Case CRJobStatus.StatusTypes.Ready
                                CLVI.SubItems.Add(Item.JobStatus.ToString, Color.Black, Color.White, JobsList.Font)
                            Case CRJobStatus.StatusTypes.Finished
                                CLVI.SubItems.Add(Item.JobStatus.ToString, Color.Black, Color.White, JobsList.Font)
                            Case Else ' Unknown, Starting, Any other cases go here...
                                CLVI.SubItems.Add(Item.JobStatus.ToString, Color.Black, Color.White, JobsList.Font)
                        End Select
                        ' Sub-items must be added in column order, because the update branch
                        ' addresses them by index 1 to 5.
                        CLVI.SubItems.Add(Item.ProcessID)
                        CLVI.SubItems.Add(Item.RunFromDate & " " & Item.RunFromTime)
                        RunFromString = Item.RunFromDate & " " & Item.RunFromTime
                        CLVI.SubItems.Add(Item.RunToDate & " " & Item.RunToTime)
                        RunToString = Item.RunToDate & " " & Item.RunToTime
                        Try
                            If Item.JobStatus = CRJobStatus.StatusTypes.Finished Then
                                If Not (RunFromString.Trim = "") And Not (RunToString.Trim = "") Then
                                    RunFromTime = System.DateTime.ParseExact(RunFromString, "M/d/yyyy h:mm tt", vbpDTF)
                                    RunToTime = System.DateTime.ParseExact(RunToString, "M/d/yyyy h:mm tt", vbpDTF)
                                    Dim runFromSpan As New TimeSpan(RunFromTime.Ticks)
                                    Dim runToSpan As New TimeSpan(RunToTime.Ticks)
                                    RuntimeSpan = runToSpan.Subtract(runFromSpan)
                                    CLVI.SubItems.Add(FormattedRuntime(RuntimeSpan))
                                Else
                                    CLVI.SubItems.Add("")
                                End If
                            Else
                                CLVI.SubItems.Add("")
                            End If
                        Catch ex As Exception
                            CLVI.SubItems.Add("")
                        Finally
                            DisplayTimeSpan = Nothing
                            RuntimeSpan = Nothing
                            RunFromTime = Nothing
                            RunToTime = Nothing
                        End Try

                        ' The array grows by one for each new row, and i always equals
                        ' ItemsToAddCount - 1 at the store. For example, three new rows give an
                        ' array of length 3 with indexes 0 to 2.
                        ItemsToAddCount = ItemsToAddCount + 1
                        ReDim Preserve NewItemsToAdd(ItemsToAddCount - 1)
                        NewItemsToAdd(i) = CLVI
                        i += 1
                    End If
                End If

            Next
            ' Six columns, in the same order the sub-items are built: Job 200, Status 80, PID 60,
            ' Started 150, Ended 150, Runtime 150 pixels wide.
            If m_ColumnsCreated = False Then
                Dim Header As ColumnHeader = Nothing
                Header = New ColumnHeader
                Header.Text = "Job"
                Header.Width = 200
                Header.TextAlign = HorizontalAlignment.Left
                JobsList.Columns.Add(Header)
                Header = New ColumnHeader
                Header.Text = "Status"
                Header.Width = 80
                Header.TextAlign = HorizontalAlignment.Left
                JobsList.Columns.Add(Header)
                Header = New ColumnHeader
                Header.Text = "PID"
                Header.Width = 60
                Header.TextAlign = HorizontalAlignment.Left
                JobsList.Columns.Add(Header)
                Header = New ColumnHeader
                Header.Text = "Started"
                Header.Width = 150
                Header.TextAlign = HorizontalAlignment.Left
                JobsList.Columns.Add(Header)
                Header = New ColumnHeader
                Header.Text = "Ended"
                Header.Width = 150
                Header.TextAlign = HorizontalAlignment.Left
                JobsList.Columns.Add(Header)
                Header = New ColumnHeader
                Header.Text = "Runtime"
                Header.Width = 150
                Header.TextAlign = HorizontalAlignment.Left
                JobsList.Columns.Add(Header)
                m_ColumnsCreated = True
            End If
            ' NewItemsToAdd stays Nothing when no new rows were built, and AddRange is then
            ' skipped.
            If Not NewItemsToAdd Is Nothing Then
                If NewItemsToAdd.GetUpperBound(0) >= 0 Then
                    JobsList.Items.AddRange(NewItemsToAdd)
                End If
            End If

            ' Rows to drop are collected first and removed after the loop, because removing items
            ' while enumerating Items would break the enumeration. A row goes when the
            ' collection's IndexOf returns -1 for its text. Any failure in this step is ignored so
            ' the rest of the refresh still runs.
            Try
                Dim ItemsToRemove(ItemsToRemoveCount) As ListViewItem
                i = 0
                For Each lvI In JobsList.Items
                    If CRJS.IndexOf(lvI.Text) = -1 Then
                        ItemsToRemoveCount = ItemsToRemoveCount + 1
                        ReDim Preserve ItemsToRemove(ItemsToRemoveCount - 1)
                        ItemsToRemove(i) = lvI
                        i += 1
                    End If
                Next
                If ItemsToRemove IsNot Nothing Then
                    If ItemsToRemove.GetUpperBound(0) >= 0 Then
                        For Each lvI In ItemsToRemove
                            JobsList.Items.Remove(lvI)
                        Next
                    End If
                End If
            Catch ex As Exception

            End Try

            'Check to see if we need to build Images
            If m_ImagesCreated = False Then
                ' The image list is attached after a rebuild, because Clear dropped it.
                JobsList.LargeImageList = Nothing
                JobsList.SmallImageList = Nothing
                JobsList.LargeImageList = TreeListImages
                JobsList.SmallImageList = TreeListImages
                m_ImagesCreated = True
            End If
            ' After a normal refresh, the selected tree node is expanded. Right after a collapse,
            ' the flag is consumed instead, so the collapse stays.
            If m_IsCollapsing = False Then
                If Not JobsTree.SelectedNode Is Nothing Then
                    If Not JobsTree.SelectedNode.IsExpanded Then JobsTree.SelectedNode.Expand()
                End If
            Else
                m_IsCollapsing = False
            End If
        Catch ex As Exception

            ProcessException(ex, "ProcessJobStatusFile")
        Finally
            ' Painting is always unfrozen. The status bar then shows this machine's clock at the
            ' moment the reply was handled.
            FreezePainting(JobsList) = False
            sbServerDateTime.Text = Format(Now(), "Long Date") & " " & Format(Now(), "Long Time")
            ReDim NewItemsToAdd(0)
            NewItemsToAdd = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds the Runtime text from the whole hours and the Minutes part of the span. For example, 45
    ''' minutes gives "45 minutes", 1 hour 1 minute gives "1 hour and 1 minute", and 30 seconds
    ''' gives "&lt; 1 min".
    ''' </summary>
    Private Function FormattedRuntime(ByVal ts As System.TimeSpan) As String
        ' Whole days are folded into hours, so 1 day 2 hours 5 minutes gives "26 hours and 5
        ' minutes". Seconds are ignored.
        Dim retString As String = ""
        ' Comparing a TimeSpan with Nothing compares it with zero, so an exactly zero span takes
        ' the Else branch and gives "< 1 minute".
        If ts <> Nothing Then
            Dim totalHours As Integer = ts.Days * 24 + ts.Hours
            If totalHours = 0 And ts.Minutes = 0 Then
                retString = "< 1 min"
            ElseIf totalHours = 0 And ts.Minutes > 0 Then
                retString = Microsoft.VisualBasic.Format(ts.Minutes, "#0") + IIf(ts.Minutes > 1, " minutes", " minute")
            Else
                ' For example, 2 hours 30 minutes gives "2 hours and 30 minutes". Only values
                ' above 1 get the plural form.
                retString = Microsoft.VisualBasic.Format(totalHours, "##0") + IIf(totalHours > 1, " hours", " hour") + " and " + Microsoft.VisualBasic.Format(ts.Minutes, "#0") + IIf(ts.Minutes > 1, " minutes", " minute")
            End If
        Else
            retString = "< 1 minute"
        End If

        Return retString
    End Function

    ''' <summary>
    ''' An "OK" reply to ADMIN_STARTPROCESS sends an immediate status request, so the started job's
    ''' status appears without waiting for LoopTimer.
    ''' </summary>
    Private Sub ProcessStartProcess(ByVal obj As Object)
        Dim Msg As CRSimpleMessage
        If TypeOf obj Is CRSimpleMessage Then
            Msg = CType(obj, CRSimpleMessage)
        End If

        If Msg.Message = "OK" Then
            RefreshJobsView()
        End If
    End Sub

    ''' <summary>
    ''' An "OK" reply to ADMIN_DELETEJOB requests status at once, and the deleted job's row drops
    ''' out when that reply is merged.
    ''' </summary>
    Private Sub ProcessDeleteJobReturn(ByVal obj As Object)
        Dim Msg As CRSimpleMessage
        If TypeOf obj Is CRSimpleMessage Then
            Msg = CType(obj, CRSimpleMessage)
        End If

        If Msg.Message = "OK" Then
            RefreshJobsView()
        End If
    End Sub


    ''' <summary>
    ''' Only confirms the stop. Updating the status is left to LoopTimer.
    ''' </summary>
    Private Sub ProcessStopProcess(ByVal obj As Object)
        Dim Msg As CRSimpleMessage
        If TypeOf obj Is CRSimpleMessage Then
            Msg = CType(obj, CRSimpleMessage)
        End If

        If Msg.Message = "OK" Then
            MsgBox("Job stop message sent to server successfully", MsgBoxStyle.OkOnly, "Information")
        End If
    End Sub


    ''' <summary>
    ''' Confirms a normal reset. Nothing, or a payload of another type, shows nothing.
    ''' </summary>
    Private Sub ProcessResetProcess(ByVal obj As Object)
        Dim Msg As CRSimpleMessage
        If obj Is Nothing = False Then
            If TypeOf obj Is CRSimpleMessage Then
                Msg = CType(obj, CRSimpleMessage)
            End If
            If Msg IsNot Nothing Then
                If Msg.Message = "OK" Then
                    MsgBox("Job reset message sent to server successfully", MsgBoxStyle.OkOnly, "Information")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reply to ADMIN_FORCERESETPROCESS. It shows the same confirmation as a normal reset.
    ''' </summary>
    Private Sub ProcessForceResetProcess(ByVal obj As Object)
        Dim Msg As CRSimpleMessage
        If obj Is Nothing = False Then
            If TypeOf obj Is CRSimpleMessage Then
                Msg = CType(obj, CRSimpleMessage)
            End If
            If Msg IsNot Nothing Then
                If Msg.Message = "OK" Then
                    MsgBox("Job reset message sent to server successfully", MsgBoxStyle.OkOnly, "Information")
                End If
            End If
        End If
    End Sub

    ' This ProcessRequestLog shows the log events returned by the server for the last requested job
    Private Sub ProcessRequestLog(ByVal obj As Object)
        ' Shows the returned log events in a modal viewer, using the job and log file saved by
        ' RequestLog. Holding Ctrl when the reply is handled picks the plain LogViewer; otherwise
        ' GroupedLogViewer is used.
        Dim objCRCF As New CRAppConfig.CR.CRConfigFile
        Dim LogView As GroupedLogViewer
        Dim LogRequest As CRLogEventCollection
        Dim LV As LogViewer
        Dim ServerTimeOut As Integer

        ServerTimeOut = objCRCF.ConfigSettings.ServerTimeout
        objCRCF.Cleanup()
        objCRCF = Nothing
        If TypeOf obj Is CRLogEventCollection Then
            LogRequest = CType(obj, CRLogEventCollection)
        Else
            LogRequest = Nothing
        End If
        If LogRequest Is Nothing = False Then
            ' The equality holds only with Ctrl alone, so Ctrl+Shift picks the grouped viewer.
            If Control.ModifierKeys = Keys.Control Then
                LV = New LogViewer(m_LastJobName, m_LastLogRequest, CRServerConnection, ServerTimeOut)
                LV.LogEvents = LogRequest
                LV.ShowDialog()
                LV = Nothing
            Else
                LogView = New GroupedLogViewer(m_LastJobName, m_LastLogRequest, CRServerConnection, ServerTimeOut)
                LogView.LogEvents = LogRequest
                LogView.ShowDialog()
                LogView = Nothing
            End If
        End If
    End Sub

#End Region

#Region " - SmartConnection Triggers - "

    ' CRServerConnection Triggers...
    Private Sub CRServerConnection_TimedOut()
        ' Raised by m_SendAndWait when a request gets no answer in time. After the message, the
        ' helper is re-armed with Reset, just as after each handled reply.
        Dim objCRCF As New CRAppConfig.CR.CRConfigFile
        Dim ServerTimeout As Integer = objCRCF.ConfigSettings.ServerTimeout
        objCRCF.Cleanup()
        objCRCF = Nothing
        MsgBox("Timed out waiting for Server")
        If m_SendAndWait IsNot Nothing Then
            m_SendAndWait.Reset(CRServerConnection, ServerTimeout)
        End If
    End Sub

    Private Sub CRServerConnection_ConnectionClosed()
        ' Ignored while a reconnect is running or once Closing has set the flag; otherwise the
        ' reconnect starts on the UI thread.
        If m_InReTryConnect Then Exit Sub
        TryReconnecting("From ConnectionClosed")
    End Sub
#End Region

#Region " - Refreshing form to check for connection - "
    ''' <summary>
    ''' Watches the handshake after Connect. A valid connection is accepted and set up. A dead
    ''' connection after the client info was sent is set up if the object still exists, or reported
    ''' as no response if it does not. If neither stage has been reached, ticks are counted until
    ''' the configured ServerTimeout is passed.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim objCRCF As New CRAppConfig.CR.CRConfigFile
        Dim ServerTimeout As Integer = objCRCF.ConfigSettings.ServerTimeout
        objCRCF.Cleanup()
        objCRCF = Nothing
        If Not CRServerConnection Is Nothing AndAlso CRServerConnection.ConnectionValid Then
            ' Domains already came with SENDCLIENTINFO, so none are requested and the combo box is
            ' filled directly from them.
            If Not m_AppDomains Is Nothing Then
                Timer1.Enabled = False
                m_ValidConnection = True
                m_ClientInfoSent = True
                Call InitSetup(False)
                ProcessGetAppDomains(m_AppDomains)
            Else
                Timer1.Enabled = False
                m_ValidConnection = True
                m_ClientInfoSent = True
                Call InitSetup(True)
            End If
        Else
            If m_ValidConnection = False And m_ClientInfoSent = True Then
                Timer1.Enabled = False
                m_ValidConnection = True
                If Not CRServerConnection Is Nothing Then
                    Call InitSetup(True)
                Else
                    Timer1.Enabled = False
                    m_ValidConnection = False
                    m_ClientInfoSent = False
                    ServerStatusChanged("!! No response from the server !!")
                End If
            Else
                If m_ValidConnection = False And m_ClientInfoSent = False Then
                    m_NumTicks += 1
                    ' For example, with ServerTimeout 30, the 31st tick without a handshake stops
                    ' Timer1 and makes one last validity check.
                    If m_NumTicks > ServerTimeout Then
                        Timer1.Enabled = False
                        If Not CRServerConnection Is Nothing Then
                            If CRServerConnection.ConnectionValid Then
                                m_ValidConnection = True
                                m_ClientInfoSent = True
                                Call InitSetup(True)
                            End If
                        End If
                        ' m_NoServerResponse makes the no-response message and the reconnect
                        ' happen only once for each failure.
                        If m_ValidConnection = False Then
                            If m_NoServerResponse = False Then
                                ServerStatusChanged("!! No response from the server !!")
                                Try
                                    ' Calls the closed handler directly so that the usual
                                    ' reconnect path runs.
                                    CRServerConnection_ConnectionClosed()
                                Catch ex As Exception

                                End Try
                            End If
                            m_NoServerResponse = True
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub InitSetup(ByVal GetAppDomainsFlag As Boolean)
        ' Moves reply handling from the raw connection to a new CRSendAndWait. The direct
        ' DataReceived handler is removed first so a reply is not dispatched twice, then the
        ' helper's response, time-out and closed events are routed here. LoopTimer then starts at
        ' one second, and LoopTimer_Tick switches it to the user's interval.
        RemoveHandler CRServerConnection.DataReceived, AddressOf CRServerConnection_DataReceived
        ServerStatusChanged("Connected to: " & Globals.ServerIPAddress)
        m_SendAndWait = New CRSendAndWait(CRServerConnection, Globals.ServerWaitTime)
        AddHandler m_SendAndWait.ServerResponse, AddressOf CRServerConnection_DataReceived
        AddHandler m_SendAndWait.ServerTimeout, AddressOf CRServerConnection_TimedOut
        AddHandler m_SendAndWait.ServerClosed, AddressOf CRServerConnection_ConnectionClosed
        If GetAppDomainsFlag Then
            GetAppDomains()
        End If
        LoopTimer.Interval = 1000
        LoopTimer.Enabled = True
    End Sub

    Private Sub ServerStatusChanged(ByVal Msg As String)
        Try
            sbStatus.Text = Msg
            ' DoEvents lets the status bar repaint during long synchronous work, but it also lets
            ' queued timer ticks and clicks run inside this call. Errors while setting the text
            ' are swallowed.
            Application.DoEvents()
        Catch ex As Exception

        Finally
        End Try
    End Sub

#End Region

#Region " - Paint Top Panel - "
    ''' <summary>
    ''' Paints the top panel with a vertical gradient from light grey to a darker grey and a raised
    ''' 3D border. Both labels are made transparent so the gradient shows through them.
    ''' </summary>
    Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Dim g As Graphics = e.Graphics

        Dim rect As Rectangle = New Rectangle(0, 0, Panel1.Width, Panel1.Height)

        Dim myfont As Font = New Font(Panel1.Font, FontStyle.Bold)

        Dim brush As Brush = New SolidBrush(Color.Black)

        Dim linerGradientBrush As System.Drawing.Drawing2D.LinearGradientBrush = New System.Drawing.Drawing2D.LinearGradientBrush(rect, Color.FromArgb(239, 239, 239), Color.FromArgb(214, 214, 214), System.Drawing.Drawing2D.LinearGradientMode.Vertical)

        g.FillRectangle(linerGradientBrush, rect)

        ControlPaint.DrawBorder3D(g, rect, Border3DStyle.RaisedOuter)

        lblRefreshEvery.BackColor = Color.FromKnownColor(KnownColor.Transparent)
        lblCompileALL.BackColor = Color.FromKnownColor(KnownColor.Transparent)
    End Sub
#End Region

#Region " - Closing Form - "
    ''' <summary>
    ''' Stops polling and drops m_SendAndWait. Setting m_InReTryConnect before disconnecting means a
    ''' closed-connection event raised during shutdown does not start a reconnect.
    ''' </summary>
    Private Sub JobControlForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        LoopTimer.Enabled = False
        If Not m_SendAndWait Is Nothing Then
            m_SendAndWait.UnHookEvents()
            RemoveHandler m_SendAndWait.ServerResponse, AddressOf CRServerConnection_DataReceived
            RemoveHandler m_SendAndWait.ServerTimeout, AddressOf CRServerConnection_TimedOut
            m_SendAndWait = Nothing
        End If
        m_InReTryConnect = True
        If CRServerConnection IsNot Nothing Then
            RemoveHandler CRServerConnection.ConnectionClosed, AddressOf CRServerConnection_ConnectionClosed
            CRServerConnection.Disconnect()
            CRServerConnection = Nothing
        End If
    End Sub

#End Region

#Region " - Loop Timer - "

    ''' <summary>
    ''' Each tick requests the status file unless a folder listing is pending. The compile and
    ''' documentation handlers also call this method directly from Finally to refresh at once.
    ''' </summary>
    Private Sub LoopTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoopTimer.Tick
        If m_BuildingDirectory Then Exit Sub
        Call RefreshJobsView()
        If m_JustIn Then
            ' The first tick after m_JustIn replaces the startup interval (1000 ms from InitSetup,
            ' 500 ms after a listing) with the user's seconds; for example, a value of 15 gives
            ' 15000 ms.
            LoopTimer.Interval = CInt(ctlRefreshEvery.Value * 1000)
            m_JustIn = False
        End If
    End Sub

#End Region

#Region " - Build Tree -  "

    Private Sub JobsTree_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles JobsTree.BeforeExpand
        ' Lazy loading. File nodes (image 2) never load anything.
        If e.Node.ImageIndex = 2 Then Exit Sub
        Try
            ' A node whose only child has empty text still holds its placeholder. The placeholder
            ' is removed and this folder is requested. Nodes that are already loaded just expand.
            If e.Node.GetNodeCount(False) = 1 And e.Node.Nodes(0).Text = "" Then
                e.Node.Nodes(0).Remove()
                LastFullPathRequestNode = e.Node
                DirInfo = Nothing
                ' The server folder is ADPath plus the domain name plus "\" plus the node's
                ' FullPath. For example, "D:\Domains\" with domain "Sales" and node "Jobs\Daily"
                ' gives "D:\Domains\Sales\Jobs\Daily", and RequestDirectoryInfo adds a final
                ' backslash.
                Dim sFullPath As String = ADPath & cboAppDomains.Text
                If sFullPath.Substring(sFullPath.Length - 1) <> "\" Then sFullPath += "\"
                Call RequestDirectoryInfo(sFullPath & e.Node.FullPath)
            End If
        Catch ex As Exception
            If Not e Is Nothing Then
                If Not e.Node Is Nothing Then
                    If Not e.Node.FullPath Is Nothing Then
                        ProcessException(ex, "Unable to expand node for " & e.Node.FullPath & ":" & ex.ToString)
                    Else
                        ProcessException(ex, "BeforeExpand")
                    End If
                Else
                    ProcessException(ex, "BeforeExpand")
                End If
            Else
                ProcessException(ex, "BeforeExpand")
            End If
        End Try
        ' Image 1 is set only when the node has children at this moment. On a first expand the
        ' placeholder has just been removed and the listing is still pending.
        If e.Node.GetNodeCount(False) > 0 Then
            e.Node.ImageIndex = 1
            e.Node.SelectedImageIndex = 1
        End If
    End Sub

    Private Sub EnumerateDirs(ByVal dirs As CRServerDirectoryInfo)
        Dim f As System.IO.FileInfo
        Dim d As System.IO.DirectoryInfo
        Dim mydi As New System.IO.DirectoryInfo(LastFullPathRequestNode.FullPath & "\")
        Try
            ' Adds one folder node per returned directory under the requested node, each with its
            ' own placeholder so it can be expanded and loaded later.
            For Each d In dirs.ServerDirectories
                'We only want to build the server side Directory, not any of the file structure references
                If d.Name.Length >= 4 Then
                    ' The prefix test is case-sensitive: "crj_temp" is skipped, while "Crj_temp"
                    ' is added. Names shorter than four characters cannot carry the prefix and are
                    ' always added.
                    If d.Name.Substring(0, 4) <> "crj_" Then
                        Dim NewNode As New TreeNode
                        NewNode.Text = d.Name
                        NewNode.ImageIndex = 0
                        NewNode.SelectedImageIndex = 0
                        LastFullPathRequestNode.Nodes.Add(NewNode)
                        NewNode.Nodes.Add("")
                    End If
                Else
                    Dim NewNode As New TreeNode
                    NewNode.Text = d.Name
                    NewNode.ImageIndex = 0
                    NewNode.SelectedImageIndex = 0
                    LastFullPathRequestNode.Nodes.Add(NewNode)
                    NewNode.Nodes.Add("")
                End If
            Next
        Catch ex As Exception
            ProcessException(ex, "EnumerateDirs")
        End Try

        ' Only when m_ShowFiles is set are .xml files added as leaf nodes with image 2.
        If m_ShowFiles Then
            'Now put all the files in....
            Try
                For Each f In dirs.ServerFiles
                    Dim NewNode As New TreeNode
                    Dim aryName() As String
                    ' Only the text after the first dot is compared. "job.xml" becomes node "job",
                    ' but "job.v2.xml" has "v2" as its second part and is skipped.
                    If InStr(f.Name, ".") > 0 Then
                        aryName = f.Name.Split(New Char() {"."c})
                        If aryName(1) = "xml" Or aryName(1) = "XML" Then
                            NewNode.Text = aryName(0)
                            NewNode.ImageIndex = 2
                            NewNode.SelectedImageIndex = 2
                            LastFullPathRequestNode.Nodes.Add(NewNode)
                        End If
                    End If
                Next
            Catch ex As Exception
                ProcessException(ex, "EnumerateDirs")
            End Try
        End If

    End Sub

    Private Sub JobsTree_BeforeCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles JobsTree.BeforeCollapse
        Try
            e.Node.ImageIndex = 0
            e.Node.SelectedImageIndex = 0
            ' Selects the node under the mouse and forces a status refresh for it. Errors are
            ' ignored so the collapse always goes ahead.
            JobsTree.SelectedNode = JobsTree.GetNodeAt(JobsTree.PointToClient(Cursor.Position))
            ForceCollapsedNodeRefresh()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends SENDDIRECTORYINFO with the folder path plus a trailing backslash. The reply is handled
    ''' by ProcessDirectoryInfo.
    ''' </summary>
    Private Sub RequestDirectoryInfo(ByVal sFullPath As String)
        Dim CRCF As New CRAppConfig.CR.CRConfigFile

        'Send a request to the server for Directory Information...
        Dim SendPackage As New CRProcessCommand("SENDDIRECTORYINFO", CRProcessCommand.CRCommandState.Ask)
        Dim NewObject As New CRSimpleMessage(sFullPath & "\")
        Dim ServerTimeout As Integer = CRCF.ConfigSettings.ServerTimeout
        CRCF.Cleanup()
        CRCF = Nothing
        SendPackage.ObjectToProcess = NewObject

        m_SendAndWait.Reset(CRServerConnection, ServerTimeout)
        ' The flag is raised before sending, so no status request goes out between this send and
        ' ProcessDirectoryInfo clearing it.
        m_BuildingDirectory = True
        m_SendAndWait.Send(SendPackage)
    End Sub

    ''' <summary>
    ''' Rebuilds the tree for the newly selected domain, then saves its name as FavoriteAppDomain so
    ''' ProcessGetAppDomains selects it next time. A failure to save is ignored.
    ''' </summary>
    Private Sub cboAppDomains_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAppDomains.SelectedIndexChanged
        Call RefreshTree()
        Dim MsgRet As String = ""

        Dim CRCF As CRAppConfig.CR.CRConfigFile = Nothing
        Try
            CRCF = New CRAppConfig.CR.CRConfigFile
            CRCF.ConfigSettings.FavoriteAppDomain = CType(cboAppDomains.Items(cboAppDomains.SelectedIndex), String)
            CRCF.WriteConfigFile()
        Catch ex As Exception

        Finally
            If CRCF IsNot Nothing Then CRCF.Cleanup()
        End Try
        CRCF = Nothing
    End Sub

    ''' <summary>
    ''' Looks up the selected domain ignoring case, resets ADPath and m_CurRelativePath to its root,
    ''' and rebuilds the single Jobs node with its placeholder. Expand then triggers the listing
    ''' request.
    ''' </summary>
    Public Sub RefreshTree()
        Dim NewNode As New TreeNode
        Dim AD As CRApplicationDomain
        Dim CurAppDomain As String
        Dim tmpAppDom As CRApplicationDomain
        Try
            JobsTree.Nodes.Clear()
            NewNode.ImageIndex = 0
            NewNode.SelectedImageIndex = 0
            CurAppDomain = CType(cboAppDomains.Items(cboAppDomains.SelectedIndex), String)
            ' If no domain matches, ADPath stays "" and m_CurAppDomain becomes Nothing, which
            ' halts status polling.
            ADPath = ""
            tmpAppDom = Nothing
            For Each AD In m_AppDomains
                If AD.m_ApplicationDomainName.ToUpper = CurAppDomain.ToUpper Then
                    ADPath = AD.m_FilePath
                    tmpAppDom = AD
                End If
            Next

            ' A trailing backslash is added only to a non-empty path, because Substring on ""
            ' would fail.
            If ADPath <> "" Then
                If ADPath.Substring(ADPath.Length - 1) <> "\" Then ADPath += "\"
            End If
            m_CurAppDomain = tmpAppDom
            m_CurRelativePath = "\"
            NewNode.Text = "Jobs"
            JobsTree.Nodes.Add(NewNode)
            NewNode.Nodes.Add("")
            JobsTree.Nodes(0).Expand()
        Catch ex As Exception
            ProcessException(ex, "RefreshTree")
        End Try
    End Sub

    Private Sub JobsTree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles JobsTree.Click
        Dim CurrentPath As String
        Dim PreviousPath As String
        Try
            If Not JobsTree Is Nothing AndAlso Not JobsTree.SelectedNode Is Nothing Then
                PreviousPath = JobsTree.SelectedNode.FullPath
            End If
            ' The selection is set from the node under the mouse, so the path compared below is
            ' the clicked node's path.
            JobsTree.SelectedNode = JobsTree.GetNodeAt(JobsTree.PointToClient(Cursor.Position))
            If Not JobsTree Is Nothing AndAlso Not JobsTree.SelectedNode Is Nothing Then
                CurrentPath = JobsTree.SelectedNode.FullPath
                ' Only a change of folder resets the pointers and fetches status; clicking the
                ' same node again does nothing.
                If CurrentPath <> PreviousPath Then
                    Call SetupVarPointers(CurrentPath)
                    Call RefreshJobsView()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Points the list at the selected node's folder and refreshes it, setting m_IsCollapsing so
    ''' ProcessJobStatusFile does not expand the node again.
    ''' </summary>
    Private Sub ForceCollapsedNodeRefresh()
        Dim CurrentPath As String
        Try
            If Not JobsTree Is Nothing AndAlso Not JobsTree.SelectedNode Is Nothing Then
                CurrentPath = JobsTree.SelectedNode.FullPath
                Call SetupVarPointers(CurrentPath)
                m_IsCollapsing = True
                Call RefreshJobsView()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Turns a tree path into m_CurRelativePath and finds m_CurAppDomain for the combo box's
    ''' selection. If no domain matches, the relative path and the rebuild flag are left unchanged.
    ''' </summary>
    Private Sub SetupVarPointers(ByVal CurrentPath As String)
        Dim AD As CRApplicationDomain
        Dim NewPath As String = Nothing
        Dim CurAppDomain As String
        CurAppDomain = CType(cboAppDomains.Items(cboAppDomains.SelectedIndex), String)
        m_CurAppDomain = Nothing
        For Each AD In m_AppDomains
            If AD.m_ApplicationDomainName.ToUpper = CurAppDomain.ToUpper Then
                m_CurAppDomain = AD
            End If
        Next
        If m_CurAppDomain IsNot Nothing Then
            ' The four-character "Jobs" root prefix is dropped and a trailing backslash is added:
            ' "Jobs" gives "\", and "Jobs\Daily" gives "\Daily\". A path that does not start with
            ' "Jobs" gives Nothing.
            If CurrentPath.Substring(0, 4).ToUpper = "JOBS" Then
                If CurrentPath.ToUpper = "JOBS" Then
                    NewPath = "\"
                Else
                    NewPath = CurrentPath.Substring(4)
                    If NewPath.Substring(NewPath.Length - 1) <> "\" Then NewPath += "\"
                End If
            End If
            m_RebuildListFlag = True
            m_CurRelativePath = NewPath
        End If
    End Sub

    ''' <summary>
    ''' Requests the domain's whole status file. Filtering to the current folder happens later, in
    ''' ProcessJobStatusFile. The request is silently skipped when there is no domain, a listing is
    ''' pending, there is no valid connection, or m_SendAndWait does not exist yet.
    ''' </summary>
    Private Sub RefreshJobsView()
        Dim SendPackage As CRProcessCommand
        Dim CRGF As New CRGlobalFunctions
        Dim msgErr As String
        Dim newLine As String = System.Environment.NewLine
        Dim strFullFilePath As String

        If m_CurAppDomain Is Nothing Then Exit Sub
        If m_BuildingDirectory Then Exit Sub
        Try
            If Not CRServerConnection Is Nothing Then
                If CRServerConnection.ConnectionValid Then
                    If Not m_SendAndWait Is Nothing Then
                        SendPackage = New CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", CRProcessCommand.CRCommandState.Ask)
                        ' The path is built as FilePath + "\" + domain name + "\CRJobStatus.xml";
                        ' for example, "D:\Domains" and "Sales" give
                        ' "D:\Domains\Sales\CRJobStatus.xml".
                        strFullFilePath = m_CurAppDomain.m_FilePath
                        If strFullFilePath.Substring(strFullFilePath.Length - 1) <> "\" Then strFullFilePath += "\"
                        strFullFilePath += m_CurAppDomain.m_ApplicationDomainName & "\CRJobStatus.xml"

                        Dim NewObject As New CRSimpleMessage(strFullFilePath)
                        SendPackage.ObjectToProcess = NewObject
                        ' If this final validation fails, polling stops and the form closes after
                        ' an explanatory message.
                        If CRGF.ValidateConnection(CRServerConnection, False) Then
                            m_SendAndWait.Send(SendPackage)

                        Else
                            ServerStatusChanged("Not connected to server")
                            LoopTimer.Enabled = False
                            msgErr = "Not connected to ValtaTec Integration Studio Server" & newLine & newLine
                            msgErr = msgErr & "This can be caused by losing network connectivity," & newLine
                            msgErr = msgErr & "or a connection to the server was never established" & newLine
                            msgErr = msgErr & "Please verify connectivity, then log on again"
                            MsgBox(msgErr, MsgBoxStyle.Information, "ValtaTec Integration Studio")
                            CloseForm("")
                        End If
                        CRGF = Nothing

                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region " - FreezePaint property and methods - "
    ''' <summary>
    ''' Reference-counted BeginUpdate/EndUpdate. The first True calls BeginUpdate and each True adds
    ''' one. Each False subtracts one, and reaching zero calls EndUpdate, invalidates the control
    ''' and drops its entry. For example, True, True, False, False calls BeginUpdate once and
    ''' EndUpdate once.
    ''' </summary>
    Property FreezePainting(ByVal vControl As Control) As Boolean
        Get
            If Not mPaintFrozenHT.ContainsKey(vControl.GetHashCode) Then
                Return False
            Else
                Return CType(mPaintFrozenHT.Item(vControl.GetHashCode), PaintFrozenCount).Count > 0
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Not mPaintFrozenHT.ContainsKey(vControl.GetHashCode) Then
                mPaintFrozenHT.Item(vControl.GetHashCode) = New PaintFrozenCount
            End If
            Dim vfc As PaintFrozenCount = mPaintFrozenHT.Item(vControl.GetHashCode)
            ' A True for a control with no handle, or one that is not visible, is not counted, so
            ' the matching False finds zero and does nothing.
            If Value And vControl.IsHandleCreated And vControl.Visible Then
                If vfc.Count = 0 Then
                    ' The cast means only ListView controls may be passed to the setter.
                    CType(vControl, ListView).BeginUpdate()
                End If
                vfc.Count += 1
            End If
            If Not Value Then
                If vfc.Count = 0 Then Exit Property
                vfc.Count -= 1
                If vfc.Count = 0 Then
                    CType(vControl, ListView).EndUpdate()
                    vControl.Invalidate(True)
                    mPaintFrozenHT.Remove(vControl.GetHashCode)
                End If
            End If
        End Set
    End Property

#End Region

#Region " - Toolbar and context menu progressive functions - "

#Region " Run Job "

    Private Sub btnPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPlay.Click
        RunJob()
    End Sub

    ''' <summary>
    ''' Runs the selected job after two checks. First, a modal compiler validation against its
    ''' design. Then, only if the job declares parameters, an interactive parameter validation.
    ''' ADMIN_STARTPROCESS is sent with the job path only when both pass, and the OK reply triggers
    ''' a refresh through ProcessStartProcess.
    ''' </summary>
    Private Sub RunJob()
        Dim objCRCF As New CRAppConfig.CR.CRConfigFile
        Dim ServerTimeOut As Integer
        Dim SendPackage As CRProcessCommand

        Dim CRGF As New CRGlobalFunctions


        ServerTimeOut = objCRCF.ConfigSettings.ServerTimeout
        objCRCF.Cleanup()
        objCRCF = Nothing

        Dim CRJob As CRJobWorld
        If m_CurAppDomain Is Nothing Then
            MsgBox("Current Application Domain is null, please select a valid Application Domain", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        ' Every single-job action refuses more than one selected row, and silently does nothing
        ' when no row is selected.
        If JobsList.SelectedItems.Count > 1 Then
            MsgBox("Please select a single job to run", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If

        If JobsList.Items.Count > 0 Then
            If JobsList.SelectedItems.Count > 0 Then
                If JobsList.SelectedItems(0) Is Nothing = False Then
                    Dim itm As ListViewItem = JobsList.SelectedItems(0)
                    Dim ItemIndex As Integer = JobsList.SelectedItems(0).Index
                    Dim JobName As String = itm.Text
                    Dim t_relpath As String = m_CurRelativePath

                    'Before we start, we need to validate the interface to make sure it is complete
                    'To do this, we will load up the document that who's design file we are checkig
                    'then relate that to ther interface document (CReateInterfaceDocument)
                    'Then, we will call a validation routine in the interface to make sure all the BOs have been linked
                    CRJob = New CRJobWorld(JobName, t_relpath, m_CurAppDomain.m_ApplicationDomainName, m_CurAppDomain.m_FilePath)
                    Dim CompilerValidationWithInterface As New XDoc.CRDocument.CompilerValidation(XDoc.CRDocument.CompilerValidation.ValidationTypes.ValidateAgainstDesign, Nothing, m_AppDomains, CRServerConnection, ServerTimeOut)
                    CompilerValidationWithInterface.JobName = JobName
                    CompilerValidationWithInterface.JobPath = CRJob.JobPath
                    CompilerValidationWithInterface.AppDomainName = m_CurAppDomain.m_ApplicationDomainName
                    CompilerValidationWithInterface.AppDomainPath = m_CurAppDomain.m_FilePath
                    Dim CheckOK As Boolean = True
                    CompilerValidationWithInterface.ShowDialog()
                    ' A False Status from the design validation, or a failed parameter check, ends
                    ' the run before anything is sent.
                    If CompilerValidationWithInterface.Status Then
                        ' Parameter validation is skipped when JobInfo has no parameter collection
                        ' or an empty one.
                        If Not CompilerValidationWithInterface.JobInfo.Parameters Is Nothing Then
                            If CompilerValidationWithInterface.JobInfo.Parameters.Count > 0 Then
                                'Check to see if the parameters file validates against all the variables defined in the parameters
                                Dim ParamInterface As New XDoc.CRDocument.ParametersInterface(CRJob.ParameterFileName, CRJob.ParameterFileName, CRServerConnection, ServerTimeOut)
                                ParamInterface.SetInteractionStyle(XDoc.CRDocument.ParametersInterface.InteractionStyle.ValidateInteractively)
                                ParamInterface.AllowUpdate = False
                                ParamInterface.ShowDialog()
                                Dim ParamOK As Boolean = ParamInterface.Status
                                ParamInterface = Nothing
                                If ParamOK = False Then
                                    CheckOK = False
                                End If
                            End If
                        End If
                    Else
                        CheckOK = False
                    End If
                    CompilerValidationWithInterface = Nothing
                    If CheckOK = False Then Exit Sub
                    If Not m_SendAndWait Is Nothing Then
                        SendPackage = New CRProcessCommand("ADMIN_STARTPROCESS", CRProcessCommand.CRCommandState.Ask)
                        Dim NewObject As New CRSimpleMessage(CRJob.JobPath)
                        NewObject.UDF1 = ""
                        SendPackage.ObjectToProcess = NewObject
                        If CRGF.ValidateConnection(CRServerConnection, True) Then
                            m_SendAndWait.Send(SendPackage)
                        End If
                        CRGF = Nothing
                        CRJob = Nothing
                    End If
                    ' Focus returns to the list, and the row at the original index is selected
                    ' again and scrolled into view.
                    JobsList.Focus()
                    JobsList.Items(ItemIndex).Selected = True
                    JobsList.Items(ItemIndex).Focused = True
                    JobsList.Items(ItemIndex).EnsureVisible()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a row requests its log, just as the Logs button does.
    ''' </summary>
    Private Sub JobsList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles JobsList.DoubleClick
        If JobsList.Items.Count > 0 Then
            If JobsList.SelectedItems.Count > 0 Then
                If JobsList.SelectedItems(0) Is Nothing = False Then
                    Call RequestLog()
                End If
            End If
        End If
    End Sub

#End Region

#Region " Stop, Reset, Log, Monitor, Schedule Controls "

    ''' <summary>
    ''' Toolbar buttons wrap their actions in Try and pass failures to ProcessException.
    ''' </summary>
    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        Try
            Call StopJob()
        Catch ex As Exception
            ProcessException(ex, "btnStopJob")
        End Try
    End Sub

    ''' <summary>
    ''' After a confirmation, sends ADMIN_STOPPROCESS carrying the job's control file name rather
    ''' than its path. The reply only shows a confirmation.
    ''' </summary>
    Private Sub StopJob()
        Dim SendPackage As CRProcessCommand

        Dim CRGF As New CRGlobalFunctions


        Dim CRJob As CRJobWorld
        If m_CurAppDomain Is Nothing Then
            MsgBox("Current Application Domain is null, please select a valid Application Domain", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        If JobsList.SelectedItems.Count > 1 Then
            MsgBox("Please select a single job to stop", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        If JobsList.Items.Count > 0 Then
            If JobsList.SelectedItems.Count > 0 Then
                If JobsList.SelectedItems(0) Is Nothing = False Then
                    Dim itm As ListViewItem = JobsList.SelectedItems(0)
                    Dim ItemIndex As Integer = JobsList.SelectedItems(0).Index
                    Dim JobName As String = itm.Text
                    Dim t_relpath As String = m_CurRelativePath
                    If MsgBox("Stop Job: " & JobName & "?", MsgBoxStyle.YesNo, "Stop Job") = MsgBoxResult.Yes Then
                        If Not m_SendAndWait Is Nothing Then
                            SendPackage = New CRProcessCommand("ADMIN_STOPPROCESS", CRProcessCommand.CRCommandState.Ask)
                            CRJob = New CRJobWorld(JobName, t_relpath, m_CurAppDomain.m_ApplicationDomainName, m_CurAppDomain.m_FilePath)
                            Dim NewObject As New CRSimpleMessage(CRJob.ControlFileName)
                            NewObject.UDF1 = ""
                            SendPackage.ObjectToProcess = NewObject
                            If CRGF.ValidateConnection(CRServerConnection, True) Then
                                m_SendAndWait.Send(SendPackage)
                            End If
                            CRGF = Nothing
                            CRJob = Nothing
                        End If
                        JobsList.Focus()
                        JobsList.Items(ItemIndex).Selected = True
                        JobsList.Items(ItemIndex).Focused = True
                        JobsList.Items(ItemIndex).EnsureVisible()
                    End If
                End If
            End If
        End If
    End Sub


    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        Try
            ResetJob()
        Catch ex As Exception
            ProcessException(ex, "btnReset")
        End Try
    End Sub

    ''' <summary>
    ''' Holding Ctrl when the action starts switches the command to ADMIN_FORCERESETPROCESS, and
    ''' ProcessForceResetProcess handles its reply.
    ''' </summary>
    Private Sub ResetJob()
        Dim SendPackage As CRProcessCommand

        Dim CRGF As New CRGlobalFunctions


        Dim CRJob As CRJobWorld
        Dim CRCommand As String = "ADMIN_RESETPROCESS"
        If Control.ModifierKeys = Keys.Control Then
            CRCommand = "ADMIN_FORCERESETPROCESS"
        Else
            CRCommand = "ADMIN_RESETPROCESS"
        End If

        If m_CurAppDomain Is Nothing Then
            MsgBox("Current Application Domain is null, please select a valid Application Domain", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        If JobsList.SelectedItems.Count > 1 Then
            MsgBox("Please select a single job to reset", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        If JobsList.Items.Count > 0 Then
            If JobsList.SelectedItems.Count > 0 Then
                If JobsList.SelectedItems(0) Is Nothing = False Then
                    Dim itm As ListViewItem = JobsList.SelectedItems(0)
                    Dim ItemIndex As Integer = JobsList.SelectedItems(0).Index
                    Dim JobName As String = itm.Text
                    Dim t_relpath As String = m_CurRelativePath
                    If MsgBox("Reset Job: " & JobName & "?", MsgBoxStyle.YesNo, "Reset Job") = MsgBoxResult.Yes Then
                        If Not m_SendAndWait Is Nothing Then
                            SendPackage = New CRProcessCommand(CRCommand, CRProcessCommand.CRCommandState.Ask)
                            CRJob = New CRJobWorld(JobName, t_relpath, m_CurAppDomain.m_ApplicationDomainName, m_CurAppDomain.m_FilePath)
                            Dim NewObject As New CRSimpleMessage(CRJob.JobPath)
                            NewObject.UDF1 = CRJob.JobName
                            NewObject.UDF2 = CRJob.AppDomainName
                            ' The job kind is taken from the row image: 3 means a Batch job, and
                            ' anything else is sent as "Job".
                            If itm.ImageIndex = 3 Then
                                NewObject.UDF3 = "Batch"
                            Else
                                NewObject.UDF3 = "Job"
                            End If
                            SendPackage.ObjectToProcess = NewObject
                            If CRGF.ValidateConnection(CRServerConnection, True) Then
                                m_SendAndWait.Send(SendPackage)
                            End If
                            CRGF = Nothing
                            CRJob = Nothing
                        End If
                    End If
                    JobsList.Focus()
                    JobsList.Items(ItemIndex).Selected = True
                    JobsList.Items(ItemIndex).Focused = True
                    JobsList.Items(ItemIndex).EnsureVisible()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends ADMIN_REQUESTJOBLOG for the job's log file. The file and job name are saved first, so
    ''' ProcessRequestLog can build its viewer when the reply arrives.
    ''' </summary>
    Private Sub RequestLog()
        Dim SendPackage As CRProcessCommand

        Dim CRGF As New CRGlobalFunctions

        Dim CRJob As CRJobWorld
        If m_CurAppDomain Is Nothing Then
            MsgBox("Current Application Domain is null, please select a valid Application Domain", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        If JobsList.SelectedItems.Count > 1 Then
            MsgBox("Please select a single job log to view", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        If JobsList.Items.Count > 0 Then
            If JobsList.SelectedItems.Count > 0 Then
                If JobsList.SelectedItems(0) Is Nothing = False Then
                    Dim itm As ListViewItem = JobsList.SelectedItems(0)
                    Dim ItemIndex As Integer = JobsList.SelectedItems(0).Index
                    Dim JobName As String = itm.Text
                    Dim t_relpath As String = m_CurRelativePath
                    If Not m_SendAndWait Is Nothing Then
                        SendPackage = New CRProcessCommand("ADMIN_REQUESTJOBLOG", CRProcessCommand.CRCommandState.Ask)
                        CRJob = New CRJobWorld(JobName, t_relpath, m_CurAppDomain.m_ApplicationDomainName, m_CurAppDomain.m_FilePath)
                        Dim NewObject As New CRSimpleMessage(CRJob.LogFileName)
                        NewObject.UDF1 = CRJob.JobName
                        SendPackage.ObjectToProcess = NewObject
                        m_LastLogRequest = CRJob.LogFileName
                        m_LastJobName = CRJob.JobName
                        If CRGF.ValidateConnection(CRServerConnection, True) Then
                            m_SendAndWait.Send(SendPackage)
                        End If
                        CRGF = Nothing
                        CRJob = Nothing
                    End If
                    JobsList.Focus()
                    JobsList.Items(ItemIndex).Selected = True
                    JobsList.Items(ItemIndex).Focused = True
                    JobsList.Items(ItemIndex).EnsureVisible()
                End If
            End If
        End If
    End Sub


    Private Sub btnLogs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogs.Click
        Try
            Call RequestLog()
        Catch ex As Exception
            ProcessException(ex, "btnLogs")
        End Try
    End Sub

    Private Sub btnMonitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMonitor.Click
        Try
            Call ShowMonitor()
        Catch ex As Exception
            ProcessException(ex, "btnMonitor")
        End Try
    End Sub

    ''' <summary>
    ''' Opens a non-modal JobMonitorForm showing the job's statistics file.
    ''' </summary>
    Private Sub ShowMonitor()
        Dim MonitorForm As JobMonitorForm
        Dim CRJW As CRJobWorld
        If m_CurAppDomain Is Nothing Then
            MsgBox("Current Application Domain is null, please select a valid Application Domain", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        If JobsList.SelectedItems.Count > 1 Then
            MsgBox("Please select a single job to monitor", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        If JobsList.Items.Count > 0 Then
            If JobsList.SelectedItems.Count > 0 Then
                If JobsList.SelectedItems(0) Is Nothing = False Then
                    Dim itm As ListViewItem = JobsList.SelectedItems(0)

                    ' Batch rows (image 3) are refused because they have no statistics of their
                    ' own.
                    If itm.ImageIndex = 3 Then
                        MsgBox("There is no monitor information for Sequence jobs, please refer to a specific job for record count information", MsgBoxStyle.Information, "Monitor")
                        Exit Sub
                    End If
                    Dim ItemIndex As Integer = JobsList.SelectedItems(0).Index
                    Dim JobName As String = itm.Text
                    Dim t_relpath As String = m_CurRelativePath
                    CRJW = New CRJobWorld(JobName, t_relpath, m_CurAppDomain.m_ApplicationDomainName, m_CurAppDomain.m_FilePath)
                    ' The monitor receives the constructor's address and credentials and is shown
                    ' without blocking this form.
                    MonitorForm = New JobMonitorForm(m_ServerIP, m_ServerPort, m_User, m_Pwd)
                    MonitorForm.JobStatisticsFile = CRJW.StatsFileName
                    MonitorForm.Text = "Job Monitor for: " & JobName
                    JobsList.Focus()
                    JobsList.Items(ItemIndex).Selected = True
                    JobsList.Items(ItemIndex).Focused = True
                    JobsList.Items(ItemIndex).EnsureVisible()
                    MonitorForm.Show()
                    CRJW = Nothing
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' After startup, a new value takes effect at once; stopping and restarting the timer makes the
    ''' new period begin now. While m_JustIn is set, LoopTimer_Tick applies the value on its first
    ''' tick instead.
    ''' </summary>
    Private Sub ctlRefreshEvery_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlRefreshEvery.ValueChanged
        If m_JustIn = False Then
            LoopTimer.Enabled = False
            LoopTimer.Interval = CInt(ctlRefreshEvery.Value * 1000)
            LoopTimer.Enabled = True
        End If
    End Sub

    Private Sub btnScheduler_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnScheduler.Click
        Try
            Call ShowScheduler()
        Catch ex As Exception
            ProcessException(ex, "btnScheduler")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the scheduler modally for the selected job. It is refused when the server type is
    ''' PERSONAL.
    ''' </summary>
    Private Sub ShowScheduler()
        Dim CRJW As CRJobWorld
        If m_CurAppDomain Is Nothing Then
            MsgBox("Current Application Domain is null, please select a valid Application Domain", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If
        If Globals.CurrentServerType = "PERSONAL" Then
            MsgBox("You are connected to a Personal Server which does not support scheduling", MsgBoxStyle.Information, "Information")
            Exit Sub
        End If
        If JobsList.SelectedItems.Count > 1 Then
            MsgBox("Please select a single job to schedule", MsgBoxStyle.Exclamation, "Error")
            Exit Sub
        End If

        If JobsList.Items.Count > 0 Then
            If JobsList.SelectedItems.Count > 0 Then
                If JobsList.SelectedItems(0) Is Nothing = False Then
                    Dim itm As ListViewItem = JobsList.SelectedItems(0)
                    Dim ItemIndex As Integer = JobsList.SelectedItems(0).Index
                    Dim JobName As String = itm.Text
                    Dim t_relpath As String = m_CurRelativePath
                    CRJW = New CRJobWorld(JobName, t_relpath, m_CurAppDomain.m_ApplicationDomainName, m_CurAppDomain.m_FilePath)
                    Dim SchedulerForm As New Scheduler(CRJW.JobName, CRJW.JobPath, CRJW.SchedulerPath, CRServerConnection, Globals.ServerWaitTime)
                    ' LoopTimer is paused while the dialog is open and restarted after it closes.
                    LoopTimer.Enabled = False
                    SchedulerForm.ShowDialog()
                    LoopTimer.Enabled = True
                    SchedulerForm = Nothing
                    CRJW = Nothing
                End If
            End If
        End If
    End Sub

#End Region

#Region " Delete "

    ''' <summary>
    ''' Requires design rights in the domain or admin status. After a strong confirmation, sends
    ''' ADMIN_DELETEJOB with the job path, domain and name. The OK reply refreshes the list, so the
    ''' row disappears. Load hides the button, and mnuDeleteJob calls this handler.
    ''' </summary>
    Private Sub btnDeleteJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteJob.Click
        Dim SendPackage As CRProcessCommand

        Dim CRGF As New CRGlobalFunctions


        Dim CRJW As CRJobWorld = Nothing
        If m_CurAppDomain Is Nothing Then
            MsgBox("Current Application Domain is null, please select a valid Application Domain", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If

        Dim vCRsec As New CRUsersRoles.CRAdmin.CRSecurityCheck(Globals.MyCurrentRoles)
        ' Access is denied only when the answer is No and the user is not an admin; any other
        ' answer passes.
        If vCRsec.CanUserDesignIn(m_CurAppDomain.m_ApplicationDomainName) = SecurityAnswers.No And Not Globals.MyUserRoles.Users(Globals.CurrentUsername).IsAdmin Then
            MsgBox("You must have design access to this Application Domain to delete jobs", MsgBoxStyle.Information, "Security")
            Exit Sub
        Else
            vCRsec = Nothing
        End If


        If JobsList.Items.Count > 0 Then
            If JobsList.SelectedItems.Count > 0 Then
                If JobsList.SelectedItems(0) Is Nothing = False Then
                    Dim itm As ListViewItem = JobsList.SelectedItems(0)
                    Dim ItemIndex As Integer = JobsList.SelectedItems(0).Index
                    Dim JobName As String = itm.Text
                    Dim t_relpath As String = m_CurRelativePath
                    ' The row is removed later, by the refresh that follows the server's OK reply.
                    If MsgBox("Delete Job: " & JobName & Environment.NewLine & Environment.NewLine & "NOTE!  This will delete the job completely from the system!" & Environment.NewLine & Environment.NewLine & "Are you absolutely sure?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Delete Job?") = MsgBoxResult.Yes Then
                        CRJW = New CRJobWorld(JobName, t_relpath, m_CurAppDomain.m_ApplicationDomainName, m_CurAppDomain.m_FilePath)
                        SendPackage = New CRProcessCommand("ADMIN_DELETEJOB", CRProcessCommand.CRCommandState.Ask)
                        Dim NewObject As New CRSimpleMessage(CRJW.JobPath)
                        NewObject.UDF1 = CRJW.AppDomainName
                        NewObject.UDF2 = CRJW.JobName
                        SendPackage.ObjectToProcess = NewObject
                        If CRGF.ValidateConnection(CRServerConnection, True) Then
                            m_SendAndWait.Send(SendPackage)
                        End If
                    End If
                    If Not CRJW Is Nothing Then CRJW = Nothing
                End If
            End If
        End If
    End Sub

#End Region

#Region " Help "
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            ' The help owner window is created once; then the topic for this form is opened from
            ' the help file in the application folder.
            If m_HelpForm Is Nothing Then
                m_HelpForm = New Form
                m_HelpForm.CreateControl()
                m_HelpForm.FormBorderStyle = FormBorderStyle.Sizable
            End If
            Help.ShowHelp(m_HelpForm, ThePath & "VISHelp.chm", HelpNavigator.Topic, "Job_Control.htm")
        Catch ex As Exception

        End Try
    End Sub
#End Region


#Region " Local Exception Processor "
    ''' <summary>
    ''' Builds a display string: the message, the inner exception's message in brackets, the
    ''' caller's label, then a blank line and the stack trace. Returns Nothing when Ex is Nothing.
    ''' Callers that pass the result to MsgBox show this text to the user.
    ''' </summary>
    Private Function ProcessException(ByVal Ex As System.Exception, ByVal udf As String) As String
        Dim ExceptionString As String
        Dim newLine As String = System.Environment.NewLine
        If Ex IsNot Nothing Then
            ExceptionString = Ex.Message
            If Ex.InnerException IsNot Nothing Then
                ExceptionString = ExceptionString & newLine & " [" & Ex.InnerException.Message & "]"
            End If
            If udf IsNot Nothing Then
                ExceptionString = ExceptionString & newLine & udf
            End If
            If Ex.StackTrace IsNot Nothing Then
                ExceptionString = ExceptionString & newLine & newLine & Ex.StackTrace
            End If
        End If

        Return ExceptionString
    End Function
#End Region

#End Region

    ''' <summary>
    ''' Context menu entries reuse the same action methods as the toolbar buttons.
    ''' </summary>
    Private Sub mnuRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRun.Click
        Try
            Call RunJob()
        Catch ex As Exception
            ProcessException(ex, "mnuRun")
        End Try
    End Sub

    Private Sub mnuStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStop.Click
        Try
            Call StopJob()
        Catch ex As Exception
            ProcessException(ex, "mnuStop")

        End Try
    End Sub

    Private Sub mnuReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReset.Click
        Try
            Call ResetJob()
        Catch ex As Exception
            ProcessException(ex, "mnuReset")

        End Try

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Try
            Call RequestLog()
        Catch ex As Exception
            ProcessException(ex, "mnuLogs")

        End Try
    End Sub

    Private Sub mnuSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSchedule.Click
        Try
            Call ShowScheduler()
        Catch ex As Exception
            ProcessException(ex, "mnuScheduler")

        End Try
    End Sub

    Private Sub mnuMonitor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMonitor.Click
        Try
            Call ShowMonitor()
        Catch ex As Exception
            ProcessException(ex, "mnuMonitor")
        End Try
    End Sub

    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click
        Try
            Call RefreshJobsView()
        Catch ex As Exception
            ProcessException(ex, "mnuRefresh")
        End Try
    End Sub



    ''' <summary>
    ''' After the design-rights check, raises OpenDesign with the selected job's design file and
    ''' domain name.
    ''' </summary>
    Private Sub mnuOpenDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenDesign.Click
        Dim CRJW As CRJobWorld
        Dim vCRsec As CRUsersRoles.CRAdmin.CRSecurityCheck

        Dim CRGF As New CRGlobalFunctions
        Try
            If m_CurAppDomain Is Nothing Then
                MsgBox("Current Application Domain is null, please select a valid Application Domain", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If

            vCRsec = New CRUsersRoles.CRAdmin.CRSecurityCheck(Globals.MyCurrentRoles)
            If vCRsec.CanUserDesignIn(m_CurAppDomain.m_ApplicationDomainName) = SecurityAnswers.No And Not Globals.MyUserRoles.Users(Globals.CurrentUsername).IsAdmin Then
                MsgBox("You must have design access to this Application Domain to design jobs", MsgBoxStyle.Information, "Security")
                Exit Sub
            Else
                vCRsec = Nothing
            End If

            If JobsList.SelectedItems.Count > 1 Then
                MsgBox("Please select a single job to open", MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If

            If JobsList.Items.Count > 0 Then
                If JobsList.SelectedItems.Count > 0 Then
                    Dim itm As ListViewItem = JobsList.SelectedItems(0)
                    Dim ItemIndex As Integer = itm.Index
                    Dim JobName As String = itm.Text
                    Dim t_relpath As String = m_CurRelativePath
                    CRJW = New CRJobWorld(JobName, t_relpath, m_CurAppDomain.m_ApplicationDomainName, m_CurAppDomain.m_FilePath)
                    RaiseEvent OpenDesign(CRJW.JobDesignFile, m_CurAppDomain.m_ApplicationDomainName)
                    If Not CRJW Is Nothing Then
                        CRJW = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            ProcessException(ex, "mnuOpenDesign")
        End Try
    End Sub

    ''' <summary>
    ''' Refused on PERSONAL servers, when Globals.ClientCapability is neither 10 nor 40, or without
    ''' design rights.
    ''' </summary>
    Private Sub mnuVersionManager_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuVersionManager.Click
        Dim CRGF As New CRGlobalFunctions
        Dim vCRsec As CRUsersRoles.CRAdmin.CRSecurityCheck
        Dim CRJW As CRJobWorld
        Try
            If Globals.CurrentServerType = "PERSONAL" Then
                MsgBox("You are connected to a Personal Server which does not support Versioning", MsgBoxStyle.Information, "Information")
                Exit Sub
            End If
            If m_CurAppDomain Is Nothing Then
                MsgBox("Current Application Domain is null, please select a valid Application Domain", MsgBoxStyle.OkOnly, "Error")
                Exit Sub
            End If
            If Globals.ClientCapability <> 10 AndAlso Globals.ClientCapability <> 40 Then
                MsgBox("You must have an Enterprise license to use this functionality", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "License Information")
                Exit Sub
            End If

            vCRsec = New CRUsersRoles.CRAdmin.CRSecurityCheck(Globals.MyCurrentRoles)
            If vCRsec.CanUserDesignIn(m_CurAppDomain.m_ApplicationDomainName) = SecurityAnswers.No And Not Globals.MyUserRoles.Users(Globals.CurrentUsername).IsAdmin Then
                MsgBox("You must have design access to work with the Version Manager", MsgBoxStyle.Information, "Security")
                Exit Sub
            Else
                vCRsec = Nothing
            End If

            If JobsList.SelectedItems.Count > 1 Then
                MsgBox("Please select a single job to view the versions", MsgBoxStyle.Exclamation, "Error")
                Exit Sub
            End If

            If JobsList.Items.Count > 0 Then
                If JobsList.SelectedItems.Count > 0 Then
                    If JobsList.SelectedItems(0) Is Nothing = False Then
                        Dim itm As ListViewItem = JobsList.SelectedItems(0)
                        Dim ItemIndex As Integer = JobsList.SelectedItems(0).Index
                        Dim JobName As String = itm.Text
                        Dim t_relpath As String = m_CurRelativePath
                        CRJW = New CRJobWorld(JobName, t_relpath, m_CurAppDomain.m_ApplicationDomainName, m_CurAppDomain.m_FilePath)
                        Dim VM As New VersionManager(CRJW)
                        Dim frmXFD As Form
                        ' The version manager is told whether the job is open: the parent window's
                        ' MDI children are scanned for an XFormDoc whose design name equals the
                        ' job name, ignoring case.
                        For Each frmXFD In MyBase.ParentForm.MdiChildren
                            If TypeOf frmXFD Is XFormDoc Then
                                If CType(frmXFD, XFormDoc).XDoc.DesignName.ToUpper = JobName.ToUpper Then
                                    VM.JobIsOpen = True
                                End If
                            End If
                        Next
                        VM.ShowDialog()
                        VM = Nothing
                        CRJW = Nothing
                    End If
                End If
            End If
        Catch ex As Exception
            ProcessException(ex, "mnuVersionManager")
        Finally

        End Try
    End Sub

#Region " Compile Jobs "
    ' There are two compile jobs functions here, one to take "selected jobs", and another to take all jobs.
    Private Sub mnuCompileJobs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCompileJobs.Click
        ' Compiles the selected rows one at a time, each with a blocking CompileJob call, and
        ' collects one result per job. It then counts the jobs with errors or warnings, offers the
        ' result browser, and raises RefreshLastCompiledDate for the jobs that compiled cleanly.
        Dim RefreshList As New ArrayList

        Dim newLine As String = System.Environment.NewLine

        Dim ItemIndex As Integer
        Dim CRJW As CRJobWorld
        Dim JobName As String
        Dim relpath As String

        Dim MyEvent As CRCompilerError
        Dim MyOutput As CompilationReturnObject

        Dim Outputs As CompilationReturnObjects
        Dim selItem As ListViewItem

        Dim myJobs As UploadCompiledJobs
        Dim myJob As UploadCompiledJob

        Dim iSelectedCount As Integer
        Dim jobCount As Integer = 0
        iSelectedCount = 0

        If MsgBox("Compile selected jobs?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compile?") = MsgBoxResult.No Then Exit Sub
        If m_CurAppDomain Is Nothing Then
            MsgBox("Current Application Domain is null, please select a valid Application Domain", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        Try
            ' LoopTimer and list painting are held off for the whole run and restored in Finally.
            LoopTimer.Enabled = False
            SetCursor(Cursors.WaitCursor)
            FreezePainting(JobsList) = True
            If JobsList.Items.Count > 0 Then
                If JobsList.SelectedItems.Count > 0 Then
                    Outputs = New CompilationReturnObjects
                    iSelectedCount = JobsList.SelectedItems.Count
                    For Each selItem In JobsList.SelectedItems
                        jobCount += 1
                        ItemIndex = selItem.Index
                        JobName = selItem.Text
                        relpath = m_CurRelativePath
                        CRJW = New CRJobWorld(JobName, relpath, m_CurAppDomain.m_ApplicationDomainName, m_CurAppDomain.m_FilePath)
                        myJobs = Nothing
                        myJob = Nothing
                        myJobs = New UploadCompiledJobs
                        myJob = New UploadCompiledJob
                        myJob.FilePath = CRJW.JobDesignFile
                        myJob.AppDomain = CRJW.AppDomainName
                        myJob.AppDomainPath = CRJW.AppDomainPath
                        myJob.CompileAsEXE = True
                        myJob.JobName = CRJW.JobName
                        myJobs.Add(myJob)
                        ServerStatusChanged("Compiling: " & CRJW.JobName & " [" & jobCount.ToString & " of " & iSelectedCount.ToString & "]")
                        ' One job per upload set means CompileJob's exactly-one-result rule lines
                        ' results up with jobs.
                        MyOutput = CompileJob(CRServerConnection, Globals.ServerWaitTime, myJobs)
                        ' A missing result, whether from a time-out, an unexpected reply or an
                        ' error, is replaced by a synthetic error entry so that every job is still
                        ' counted and shown.
                        If (MyOutput Is Nothing) Then
                            MyOutput = New CompilationReturnObject
                            MyOutput.JobName = CRJW.JobName
                            MyOutput.Status = "Error"
                            MyEvent = New CRCompilerError
                            MyEvent.Column = 1
                            MyEvent.ErrorNumber = -1
                            MyEvent.ErrorText = "Error occurred in Code generation"
                            MyEvent.FileName = ""
                            MyEvent.IsOtherError = True
                            ' The synthetic entry is flagged both as a warning and through
                            ' HasErrors, so the count below includes it either way.
                            MyEvent.IsWarning = True
                            MyEvent.Line = 1
                            If (MyOutput.CompileErrors Is Nothing) Then
                                MyOutput.CompileErrors = New CRCompilerErrorCollection
                            End If
                            MyOutput.CompileErrors.Add(MyEvent)
                            MyOutput.CompileErrors.HasErrors = True
                            MyOutput.Output = "Error occurred in Code generation process.  Open the job and review it"
                        End If
                        ' Only results whose error collection reports no errors are listed for the
                        ' compiled-date refresh. A result with no collection at all is not listed.
                        If (Not MyOutput.CompileErrors Is Nothing) Then
                            If Not MyOutput.CompileErrors.HasErrors Then
                                RefreshList.Add(CRJW.JobDesignFile)
                            End If
                        End If
                        Outputs.Add(MyOutput)
                    Next
                    Dim y As Integer = 0
                    Dim iCount As Integer = 0
                    For Each MyOutput In Outputs
                        y = y + 1
                        If Not (MyOutput Is Nothing) AndAlso MyOutput.CompileErrors IsNot Nothing Then
                            If (MyOutput.CompileErrors.HasErrors) Or (MyOutput.CompileErrors.HasWarnings) Then
                                iCount = iCount + 1
                            End If
                        End If
                    Next
                    If (iCount > 0) Then
                        Dim cFrm As XDoc.CRDocument.SelectCompilerErrorsByJob
                        ' For example, 5 jobs with 2 having errors or warnings gives "2 of 5 had
                        ' compilation errors".
                        If (MsgBox(iCount.ToString & " of " & y.ToString & " had compilation errors." & newLine & newLine & "Would you like to review the errors now?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Compiler results") = MsgBoxResult.Yes) Then
                            cFrm = New XDoc.CRDocument.SelectCompilerErrorsByJob(Outputs)
                            cFrm.ShowDialog()
                        End If

                    Else
                        Dim cFrm As XDoc.CRDocument.SelectCompilerErrorsByJob
                        If (MsgBox("Compilation successful!" & newLine & newLine & "Would you like to review the output?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Compiler results") = MsgBoxResult.Yes) Then
                            cFrm = New XDoc.CRDocument.SelectCompilerErrorsByJob(Outputs)
                            cFrm.ShowDialog()
                        End If
                    End If
                    If RefreshList.Count > 0 Then
                        RaiseEvent RefreshLastCompiledDate(RefreshList)
                    End If
                    CRJW = Nothing
                End If
            End If

        Catch ex As Exception
            SetCursor(Cursors.Default)
            MsgBox(ProcessException(ex, "mnuCompileJobs"), MsgBoxStyle.Exclamation, "Error")
        Finally
            FreezePainting(JobsList) = False
            SetCursor(Cursors.Default)
            ServerStatusChanged("Connected to: " & Globals.ServerIPAddress)
            Application.DoEvents()
            ' Calls the timer handler directly, so a status request goes out immediately before
            ' the timer resumes.
            LoopTimer_Tick(sender, e)
            LoopTimer.Enabled = True
        End Try
    End Sub

    Private Sub CompileALLJobs(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Same flow as mnuCompileJobs, but over every entry of the last status reply, each built
        ' with its own JobPath rather than the current folder. Nothing happens if no status reply
        ' has arrived yet or the last one was empty.
        Dim RefreshList As New ArrayList

        Dim newLine As String = System.Environment.NewLine

        Dim jobCount As Integer = 0
        Dim totalJobCount As Integer = 0

        Dim JobName As String
        Dim relpath As String
        Dim jobStat As CRJobStatus
        Dim crJobWld As CRJobWorld

        Dim myEvent As CRCompilerError
        Dim myOutput As CompilationReturnObject
        Dim outputs As CompilationReturnObjects

        Dim myJobs As UploadCompiledJobs
        Dim myJob As UploadCompiledJob

        If MsgBox("Compile ALL jobs?" & newLine & newLine & "This process could take a substantial amount of time...", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compile?") = MsgBoxResult.No Then Exit Sub
        If m_CurAppDomain Is Nothing Then
            MsgBox("Current Application Domain is null, please select a valid Application Domain", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        Try
            LoopTimer.Enabled = False
            SetCursor(Cursors.WaitCursor)
            FreezePainting(JobsList) = True
            If Not m_LastFullJobStatusCollection Is Nothing Then
                If m_LastFullJobStatusCollection.Count > 0 Then
                    totalJobCount = m_LastFullJobStatusCollection.Count
                    outputs = New CompilationReturnObjects
                    For Each jobStat In m_LastFullJobStatusCollection
                        jobCount += 1

                        JobName = jobStat.JobName
                        relpath = jobStat.JobPath

                        crJobWld = New CRJobWorld(JobName, relpath, m_CurAppDomain.m_ApplicationDomainName, m_CurAppDomain.m_FilePath)
                        myJobs = Nothing
                        myJob = Nothing
                        myJobs = New UploadCompiledJobs
                        myJob = New UploadCompiledJob
                        myJob.FilePath = crJobWld.JobDesignFile
                        myJob.AppDomain = crJobWld.AppDomainName
                        myJob.AppDomainPath = crJobWld.AppDomainPath
                        myJob.CompileAsEXE = True
                        myJob.JobName = crJobWld.JobName
                        myJobs.Add(myJob)
                        ServerStatusChanged("Compiling: " & crJobWld.JobName & " [" & jobCount.ToString & " of " & totalJobCount.ToString & "]")
                        myOutput = CompileJob(CRServerConnection, Globals.ServerWaitTime, myJobs)
                        If (myOutput Is Nothing) Then
                            myOutput = New CompilationReturnObject
                            myOutput.JobName = crJobWld.JobName
                            myOutput.Status = "Error"
                            myEvent = New CRCompilerError
                            myEvent.Column = 1
                            myEvent.ErrorNumber = -1
                            myEvent.ErrorText = "Error occurred in Code generation"
                            myEvent.FileName = ""
                            myEvent.IsOtherError = True
                            myEvent.IsWarning = True
                            myEvent.Line = 1
                            If (myOutput.CompileErrors Is Nothing) Then
                                myOutput.CompileErrors = New CRCompilerErrorCollection
                            End If
                            myOutput.CompileErrors.Add(myEvent)
                            myOutput.CompileErrors.HasErrors = True
                            myOutput.Output = "Error occurred in Code generation process.  Open the job and review it"
                        End If
                        If Not (myOutput.CompileErrors Is Nothing) Then
                            If Not myOutput.CompileErrors.HasErrors Then
                                RefreshList.Add(crJobWld.JobDesignFile)
                            End If
                        End If
                        outputs.Add(myOutput)

                    Next
                    Dim y As Integer = 0
                    Dim iCount As Integer = 0
                    For Each myOutput In outputs
                        y = y + 1
                        If Not (myOutput Is Nothing) AndAlso myOutput.CompileErrors IsNot Nothing Then
                            If (myOutput.CompileErrors.HasErrors) Or (myOutput.CompileErrors.HasWarnings) Then
                                iCount = iCount + 1
                            End If
                        End If
                    Next
                    If (iCount > 0) Then
                        Dim cFrm As XDoc.CRDocument.SelectCompilerErrorsByJob
                        If (MsgBox(iCount.ToString & " of " & y.ToString & " had compilation errors." & newLine & newLine & "Would you like to review the errors now?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Compiler results") = MsgBoxResult.Yes) Then
                            cFrm = New XDoc.CRDocument.SelectCompilerErrorsByJob(outputs)
                            cFrm.ShowDialog()
                        End If

                    Else
                        Dim cFrm As XDoc.CRDocument.SelectCompilerErrorsByJob
                        If (MsgBox("Compilation successful!" & newLine & newLine & "Would you like to review the output?", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "Compiler results") = MsgBoxResult.Yes) Then
                            cFrm = New XDoc.CRDocument.SelectCompilerErrorsByJob(outputs)
                            cFrm.ShowDialog()
                        End If
                    End If
                    crJobWld = Nothing
                End If
            End If
        Catch ex As Exception
            SetCursor(Cursors.Default)
            MsgBox(ProcessException(ex, "CompileALLJobs"), MsgBoxStyle.Exclamation, "Error")
        Finally
            FreezePainting(JobsList) = False
            SetCursor(Cursors.Default)
            ServerStatusChanged("Connected to: " & Globals.ServerIPAddress)
            Application.DoEvents()
            LoopTimer_Tick(sender, e)
            LoopTimer.Enabled = True
            ' Raised from Finally, so the jobs that compiled cleanly are reported even if an error
            ' stopped the run partway.
            If RefreshList.Count > 0 Then
                RaiseEvent RefreshLastCompiledDate(RefreshList)
            End If
        End Try
    End Sub

    ' Sends the jobs to the server for compilation and returns the result when exactly one result comes back
    Public Function CompileJob(ByVal svr As SmartConnection, ByVal WaitTime As Integer, ByVal cjs As UploadCompiledJobs) As CompilationReturnObject
        ' Uses a hidden modal CRSendAndWaitForm that expects PROCESSCOMPILEJOBS. Nothing is
        ' returned on a time-out, a reply of another type, or an exception, after its message is
        ' shown.
        Dim CRSAW As CRSendAndWaitForm = Nothing
        Dim SendPackage As CRProcessCommand
        Dim cRet As Boolean = True

        Dim ReturnObjects As CompilationReturnObjects = Nothing
        Dim MyOutput As CompilationReturnObject = Nothing

        Try
            CRSAW = New PelreTo.PririRia.CRSendAndWaitForm(svr, WaitTime)
            SendPackage = New PelreTo.PririRia.CRProcessCommand("FILEIO_COMPILEJOBS", PelreTo.PririRia.CRProcessCommand.CRCommandState.Ask)
            SendPackage.ObjectToProcess = cjs
            CRSAW.SendObject = SendPackage
            CRSAW.SendOnShowDialog = True
            CRSAW.HideWindow = True
            CRSAW.ExpectedReturnCommand = "PROCESSCOMPILEJOBS"
            CRSAW.ShowDialog()
            If Not CRSAW.TimedOutFlag Then
                If Not CRSAW.ReturnObject Is Nothing Then
                    If TypeOf CRSAW.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(CRSAW.ReturnObject, CRProcessCommand).ObjectToProcess Is CompilationReturnObjects Then
                            ReturnObjects = CType(CType(CRSAW.ReturnObject, CRProcessCommand).ObjectToProcess, CompilationReturnObjects)
                            If (ReturnObjects Is Nothing = False) Then
                                ' A reply with any other count, for example two results for two
                                ' jobs in cjs, also returns Nothing.
                                If ReturnObjects.Count = 1 Then
                                    MyOutput = ReturnObjects(0)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            cRet = False
            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")
        Finally
            ' The wait form is always re-armed, unhooked and disposed, whatever the outcome.
            If Not CRSAW Is Nothing Then
                CRSAW.Reset(svr, WaitTime)
                CRSAW.UnHookEvents()
                CRSAW.Dispose()
                CRSAW = Nothing
            End If
        End Try
        Return MyOutput

    End Function
#End Region

    ''' <summary>
    ''' Shows the same help topic as btnHelp_Click.
    ''' </summary>
    Private Sub lblHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblHelp.Click
        Try
            If m_HelpForm Is Nothing Then
                m_HelpForm = New Form
                m_HelpForm.CreateControl()
                m_HelpForm.FormBorderStyle = FormBorderStyle.Sizable
            End If
            Help.ShowHelp(m_HelpForm, ThePath & "VISHelp.chm", HelpNavigator.Topic, "Job_Control.htm")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clicking the Compile ALL label compiles every job in the last status reply.
    ''' </summary>
    Private Sub lblCompileALL_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCompileALL.Click
        CompileALLJobs(sender, e)
    End Sub

    ''' <summary>
    ''' The menu item reuses the hidden delete button's handler, including its security check and
    ''' confirmation.
    ''' </summary>
    Private Sub mnuDeleteJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeleteJob.Click
        btnDeleteJob_Click(sender, e)
    End Sub


    ''' <summary>
    ''' Collects the selected job names and asks the server to build documentation for that list.
    ''' The wait form is visible and uses Globals.ServerWaitTime. A returned memory stream is handed
    ''' to DumpMemoryStreamToFile; a time-out or a reply of another type writes nothing.
    ''' </summary>
    Private Sub mnuDocumentSelectedJobs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDocumentSelectedJobs.Click
        Dim SendPackage As CRProcessCommand
        Dim docBuilder As XDoc.DocumentationBuilder
        Dim cDocRet As DocumentationRequestReturn
        Dim jobCount As Integer = 0
        Dim JobNames() As String

        Dim itm As ListViewItem
        Dim newLine As String = System.Environment.NewLine
        If m_CurAppDomain Is Nothing Then
            MsgBox("Current Application Domain is null, please select a valid Application Domain", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        If MsgBox("Build documentation for the selected jobs?" & newLine & newLine & "Note: This process can take a few moments", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compile?") = MsgBoxResult.No Then Exit Sub
        Dim docSendWait As CRSendAndWaitForm = Nothing
        Try
            LoopTimer.Enabled = False
            SetCursor(Cursors.WaitCursor)
            FreezePainting(JobsList) = True
            If JobsList.Items.Count > 0 Then
                If JobsList.SelectedItems.Count > 0 Then
                    For Each itm In JobsList.SelectedItems
                        ' ReDim Preserve grows the array by one for each name; three selected rows
                        ' give indexes 0 to 2.
                        ReDim Preserve JobNames(jobCount)
                        JobNames(jobCount) = itm.Text
                        jobCount += 1
                    Next

                    cDocRet = New DocumentationRequestReturn
                    cDocRet.DocumentationMethod = "LISTOFJOBS"
                    cDocRet.ListOfJobs = JobNames
                    cDocRet.AppDomainName = cboAppDomains.Text
                    cDocRet.CurrentUserName = Globals.CurrentUsername
                    ServerStatusChanged("Building Documentation... Please wait")

                    docSendWait = New CRSendAndWaitForm(CRServerConnection, Globals.ServerWaitTime)
                    SendPackage = New CRProcessCommand("ADMIN_BUILDDOCUMENTATION", CRProcessCommand.CRCommandState.Ask)
                    SendPackage.ObjectToProcess = cDocRet
                    docSendWait.SendObject = SendPackage
                    docSendWait.SendOnShowDialog = True
                    docSendWait.HideWindow = False
                    docSendWait.ExpectedReturnCommand = "PROCESSBUILDDOCUMENTATION"
                    docSendWait.ShowDialog()
                    If Not docSendWait.TimedOutFlag Then
                        If Not docSendWait.ReturnObject Is Nothing Then
                            If TypeOf docSendWait.ReturnObject Is CRProcessCommand Then
                                If TypeOf CType(docSendWait.ReturnObject, CRProcessCommand).ObjectToProcess Is DocumentationRequestReturn Then
                                    cDocRet = CType(CType(docSendWait.ReturnObject, CRProcessCommand).ObjectToProcess, DocumentationRequestReturn)
                                    If Not cDocRet Is Nothing Then
                                        If Not cDocRet.ReturnMemoryStream Is Nothing Then
                                            docBuilder = New XDoc.DocumentationBuilder
                                            docBuilder.DumpMemoryStreamToFile("", cDocRet.ReturnMemoryStream, True)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            SetCursor(Cursors.Default)
            MsgBox(ProcessException(ex, "mnuDocumentSelectedJobs"), MsgBoxStyle.Exclamation, "Error")
        Finally
            FreezePainting(JobsList) = False
            SetCursor(Cursors.Default)
            ServerStatusChanged("Connected to: " & Globals.ServerIPAddress)
            Application.DoEvents()
            LoopTimer_Tick(sender, e)
            LoopTimer.Enabled = True
            docBuilder = Nothing
            If Not docSendWait Is Nothing Then
                docSendWait.Reset(CRServerConnection, Globals.ServerWaitTime)
                docSendWait.UnHookEvents()
                docSendWait.Dispose()
                docSendWait = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Same request with method ALLJOBS and no job list.
    ''' </summary>
    Private Sub mnuDocumentAllJobs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDocumentAllJobs.Click
        Dim SendPackage As CRProcessCommand
        Dim docBuilder As XDoc.DocumentationBuilder
        Dim cDocRet As DocumentationRequestReturn
        Dim jobCount As Integer = 0

        Dim newLine As String = System.Environment.NewLine

        If m_CurAppDomain Is Nothing Then
            MsgBox("Current Application Domain is null, please select a valid Application Domain", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        If MsgBox("Build documentation for ALL jobs?" & newLine & newLine & "Note: This process can take a few moments", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compile?") = MsgBoxResult.No Then Exit Sub
        Dim docSendWait As CRSendAndWaitForm = Nothing
        Try
            LoopTimer.Enabled = False
            SetCursor(Cursors.WaitCursor)
            FreezePainting(JobsList) = True

            cDocRet = New DocumentationRequestReturn
            cDocRet.DocumentationMethod = "ALLJOBS"
            cDocRet.AppDomainName = cboAppDomains.Text
            cDocRet.CurrentUserName = Globals.CurrentUsername
            ServerStatusChanged("Building Documentation... Please wait")

            ' Waits with the fixed value 600 rather than Globals.ServerWaitTime.
            docSendWait = New CRSendAndWaitForm(CRServerConnection, 600)
            SendPackage = New CRProcessCommand("ADMIN_BUILDDOCUMENTATION", CRProcessCommand.CRCommandState.Ask)
            SendPackage.ObjectToProcess = cDocRet
            docSendWait.SendObject = SendPackage
            docSendWait.SendOnShowDialog = True
            docSendWait.HideWindow = False
            docSendWait.ExpectedReturnCommand = "PROCESSBUILDDOCUMENTATION"
            docSendWait.ShowDialog()
            If Not docSendWait.TimedOutFlag Then
                If Not docSendWait.ReturnObject Is Nothing Then
                    If TypeOf docSendWait.ReturnObject Is CRProcessCommand Then
                        If TypeOf CType(docSendWait.ReturnObject, CRProcessCommand).ObjectToProcess Is DocumentationRequestReturn Then
                            cDocRet = CType(CType(docSendWait.ReturnObject, CRProcessCommand).ObjectToProcess, DocumentationRequestReturn)
                            If Not cDocRet Is Nothing Then
                                If Not cDocRet.ReturnMemoryStream Is Nothing Then
                                    docBuilder = New XDoc.DocumentationBuilder
                                    docBuilder.DumpMemoryStreamToFile("", cDocRet.ReturnMemoryStream, True)
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            SetCursor(Cursors.Default)
            MsgBox(ProcessException(ex, "mnuDocumentAllJobs"), MsgBoxStyle.Exclamation, "Error")
        Finally
            FreezePainting(JobsList) = False
            SetCursor(Cursors.Default)
            ServerStatusChanged("Connected to: " & Globals.ServerIPAddress)
            Application.DoEvents()
            LoopTimer_Tick(sender, e)
            LoopTimer.Enabled = True
            docBuilder = Nothing
            If Not docSendWait Is Nothing Then
                docSendWait.Reset(CRServerConnection, Globals.ServerWaitTime)
                docSendWait.UnHookEvents()
                docSendWait.Dispose()
                docSendWait = Nothing
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Builds documentation starting from one batch job, sending method FROMSEQUENCE with that
    ''' job's name.
    ''' </summary>
    Private Sub mnuDocumentFromSequence_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDocumentFromSequence.Click
        Dim SendPackage As CRProcessCommand
        Dim docBuilder As XDoc.DocumentationBuilder
        Dim cDocRet As DocumentationRequestReturn
        Dim jobCount As Integer = 0
        Dim itm As ListViewItem
        Dim newLine As String = System.Environment.NewLine

        If m_CurAppDomain Is Nothing Then
            MsgBox("Current Application Domain is null, please select a valid Application Domain", MsgBoxStyle.OkOnly, "Error")
            Exit Sub
        End If
        Dim docSendWait As CRSendAndWaitForm = Nothing
        Try
            If JobsList.Items.Count > 0 Then
                ' Requires exactly one selected row, and that row must have image 3 (batch). Any
                ' other selection shows the same error.
                If JobsList.SelectedItems.Count = 1 Then
                    itm = JobsList.SelectedItems(0)

                    If itm.ImageIndex = 3 Then
                        ' Declining exits inside Try, so Finally still restores the view and runs
                        ' a refresh tick.
                        If MsgBox("Build documentation for the selected sequence job?" & newLine & newLine & "Note: This process can take a few moments", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Compile?") = MsgBoxResult.No Then Exit Sub
                        LoopTimer.Enabled = False
                        SetCursor(Cursors.WaitCursor)
                        FreezePainting(JobsList) = True

                        cDocRet = New DocumentationRequestReturn
                        cDocRet.DocumentationMethod = "FROMSEQUENCE"
                        cDocRet.FromSequenceJobName = itm.Text
                        cDocRet.AppDomainName = cboAppDomains.Text
                        cDocRet.CurrentUserName = Globals.CurrentUsername
                        ServerStatusChanged("Building Documentation... Please wait")

                        docSendWait = New CRSendAndWaitForm(CRServerConnection, 600)
                        SendPackage = New CRProcessCommand("ADMIN_BUILDDOCUMENTATION", CRProcessCommand.CRCommandState.Ask)
                        SendPackage.ObjectToProcess = cDocRet
                        docSendWait.SendObject = SendPackage
                        docSendWait.SendOnShowDialog = True
                        docSendWait.HideWindow = False
                        docSendWait.ExpectedReturnCommand = "PROCESSBUILDDOCUMENTATION"
                        docSendWait.ShowDialog()
                        If Not docSendWait.TimedOutFlag Then
                            If Not docSendWait.ReturnObject Is Nothing Then
                                If TypeOf docSendWait.ReturnObject Is CRProcessCommand Then
                                    If TypeOf CType(docSendWait.ReturnObject, CRProcessCommand).ObjectToProcess Is DocumentationRequestReturn Then
                                        cDocRet = CType(CType(docSendWait.ReturnObject, CRProcessCommand).ObjectToProcess, DocumentationRequestReturn)
                                        If Not cDocRet Is Nothing Then
                                            If Not cDocRet.ReturnMemoryStream Is Nothing Then
                                                docBuilder = New XDoc.DocumentationBuilder
                                                docBuilder.DumpMemoryStreamToFile("", cDocRet.ReturnMemoryStream, True)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Else
                        MsgBox("Please select a single Sequence type job for this process", MsgBoxStyle.OkOnly, "Error")
                    End If
                Else
                    MsgBox("Please select a single Sequence type job for this process", MsgBoxStyle.OkOnly, "Error")
                End If
            End If

        Catch ex As Exception
            SetCursor(Cursors.Default)
            MsgBox(ProcessException(ex, "mnuDocumentFromSequence"), MsgBoxStyle.Exclamation, "Error")
        Finally
            FreezePainting(JobsList) = False
            SetCursor(Cursors.Default)
            ServerStatusChanged("Connected to: " & Globals.ServerIPAddress)
            Application.DoEvents()
            LoopTimer_Tick(sender, e)
            LoopTimer.Enabled = True
            docBuilder = Nothing
            If Not docSendWait Is Nothing Then
                docSendWait.Reset(CRServerConnection, Globals.ServerWaitTime)
                docSendWait.UnHookEvents()
                docSendWait.Dispose()
                docSendWait = Nothing
            End If
        End Try

    End Sub

End Class
