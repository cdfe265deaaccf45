' Connects to a job server, tells it this machine's host name and address, then polls it for job
' statistics and shows them in a detail list view. Load reads the server timeout from
' configuration and calls Connect, which opens a SmartConnection and starts Timer1. Timer1 waits
' for the connection to become valid, or gives up after m_ServerWaitTime ticks, and then calls
' InitSetup. InitSetup moves reply handling from the raw connection to a CRSendAndWait wrapper and
' starts LoopTimer, whose ticks call RefreshStatsView to request statistics. Replies pass through
' CRServerConnection_DataReceived to ProcessJobStatisticsFile, which updates existing rows or adds
' new ones. Closing stops LoopTimer, unhooks the wrapper and disconnects.
Imports CRAdmin.CRAdmin
Imports PelreTo.PririRia
Imports CRClient.Globals
Imports System.Net

''' <summary>
''' Connection progress is kept in the m_ flags below, which Timer1_Tick_1 reads to decide when the
''' handshake is done; the server address, port and credentials must be passed in before Load runs
''' Connect.
''' </summary>
Public Class JobMonitorForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Set to Nothing whenever a connection is torn down or fails to come up, so the methods that
    ''' use it first check for Nothing or call ValidateConnection.
    ''' </summary>
    Private CRServerConnection As SmartConnection

    ''' <summary>
    ''' Set after client info is sent, and also forced on by Timer1 once the connection is valid;
    ''' Timer1 branches on this flag together with m_ValidConnection.
    ''' </summary>
    Private m_ClientInfoSent As Boolean
    ''' <summary>
    ''' Counts Timer1 ticks while neither flag is set and is compared with m_ServerWaitTime, so the
    ''' timeout is measured in Timer1 ticks.
    ''' </summary>
    Private m_NumTicks As Integer
    Private m_HelpForm As Form
    ''' <summary>
    ''' True when Connect could not validate the connection; it suppresses the "Server has
    ''' disconnected" message on the Timer1 timeout path.
    ''' </summary>
    Private m_NoServerResponse As Boolean
    ''' <summary>
    ''' Created by InitSetup; while it is Nothing, RefreshStatsView sends nothing.
    ''' </summary>
    Private m_SendAndWait As CRSendAndWait
    Private m_ValidConnection As Boolean
    ''' <summary>
    ''' Stays True until the first LoopTimer tick; until then, spinner changes leave LoopTimer
    ''' alone, and the first tick replaces the 1000 ms start-up interval with the spinner value.
    ''' </summary>
    Private m_JustIn As Boolean
    ''' <summary>
    ''' True at load, so the first statistics reply clears the list and the column and image flags;
    ''' it is cleared straight afterwards.
    ''' </summary>
    Private m_RebuildListFlag As Boolean
    ''' <summary>
    ''' Filled from a CRConnObject payload in SendClientInfoToServer; Timer1 chooses the InitSetup
    ''' argument by whether it is Nothing, and Closing clears it.
    ''' </summary>
    Private m_AppDomains() As CRApplicationDomain
    ''' <summary>
    ''' Sent as the payload of every statistics request, so the caller must set it through
    ''' JobStatisticsFile before polling starts.
    ''' </summary>
    Private m_JobStatisticsFile As String
    Private m_ClientDNSName As String
    Private m_ClientIPAddress As String


#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Only stores the endpoint and credentials; no connection is made until Load calls Connect.
    ''' The port stays a string until Connect applies CInt, so a non-numeric port raises there and
    ''' is shown in Connect's message box.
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

    Private m_ServerIP As String
    Private m_ServerPort As String
    Private m_User As String
    Private m_Pwd As String
    ''' <summary>
    ''' Set from the configured ServerTimeout in Load; it is the Timer1 tick limit and the wait
    ''' period passed to m_SendAndWait.Reset after a timeout.
    ''' </summary>
    Private m_ServerWaitTime As Integer

    <System.Runtime.InteropServices.DllImport("user32", _
    CharSet:=System.Runtime.InteropServices.CharSet.Ansi, _
    EntryPoint:="SendMessageA", _
    SetLastError:=True, _
    ExactSpelling:=True)> Private Shared Function SendMessageAPI(ByVal hWnd As Integer, _
        ByVal wMsg As Integer, _
        ByVal wParam As Integer, _
        ByVal lParam As Integer) As Integer
    End Function
    Const WM_SETREDRAW As Integer = &HB
    ''' <summary>
    ''' A reference type, so the count fetched from the hashtable can be changed in place without
    ''' storing it back.
    ''' </summary>
    Private Class PaintFrozenCount
        Public Count As Integer
    End Class
    ''' <summary>
    ''' Maps a control's hash code to its PaintFrozenCount; an entry is removed when its count falls
    ''' back to zero.
    ''' </summary>
    Private mPaintFrozenHT As New System.Collections.Hashtable

    ''' <summary>
    ''' Columns are added once, after the first batch of rows; this flag and m_ImagesCreated are
    ''' reset when the list is rebuilt.
    ''' </summary>
    Private m_ColumnsCreated As Boolean
    Private m_ImagesCreated As Boolean
    ''' <summary>
    ''' Application base directory with a trailing backslash, used to build the help file path for
    ''' HelpProvider1 and btnHelp_Click.
    ''' </summary>
    Private ThePath As String
#End Region

    ''' <summary>
    ''' m_ServerWaitTime must be set before Connect, because Connect may start Timer1 and each tick
    ''' compares against it.
    ''' </summary>
    Private Sub JobMonitorForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Load config file settings
        Dim CRConfig As New CRAppConfig.CR.CRConfigFile
        Dim ConfigServerWaitTime As Integer
        ConfigServerWaitTime = CRConfig.ConfigSettings.ServerTimeout
        ' The config object is released as soon as its one value has been read.
        CRConfig.Cleanup()
        CRConfig = Nothing

        m_ServerWaitTime = ConfigServerWaitTime
        m_ValidConnection = False
        m_NumTicks = 0
        m_ClientInfoSent = False
        m_JustIn = True
        m_RebuildListFlag = True

        m_ColumnsCreated = False
        m_ImagesCreated = False

        SetupListView()
        ' Copies the form caption, so a title the caller sets before showing the form also appears
        ' in the label.
        lblJobName.Text = Me.Text
        Connect()

        ' Used to set path to get the help file for F1
        ThePath = System.AppDomain.CurrentDomain.BaseDirectory
        ' For example, "C:\App" becomes "C:\App\", while a base directory that already ends in a
        ' backslash is left as it is.
        If ThePath.Chars(ThePath.Length - 1) <> "\" Then
            ThePath &= "\"
        End If
        HelpProvider1.HelpNamespace = ThePath & "VISHelp.chm"

    End Sub


    ''' <summary>
    ''' RefreshStatsView reads this on every request, so a change takes effect with the next poll.
    ''' </summary>
    Public Property JobStatisticsFile() As String
        Get
            Return m_JobStatisticsFile
        End Get
        Set(ByVal Value As String)
            m_JobStatisticsFile = Value
        End Set
    End Property
    ''' <summary>
    ''' Ascending sorting orders rows by item text, which is the job object name, whatever order
    ''' ProcessJobStatisticsFile adds them in.
    ''' </summary>
    Private Sub SetupListView()

        ' Set the view to show details.
        JobsList.View = View.Details
        ' Disallow the user from editing the text.
        JobsList.LabelEdit = False
        ' Disallow the user from rearranging columns.
        JobsList.AllowColumnReorder = False
        ' Don't display checkboxes.
        JobsList.CheckBoxes = False
        ' Select the item and subitems when selection is made.
        JobsList.FullRowSelect = True
        ' Don't display grid lines.
        JobsList.GridLines = False
        ' Sort the items in the list in ascending order.
        JobsList.Sorting = SortOrder.Ascending

    End Sub
    ''' <summary>
    ''' Picks a client address, replaces any existing connection with a new SmartConnection, and
    ''' arms Timer1 only if the new connection validates.
    ''' </summary>
    Private Sub Connect()

        Dim CurrConn As New CRClientInfo
        Dim Item As Integer
        Dim IPAddress As IPAddress
        Dim Item2 As Integer
        Dim IPBreakDown() As String
        Dim CRGlobalFunctions As New CRGlobalFunctions

        m_ValidConnection = False
        m_ClientInfoSent = False
        m_NumTicks = 0
        m_ClientDNSName = UCase(Dns.GetHostName)
        Item = 0
        Item2 = 0
        For Item = 0 To Dns.GetHostEntry(Dns.GetHostName).AddressList.GetUpperBound(0)
            IPAddress = Dns.GetHostEntry(Dns.GetHostName).AddressList(Item)
            If Not IPAddress Is Nothing Then
                IPBreakDown = IPAddress.ToString.Split("."c)
                If Not IPBreakDown Is Nothing Then
                    If IPBreakDown.GetUpperBound(0) = 3 Then
                        Item2 = Item
                        Exit For
                    End If
                End If
            End If
        Next Item

        Try
            ' Indexing an empty address list throws; the Catch falls back to index 0 only when at
            ' least one entry exists, otherwise m_ClientIPAddress stays Nothing.
            m_ClientIPAddress = Dns.GetHostEntry(Dns.GetHostName).AddressList(Item2).ToString
        Catch ex As Exception
            If Dns.GetHostEntry(Dns.GetHostName).AddressList.GetUpperBound(0) >= 0 Then
                m_ClientIPAddress = Dns.GetHostEntry(Dns.GetHostName).AddressList(0).ToString
            End If
        End Try

        ' Check to see if CRServerConnection exists and is connected
        If CRGlobalFunctions.ValidateConnection(CRServerConnection, False) = True Then
            ' Connection is valid, close it down
            CRServerConnection.Disconnect()
            CRServerConnection = Nothing
        End If

        Try
            CRServerConnection = New SmartConnection
            ' The reply handlers work this form's controls, so replies are raised on its thread.
            CRServerConnection.Synchronize(Me)
            CRServerConnection.ConnectTo(m_ServerIP, CInt(m_ServerPort))
            If Not CRServerConnection Is Nothing Then
                ' A connection that ConnectTo leaves invalid is dropped, so the ValidateConnection
                ' check below fails and Timer1 is not started.
                If CRServerConnection.ConnectionValid = False Then
                    CRServerConnection = Nothing
                End If
            Else
                MsgBox("Unable to connect to server", MsgBoxStyle.OkOnly, "Error")
                Me.Close()
            End If

            ' Only a validated connection gets Timer1 and the two event handlers. Otherwise
            ' m_NoServerResponse records the failure and Timer1 stays off, so no tick-based
            ' timeout runs.
            If CRGlobalFunctions.ValidateConnection(CRServerConnection, False) = True Then
                m_NoServerResponse = False
                Timer1.Enabled = True
                AddHandler CRServerConnection.DataReceived, AddressOf CRServerConnection_DataReceived
                AddHandler CRServerConnection.ConnectionClosed, AddressOf CRServerConnection_ConnectionClosed
            Else
                m_NoServerResponse = True
                Timer1.Enabled = False
            End If

        Catch ex As Exception
            ' Errors from building or opening the connection, including the port conversion, are
            ' shown as a message, and the form stays open.
            MsgBox(ex.Message)
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Serves both the raw connection's DataReceived event, before InitSetup, and
    ''' m_SendAndWait.ServerResponse, after it. Only CRProcessCommand objects are dispatched, by
    ''' their Command text; other objects and unknown commands are ignored.
    ''' </summary>
    Private Sub CRServerConnection_DataReceived(ByVal data As Object)

        ' This stuff kicks back when synchronize purposes kick in
        If TypeOf (data) Is CRProcessCommand Then

            Dim CRProcessCommand As CRProcessCommand
            CRProcessCommand = DirectCast(data, CRProcessCommand)

            Dim HoldCommand As String
            HoldCommand = CRProcessCommand.Command
            Select Case HoldCommand

                Case "SENDCLIENTINFO"
                    SendClientInfoToServer(CRProcessCommand.ObjectToProcess)

                Case "PROCESSSERVERERROR"
                    ' Resets the cursor before the server error message is built.
                    Me.Cursor = System.Windows.Forms.Cursors.Default
                    Globals.BuildServerErrorMessage(CRProcessCommand.ObjectToProcess)

                Case "PROCESSJOBSTATISTICSFILE"
                    ProcessJobStatisticsFile(CRProcessCommand.ObjectToProcess)

            End Select

        End If


    End Sub
    ''' <summary>
    ''' Answers the server's SENDCLIENTINFO prompt with a PROCESSCLIENTINFO command carrying the
    ''' name and address chosen in Connect. The sent flag is set only when the connection validates
    ''' and the send is made.
    ''' </summary>
    Public Sub SendClientInfoToServer(ByVal obj As Object)

        Dim CRClientInfo As New CRClientInfo
        Dim CRProcessCommand As New CRProcessCommand("PROCESSCLIENTINFO")
        ' When the payload is a CRConnObject, its app domain list is kept for Timer1 to inspect.
        If TypeOf obj Is CRConnObject Then
            m_AppDomains = DirectCast(obj, CRConnObject).AppDomains
        End If

        ' Now load up the object with the client info
        CRClientInfo.DNSName = m_ClientDNSName
        CRClientInfo.IPAddress = m_ClientIPAddress

        ' Assign them to the processing command and send to the server for processing
        CRProcessCommand.ObjectToProcess = CRClientInfo
        Dim CRGlobalFunctions As New CRGlobalFunctions

        ' Check to see if CRServerConnection exists and is connected
        If CRGlobalFunctions.ValidateConnection(CRServerConnection, True) = True Then
            CRServerConnection.Send(CRProcessCommand)
            m_ClientInfoSent = True
        End If
        CRGlobalFunctions = Nothing

    End Sub

    ''' <summary>
    ''' Merges a CRJobStatisticsCollection into JobsList, matching rows whose item text equals
    ''' JobObj. Matching rows are updated in place, while new rows are collected in ListItems and
    ''' added with one AddRange after the loop. Painting stays frozen for the whole merge.
    ''' </summary>
    Private Sub ProcessJobStatisticsFile(ByVal obj As Object)


        Dim ListItems() As ListViewItem
        Try
            Dim ColumnHeader As ColumnHeader
            Dim Item As Integer
            Dim CRJobStatistics As CRJobStatistics
            Dim CRJobStatisticsCollection As CRJobStatisticsCollection
            Dim ColItem As ListViewItem
            Dim RecsPerMin As String
            Dim ColItem2 As ListViewItem
            Dim TimeStr As String
            Dim HourStr As String
            Dim MinStr As String
            Dim SecStr As String
            Dim TimeSpanVariable As TimeSpan
            Dim JobIsInList As Boolean

            FreezePainting(JobsList) = True

            If TypeOf obj Is CRJobStatisticsCollection Then
                CRJobStatisticsCollection = DirectCast(obj, CRJobStatisticsCollection)
            Else
                ' Leaving here still runs the Finally block, so the freeze set above is released
                ' for any non-collection payload.
                Exit Sub
            End If

            If m_RebuildListFlag = True Then
                ' ListView.Clear removes both the items and the columns, which is why both created
                ' flags are reset with it.
                JobsList.Clear()
                m_ColumnsCreated = False
                m_ImagesCreated = False
                m_RebuildListFlag = False
            End If
            If m_ColumnsCreated = False Then

                JobsList.Columns.Clear()

            End If
            Item = 0
            ' Loop through each result returning from server request
            ' and either add to List control or update existing values
            For Each CRJobStatistics In CRJobStatisticsCollection
                ' Rows built in this pass are not in JobsList.Items until AddRange, so a JobObj
                ' repeated within one collection gets a separate new row for each occurrence.
                JobIsInList = False
                For Each ColItem2 In JobsList.Items
                    If CRJobStatistics.JobObj = ColItem2.Text Then
                        JobIsInList = True
                        ' Subitem indexes 1 to 6 follow the column order Status, Record Count,
                        ' Started, Runtime, Recs Per Minute, Recs Per Second.
                        ColItem2.SubItems(1).Text = CRJobStatistics.JobObjStatus.ToString
                        ColItem2.SubItems(2).Text = CRJobStatistics.JobObjRecordCount.ToString
                        ColItem2.SubItems(3).Text = CRJobStatistics.JobObjStartTime.ToShortTimeString

                        ' Runtime comes from JobObjSecondsDiff. For example, 3725 s gives a
                        ' truncated TotalHours of 1, shown as "01:02:05". 125 s is under an hour
                        ' and shows "02:05". 90000 s shows "25:00:00", because hours come from
                        ' TotalHours rather than the day-bounded Hours.
                        TimeSpanVariable = New TimeSpan(0, 0, CInt(CRJobStatistics.JobObjSecondsDiff))
                        ' want to show hours minutes seconds
                        HourStr = Format(Fix(TimeSpanVariable.TotalHours), "#00")
                        MinStr = Format(TimeSpanVariable.Minutes, "#00")
                        SecStr = Format(TimeSpanVariable.Seconds, "00")
                        If TimeSpanVariable.TotalHours < 1 Then
                            TimeStr = MinStr & ":" & SecStr
                            ColItem2.SubItems(4).Text = TimeStr
                        Else
                            TimeStr = HourStr & ":" & MinStr & ":" & SecStr
                            ColItem2.SubItems(4).Text = HourStr & ":" & MinStr & ":" & SecStr
                        End If
                        ' Recs per minute is the per-second rate times 60, so 2.5 shows "150"; a
                        ' zero or negative rate shows "0".
                        RecsPerMin = 0
                        If CRJobStatistics.JobObjRecsPerSecond > 0 Then
                            RecsPerMin = CStr(CRJobStatistics.JobObjRecsPerSecond * 60)
                        Else
                            RecsPerMin = 0
                        End If
                        ColItem2.SubItems(5).Text = RecsPerMin.ToString
                        ColItem2.SubItems(6).Text = CRJobStatistics.JobObjRecsPerSecond.ToString

                        ' Both colours are set on every update, because a row's previous status
                        ' may have left a different colour. Aborted shows white on red, Running
                        ' blue text and Stopped red text; the rest show black on white.
                        Select Case CRJobStatistics.JobObjStatus
                            Case CRJobStatistics.StatusTypes.Ready
                                ColItem2.SubItems(1).BackColor = Color.White
                                ColItem2.SubItems(1).ForeColor = Color.Black
                            Case CRJobStatistics.StatusTypes.Running
                                ColItem2.SubItems(1).BackColor = Color.White
                                ColItem2.SubItems(1).ForeColor = Color.Blue
                            Case CRJobStatistics.StatusTypes.Aborted
                                ColItem2.SubItems(1).BackColor = Color.Red
                                ColItem2.SubItems(1).ForeColor = Color.White
                            Case CRJobStatistics.StatusTypes.Stopped
                                ColItem2.SubItems(1).BackColor = Color.White
                                ColItem2.SubItems(1).ForeColor = Color.Red
                            Case CRJobStatistics.StatusTypes.Aborted
                                ColItem2.SubItems(1).BackColor = Color.White
                                ColItem2.SubItems(1).ForeColor = Color.Black
                            Case CRJobStatistics.StatusTypes.Finished
                                ColItem2.SubItems(1).BackColor = Color.White
                                ColItem2.SubItems(1).ForeColor = Color.Black
                            Case Else
                                ColItem2.SubItems(1).BackColor = Color.White
                                ColItem2.SubItems(1).ForeColor = Color.Black
                        End Select

                        ' Only the first row with a matching name is updated.
                        Exit For
                    End If
                Next ColItem2
                If JobIsInList = False Then

                    ' Image index 0 refers to StatsImages, which is attached to the list after the
                    ' rows are added.
                    ColItem = New ListViewItem(CRJobStatistics.JobObj, 0)
                    ' Without this, the item's own style would override the per-subitem colours
                    ' given to the Status cell.
                    ColItem.UseItemStyleForSubItems = False
                    Select Case CRJobStatistics.JobObjStatus
                        Case CRJobStatistics.StatusTypes.Ready
                            ColItem.SubItems.Add(CRJobStatistics.JobObjStatus.ToString, Color.Black, Color.White, JobsList.Font)
                        Case CRJobStatistics.StatusTypes.Running
                            ColItem.SubItems.Add(CRJobStatistics.JobObjStatus.ToString, Color.Blue, Color.White, JobsList.Font)
                        Case CRJobStatistics.StatusTypes.Aborted
                            ColItem.SubItems.Add(CRJobStatistics.JobObjStatus.ToString, Color.White, Color.Red, JobsList.Font)
                        Case CRJobStatistics.StatusTypes.Stopped
                            ColItem.SubItems.Add(CRJobStatistics.JobObjStatus.ToString, Color.Red, Color.White, JobsList.Font)
                        Case CRJobStatistics.StatusTypes.Aborted
                            ColItem.SubItems.Add(CRJobStatistics.JobObjStatus.ToString, Color.Black, Color.White, JobsList.Font)
                        Case CRJobStatistics.StatusTypes.Finished
                            ColItem.SubItems.Add(CRJobStatistics.JobObjStatus.ToString, Color.Black, Color.White, JobsList.Font)
                        Case Else
                            ColItem.SubItems.Add(CRJobStatistics.JobObjStatus.ToString, Color.Black, Color.White, JobsList.Font)
                    End Select

                    ColItem.SubItems.Add(CRJobStatistics.JobObjRecordCount.ToString, Color.Black, Color.White, JobsList.Font)
                    ColItem.SubItems.Add(CRJobStatistics.JobObjStartTime.ToShortTimeString)

                    TimeSpanVariable = New TimeSpan(0, 0, CInt(CRJobStatistics.JobObjSecondsDiff))
                    ' want to show hours minutes seconds
                    HourStr = Format(Fix(TimeSpanVariable.TotalHours), "#00")
                    MinStr = Format(TimeSpanVariable.Minutes, "##00")
                    SecStr = Format(TimeSpanVariable.Seconds, "00")
                    If TimeSpanVariable.TotalHours < 1 Then
                        TimeStr = MinStr & ":" & SecStr
                        ColItem.SubItems.Add(TimeStr)
                    Else
                        TimeStr = HourStr & ":" & MinStr & ":" & SecStr
                        ColItem.SubItems.Add(HourStr & ":" & MinStr & ":" & SecStr)
                    End If
                    RecsPerMin = 0
                    If CRJobStatistics.JobObjRecsPerSecond > 0 Then
                        RecsPerMin = CStr(CRJobStatistics.JobObjRecsPerSecond * 60)
                    Else
                        RecsPerMin = 0
                    End If
                    ColItem.SubItems.Add(RecsPerMin.ToString)
                    ColItem.SubItems.Add(CRJobStatistics.JobObjRecsPerSecond.ToString)

                    ' The array grows by one slot for each new row, so its upper bound tracks
                    ' Item.
                    ReDim Preserve ListItems(Item)
                    ListItems(Item) = ColItem
                    Item = Item + 1
                End If

            Next

            ' Headers are added after the rows are built, but only once until the next rebuild.
            If m_ColumnsCreated = False Then
                ColumnHeader = New ColumnHeader()
                ColumnHeader.Text = "Job Object"
                ColumnHeader.Width = 200
                ColumnHeader.TextAlign = HorizontalAlignment.Left
                JobsList.Columns.Add(ColumnHeader)
                ColumnHeader = New ColumnHeader()
                ColumnHeader.Text = "Status"
                ColumnHeader.Width = 70
                ColumnHeader.TextAlign = HorizontalAlignment.Left
                JobsList.Columns.Add(ColumnHeader)
                ColumnHeader = New ColumnHeader()
                ColumnHeader.Text = "Record Count"
                ColumnHeader.Width = 90
                ColumnHeader.TextAlign = HorizontalAlignment.Right
                JobsList.Columns.Add(ColumnHeader)

                ColumnHeader = New ColumnHeader()
                ColumnHeader.Text = "Started"
                ColumnHeader.Width = 65
                ColumnHeader.TextAlign = HorizontalAlignment.Left
                JobsList.Columns.Add(ColumnHeader)


                ColumnHeader = New ColumnHeader()
                ColumnHeader.Text = "Runtime"
                ColumnHeader.Width = 65
                ColumnHeader.TextAlign = HorizontalAlignment.Right
                JobsList.Columns.Add(ColumnHeader)

                ColumnHeader = New ColumnHeader()
                ColumnHeader.Text = "Recs Per Minute"
                ColumnHeader.Width = 100
                ColumnHeader.TextAlign = HorizontalAlignment.Right
                JobsList.Columns.Add(ColumnHeader)

                ColumnHeader = New ColumnHeader()
                ColumnHeader.Text = "Recs Per Second"
                ColumnHeader.Width = 100
                ColumnHeader.TextAlign = HorizontalAlignment.Right
                JobsList.Columns.Add(ColumnHeader)

                m_ColumnsCreated = True
            End If
            ' ListItems stays Nothing when every statistic matched an existing row, so nothing is
            ' added then.
            If (Not ListItems Is Nothing) AndAlso (ListItems.GetUpperBound(0) >= 0) Then
                JobsList.Items.AddRange(ListItems)
            End If

            ' Now remove any items whose job name is blank
            Try

                ' Blank-named rows are collected first and removed afterwards, because removing
                ' them inside the For Each over Items would change the collection being
                ' enumerated. Errors here are swallowed, so the image setup and the unfreeze still
                ' run.
                ReDim ListItems(0)
                Item = 0
                For Each ColItem In JobsList.Items
                    If ColItem.Text.Trim = "" Then
                        ReDim Preserve ListItems(Item)
                        ListItems(Item) = ColItem
                        Item = Item + 1
                    End If
                Next
                If (Not ListItems Is Nothing) AndAlso (ListItems.GetUpperBound(0) >= 0) Then
                    For Each ColItem In ListItems
                        JobsList.Items.Remove(ColItem)
                    Next
                End If

            Catch ex As Exception
            End Try

            ' Both image lists are attached once, after the first batch of rows, and not again
            ' until the list is rebuilt.
            If m_ImagesCreated = False Then
                JobsList.LargeImageList = Nothing
                JobsList.SmallImageList = Nothing
                JobsList.LargeImageList = StatsImages
                JobsList.SmallImageList = StatsImages

                m_ImagesCreated = True
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' Matches the freeze at the top on every path. If that freeze was not counted, the
            ' zero-count check in FreezePainting makes this a no-op.
            FreezePainting(JobsList) = False
            ReDim ListItems(0)
            ListItems = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Raised by m_SendAndWait.ServerTimeout; after telling the user, it restarts the wrapper's
    ''' wait with the configured wait time.
    ''' </summary>
    Private Sub CRServerConnection_TimedOut()

        MsgBox("Timed out waiting for Server")        ' reset the timer

        If Not m_SendAndWait Is Nothing Then m_SendAndWait.Reset(CRServerConnection, m_ServerWaitTime)

    End Sub

    ''' <summary>
    ''' Used as the connection's ConnectionClosed handler and also called directly from Timer1 and
    ''' Closing. A still-valid connection is disconnected and cleared, with errors ignored; one that
    ''' is already gone is reported and the form is closed.
    ''' </summary>
    Private Sub CRServerConnection_ConnectionClosed()

        ' Returns at once once the reference has been cleared, so repeated calls do nothing.
        If CRServerConnection Is Nothing Then Exit Sub

        ' Check to see if CRServerConnection exists and is connected
        Dim CRGlobalFunctions As New CRGlobalFunctions
        If CRGlobalFunctions.ValidateConnection(CRServerConnection, False) = True Then
            ' Connection is valid, close it down
            Try
                CRServerConnection.Disconnect()
            Catch ex As Exception

            Finally
                CRServerConnection = Nothing
            End Try
        Else
            ' Connection already gone for some other reason, tell the user and close the form
            MsgBox("Server has disconnected", MsgBoxStyle.Exclamation, "Information")
            Me.Close()
        End If
        CRGlobalFunctions = Nothing

    End Sub
    ''' <summary>
    ''' Replies are taken off the raw connection and routed through m_SendAndWait's events instead.
    ''' LoopTimer starts at 1000 ms, and one statistics request is sent at once. Timer1 is disabled
    ''' before each call, so setup runs once per connection.
    ''' </summary>
    Private Sub InitSetup(ByVal GetAppDomainsFlag As Boolean)

        RemoveHandler CRServerConnection.DataReceived, AddressOf CRServerConnection_DataReceived
        m_SendAndWait = New CRSendAndWait(CRServerConnection, ServerWaitTime)
        AddHandler m_SendAndWait.ServerResponse, AddressOf CRServerConnection_DataReceived
        AddHandler m_SendAndWait.ServerTimeout, AddressOf CRServerConnection_TimedOut
        LoopTimer.Interval = 1000
        LoopTimer.Enabled = True
        RefreshStatsView()

    End Sub
    ''' <summary>
    ''' Does nothing until InitSetup has created m_SendAndWait. The request carries the statistics
    ''' file name, and the reply is dispatched by CRServerConnection_DataReceived.
    ''' </summary>
    Private Sub RefreshStatsView()
        Dim CRProcessCommand As CRProcessCommand
        Dim CRSimpleMessage As CRSimpleMessage
        Dim CRGlobalFunctions As New CRGlobalFunctions
        If Not m_SendAndWait Is Nothing Then
            CRProcessCommand = New CRProcessCommand("ADMIN_REQUESTJOBSTATISTICSFILE")
            CRSimpleMessage = New CRSimpleMessage(m_JobStatisticsFile)
            CRProcessCommand.ObjectToProcess = CRSimpleMessage
            ' Check to see if CRServerConnection exists and is connected
            If CRGlobalFunctions.ValidateConnection(CRServerConnection, True) = True Then
                m_SendAndWait.Send(CRProcessCommand)
            End If
            CRGlobalFunctions = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Nested freeze/unfreeze calls are counted per control, keyed by its hash code. Only the first
    ''' freeze stops the list redrawing (BeginUpdate), and only the last unfreeze resumes it, repaints the
    ''' control and its children, and drops the entry. Every True must be matched by one False.
    ''' </summary>
    Default Public Property FreezePainting(ByVal vControl As System.Windows.Forms.Control) As Boolean
        Get
            If Not mPaintFrozenHT.ContainsKey(vControl.GetHashCode) Then Return False
            Return DirectCast(mPaintFrozenHT(vControl.GetHashCode), PaintFrozenCount).Count > 0
        End Get

        Set(ByVal value As Boolean)
            If Not mPaintFrozenHT.ContainsKey(vControl.GetHashCode) Then mPaintFrozenHT(vControl.GetHashCode) = New PaintFrozenCount

            Dim c As PaintFrozenCount = DirectCast(mPaintFrozenHT(vControl.GetHashCode), PaintFrozenCount)

            ' A freeze is counted only while the control has a handle and is visible; otherwise
            ' the True is ignored, and a later False finds a zero count and returns at the check
            ' below.
            If value And vControl.IsHandleCreated And vControl.Visible Then
                If c.Count = 0 Then
                    ' The cast means only a ListView can be frozen; any other control type raises
                    ' InvalidCastException here.
                    CType(vControl, ListView).BeginUpdate()
                End If
                c.Count += 1
            End If

            If Not value Then
                If c.Count = 0 Then Exit Property
                c.Count -= 1
                If c.Count = 0 Then
                    CType(vControl, ListView).EndUpdate()
                    vControl.Invalidate(True)
                    mPaintFrozenHT.Remove(vControl.GetHashCode)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' A connection that is valid on a tick ends the wait and goes straight to InitSetup. Without
    ''' one, if client info was marked sent, setup is tried once, or the form closes when the
    ''' connection is gone. Otherwise ticks are counted until m_ServerWaitTime is exceeded, and then
    ''' the connection is checked one last time.
    ''' </summary>
    Private Sub Timer1_Tick_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        If Not CRServerConnection Is Nothing AndAlso CRServerConnection.ConnectionValid Then
            ' Connection valid, assign cursor and do stuff
            If Not m_AppDomains Is Nothing Then
                Timer1.Enabled = False
                m_ValidConnection = True
                m_ClientInfoSent = True
                InitSetup(False)
            Else
                Timer1.Enabled = False
                m_ValidConnection = True
                m_ClientInfoSent = True
                InitSetup(True)
            End If

        ElseIf m_ValidConnection = False And m_ClientInfoSent = True Then
            ' No valid connection, client info was sent, so wait for data to be returned to us
            Timer1.Enabled = False
            m_ValidConnection = True
            If Not CRServerConnection Is Nothing Then
                InitSetup(True)
            Else
                Timer1.Enabled = False
                m_ValidConnection = False
                m_ClientInfoSent = False

                ' Report to the user that Server is not responding.
                MsgBox("No response from the Server", MsgBoxStyle.Exclamation, "Error")
                Me.Close()
            End If

        ElseIf m_ValidConnection = False And m_ClientInfoSent = False Then
            ' No valid connection, no client info was sent, so wait for awhile
            m_NumTicks = m_NumTicks + 1
            ' With a wait time of 30, the give-up check runs on the 31st counted tick.
            If m_NumTicks > m_ServerWaitTime Then
                Timer1.Enabled = False

                ' Check to see if Server object is connected
                If Not CRServerConnection Is Nothing AndAlso CRServerConnection.ConnectionValid Then
                    ' Connection valid, assign cursor and do stuff
                    m_ValidConnection = True
                    m_ClientInfoSent = True
                    InitSetup(True)
                End If

                ' The disconnect message is shown only when Connect had validated the connection;
                ' the flag is then set so the message is not repeated.
                If Not m_ValidConnection = True Then
                    ' No valid connection, report to the user that Server is not responding.
                    If m_NoServerResponse = False Then
                        MsgBox("Server has disconnected", MsgBoxStyle.Exclamation, "Information")
                        Try
                            CRServerConnection_ConnectionClosed()

                        Catch ex As Exception

                        Finally
                            Me.Close()
                        End Try
                    End If
                    m_NoServerResponse = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Polling stops first so no new request is sent during teardown. The wrapper's events are then
    ''' unhooked and the connection is closed through the shared handler. Errors are ignored so they
    ''' cannot block the close.
    ''' </summary>
    Private Sub JobMonitorForm_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        LoopTimer.Enabled = False
        Try

            If Not m_SendAndWait Is Nothing Then
                m_SendAndWait.UnHookEvents()
                RemoveHandler m_SendAndWait.ServerResponse, AddressOf CRServerConnection_DataReceived
                RemoveHandler m_SendAndWait.ServerTimeout, AddressOf CRServerConnection_TimedOut
                m_SendAndWait = Nothing
            End If

            m_AppDomains = Nothing
            CRServerConnection_ConnectionClosed()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The first tick comes 1000 ms after InitSetup; after it, the interval is the spinner value in
    ''' seconds, so 5 gives 5000 ms.
    ''' </summary>
    Private Sub LoopTimer_Tick_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoopTimer.Tick
        RefreshStatsView()
        If m_JustIn = True Then
            LoopTimer.Interval = CInt((ctlRefreshEvery.Value * 1000))
            m_JustIn = False
        End If
    End Sub

    Private Sub ctlRefreshEvery_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ctlRefreshEvery.ValueChanged

        ' Restarting the timer makes the new interval count from now. Changes before the first
        ' tick are skipped because that tick applies the spinner value itself.
        If m_JustIn = False Then
            LoopTimer.Enabled = False
            LoopTimer.Interval = CInt((ctlRefreshEvery.Value * 1000))
            LoopTimer.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' A hidden owner form is created once and reused for every help request, opening the
    ''' Job_Control.htm topic in the help file beside the application. Errors are ignored.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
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
End Class
