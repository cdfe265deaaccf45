''' <summary>
''' Displays a job's log as a four-column list and talks to a server for it, using one CRSendAndWait
''' built in the Load handler. Refresh and Clear send ADMIN_REQUESTJOBLOG or ADMIN_CLEARJOBLOG
''' commands carrying the log path and job name, then set a wait cursor. Replies come back through
''' ServerResponse. A PROCESSREQUESTLOG reply replaces m_LogEvents and rebuilds the list through
''' BuildList. The timeout and connection-closed callbacks restore the cursor. Selecting a row shows
''' its full message, with line breaks restored, in a read-only text box.
''' </summary>
Public Class LogViewer
    Private m_LogEvents As CRAdmin.CRAdmin.CRLogEventCollection
    Private m_SendAndWait As PelreTo.PririRia.CRSendAndWait
    Private m_conn As PelreTo.PririRia.SmartConnection
    Private m_WaitTime As Int32
    Private m_JobName As String
    Private m_JobLogPath As String
    Private ThePath As String
    Private m_HelpForm As Form

    ''' <summary>
    ''' Only stores the connection, wait time and job details. The send-and-wait helper is built
    ''' later in the Load handler, so no command can be sent before the form loads.
    ''' </summary>
    Public Sub New(ByVal JobName As String, ByVal JobLogPath As String, ByVal conn As PelreTo.PririRia.SmartConnection, ByVal WaitTime As Int32)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_conn = conn
        m_WaitTime = WaitTime
        m_JobName = JobName
        m_JobLogPath = JobLogPath

    End Sub

    Private Sub LogViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ThePath = System.AppDomain.CurrentDomain.BaseDirectory
        ' Makes sure the base directory ends in a backslash, so that appending the help file name
        ' gives a valid path.
        If ThePath(ThePath.Length - 1) <> "\" Then ThePath = ThePath & "\"

        HelpProvider1.HelpNamespace = ThePath & "VISHelp.chm"
        Dim ScreenWidth As Int16 = Screen.PrimaryScreen.Bounds.Width
        Dim ScreenHeight As Int16 = Screen.PrimaryScreen.Bounds.Height
        ' Sizes the window to four fifths of the primary screen, centred horizontally and a
        ' quarter of the free height from the top. For example, on 1920x1080 this gives 1536x864
        ' at Left 192 and Top 54.
        Me.Width = 4 / 5 * ScreenWidth
        Me.Height = 4 / 5 * ScreenHeight
        Me.Left = CInt(((CDbl(ScreenWidth) - CDbl(Me.Width)) / 2))
        Me.Top = CInt(((CDbl(ScreenHeight) - CDbl(Me.Height)) / 4))
        ' Both callbacks passed here, plus the ServerClosed handler below, are the only places the
        ' wait cursor set by a send is cleared.
        m_SendAndWait = New PelreTo.PririRia.CRSendAndWait(m_conn, m_WaitTime, New PelreTo.PririRia.CRSendAndWait.ServerResponseDelegate(AddressOf ServerResponse), New PelreTo.PririRia.CRSendAndWait.ServerTimeoutDelegate(AddressOf ServerTimeout))
        AddHandler m_SendAndWait.ServerClosed, AddressOf ServerConnectionClosed

        Me.Text = "Job Log: " & m_JobName
        ' At this point the list shows whatever collection was assigned through LogEvents before
        ' the form loaded, because no server request has been made yet.
        BuildList()

    End Sub

    Public Sub ServerConnectionClosed()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub ServerResponse(ByVal obj As Object)
        ' Replies that are not a CRProcessCommand, or that carry any command other than the two
        ' handled here, are ignored and leave the cursor unchanged.
        If TypeOf (obj) Is PelreTo.PririRia.CRProcessCommand Then
            Dim PC As PelreTo.PririRia.CRProcessCommand
            PC = DirectCast(obj, PelreTo.PririRia.CRProcessCommand)
            Dim cmd As String = PC.Command
            Select Case cmd
                Case "PROCESSSERVERERROR"
                    Me.Cursor = Cursors.Default
                    Globals.BuildServerErrorMessage(PC.ObjectToProcess)
                Case "PROCESSREQUESTLOG"
                    ProcessRequestLog(PC.ObjectToProcess)
            End Select
        End If
    End Sub

    Public Sub ServerTimeout()
        Me.Cursor = Cursors.Default
        MsgBox("Timed out waiting for Server")
        ' Re-arms the helper with the global connection and wait time so that later sends can run
        ' after a timeout.
        m_SendAndWait.Reset(Globals.MyConnection, Globals.ServerWaitTime)
    End Sub

    Private Sub ProcessRequestLog(ByVal obj As Object)
        Me.Cursor = Cursors.Default
        ' A Nothing payload keeps the current list unchanged, while a payload of any other type
        ' clears the list by substituting an empty collection.
        If obj Is Nothing Then Exit Sub
        Dim Events As CRAdmin.CRAdmin.CRLogEventCollection
        If TypeOf (obj) Is CRAdmin.CRAdmin.CRLogEventCollection Then
            Events = obj
        Else
            Events = New CRAdmin.CRAdmin.CRLogEventCollection
        End If
        m_LogEvents = Events
        BuildList()

    End Sub

    Public Property LogEvents() As CRAdmin.CRAdmin.CRLogEventCollection
        Get
            Return m_LogEvents
        End Get
        Set(ByVal Value As CRAdmin.CRAdmin.CRLogEventCollection)
            m_LogEvents = Value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the list view from m_LogEvents. Any exception is shown in a message box instead of
    ''' being propagated.
    ''' </summary>
    Private Sub BuildList()
        LogList.Items.Clear()
        LogList.Columns.Clear()
        LogList.View = View.Details
        LogList.LabelEdit = False
        LogList.AllowColumnReorder = False
        LogList.CheckBoxes = False
        LogList.FullRowSelect = True
        LogList.GridLines = False
        LogList.Sorting = System.Windows.Forms.SortOrder.None
        Dim ListItems() As ListViewItem
        Try
            Dim m As String
            Dim TypeInteger As Integer
            Dim numItems As Integer = 0
            Dim ev As CRAdmin.CRAdmin.CRLogEvent
            ' Items are collected into an array and added in one AddRange call, not added to the
            ' list one at a time.
            For Each ev In m_LogEvents
                Select Case ev.LogEventType
                    Case CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational
                        TypeInteger = 1
                    Case CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Warning
                        TypeInteger = 2
                    Case CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.[Error]
                        TypeInteger = 3
                    Case Else
                        TypeInteger = 0
                End Select

                ' TypeInteger is the image index in ListImages. Fatal and unknown types share image
                ' 0.
                Dim newItem As New ListViewItem(ev.LogEventID.ToString(), TypeInteger)
                ' Turning this off lets each Type cell keep its own colour: blue for
                ' Informational, red for Warning and Error, and black for everything else.
                newItem.UseItemStyleForSubItems = False
                Select Case ev.LogEventType
                    Case CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Informational
                        newItem.SubItems.Add(ev.LogEventType.ToString(), Color.Blue, Color.White, LogList.Font)
                    Case CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.Warning
                        newItem.SubItems.Add(ev.LogEventType.ToString(), Color.Red, Color.White, LogList.Font)
                    Case CRAdmin.CRAdmin.CRLogEvent.LogEventTypes.[Error]
                        newItem.SubItems.Add(ev.LogEventType.ToString(), Color.Red, Color.White, LogList.Font)
                    Case Else
                        newItem.SubItems.Add(ev.LogEventType.ToString(), Color.Black, Color.White, LogList.Font)
                End Select
                newItem.SubItems.Add(CStr(ev.LogEventDateTime))
                ' Multi-line messages are flattened onto one row by replacing CRLF or LF with " >>
                ' ". For example, "a\r\nb\nc" becomes "a >> b >> c". The selection handler
                ' reverses this.
                If ev.LogEventMessage Is Nothing = False Then
                    If InStr(ev.LogEventMessage, Chr(10)) > 0 Then
                        m = ev.LogEventMessage.Replace(Chr(13) & Chr(10), " >> ")
                        m = m.Replace(Chr(10), " >> ")
                    Else
                        m = ev.LogEventMessage
                    End If
                Else
                    m = ""
                End If
                newItem.SubItems.Add(m)
                ' The array grows by one element for each event, so numItems is always the count
                ' of filled slots.
                ReDim Preserve ListItems(numItems)
                ListItems(numItems) = newItem
                numItems = numItems + 1
            Next

            Dim ColHeader As ColumnHeader
            ColHeader = New ColumnHeader
            ColHeader.Text = "ID"
            ColHeader.Width = 40
            ColHeader.TextAlign = HorizontalAlignment.Left
            LogList.Columns.Add(ColHeader)
            ColHeader = New ColumnHeader
            ColHeader.Text = "Type"
            ColHeader.Width = 80
            ColHeader.TextAlign = HorizontalAlignment.Left
            LogList.Columns.Add(ColHeader)
            ColHeader = New ColumnHeader
            ColHeader.Text = "Date/Time"
            ColHeader.Width = 140
            ColHeader.TextAlign = HorizontalAlignment.Left
            LogList.Columns.Add(ColHeader)
            ColHeader = New ColumnHeader
            ColHeader.Text = "Message"
            ColHeader.Width = 300
            ColHeader.TextAlign = HorizontalAlignment.Left
            LogList.Columns.Add(ColHeader)
            ' Adds nothing when there were no events, leaving only the column headers.
            If ListItems Is Nothing = False AndAlso ListItems.GetUpperBound(0) >= 0 Then LogList.Items.AddRange(ListItems)
            LogList.LargeImageList = Nothing
            LogList.SmallImageList = Nothing
            ' The image lists are cleared and then reassigned after the items are in place. The
            ' items' image indexes refer to ListImages.
            LogList.LargeImageList = ListImages
            LogList.SmallImageList = ListImages
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ReDim ListItems(0)
            ListItems = Nothing
        End Try

    End Sub

    Private Sub LogList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LogList.SelectedIndexChanged
        If LogList.Items.Count <= 0 OrElse LogList.SelectedItems.Count <= 0 Then Exit Sub
        If LogList.SelectedItems(0) Is Nothing Then Exit Sub

        Dim item As ListViewItem
        Dim SelectedText As String
        item = LogList.SelectedItems(0)
        If item.SubItems.Count < 3 Then Exit Sub
        ' Turns each " >> " marker back into CRLF, so the text box shows the message with its line
        ' breaks.
        SelectedText = item.SubItems(3).Text.Replace(" >> ", Chr(13) & Chr(10))
        txtMessage.Text = SelectedText
        Application.DoEvents()
    End Sub

    Private Sub txtMessage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMessage.KeyPress
        ' Discards every typed character, which makes the message box effectively read-only.
        e.Handled = True
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        SubmitRefreshList()
    End Sub
    Private Sub SubmitRefreshList()

        Dim PC As PelreTo.PririRia.CRProcessCommand
        ' The reply to this request arrives later as PROCESSREQUESTLOG in ServerResponse.
        PC = New PelreTo.PririRia.CRProcessCommand("ADMIN_REQUESTJOBLOG", PelreTo.PririRia.CRProcessCommand.CRCommandState.Send)
        Dim SM As PelreTo.PririRia.CRSimpleMessage
        ' The log path travels as the message body, with the job name in UDF1 and the row count in
        ' UDF2.
        SM = New PelreTo.PririRia.CRSimpleMessage(m_JobLogPath)
        SM.UDF1 = m_JobName
        Dim u As String
        ' The count comes from the up-down control. A blank value falls back to "500".
        u = CStr(udShowLast.Value).Trim
        If u Is Nothing Then u = "500"
        If u = "" Then u = "500"
        SM.UDF2 = u
        PC.ObjectToProcess = SM
        m_SendAndWait.Send(PC)
        ' The wait cursor stays until a server response, a timeout or a closed connection resets
        ' it.
        Me.Cursor = Cursors.WaitCursor

    End Sub

    Private Sub btnClearLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearLog.Click
        txtMessage.Text = ""
        Dim PC As PelreTo.PririRia.CRProcessCommand
        ' Sends the same path and job name as a refresh but no row count. The list itself is not
        ' cleared here, only the detail text box.
        PC = New PelreTo.PririRia.CRProcessCommand("ADMIN_CLEARJOBLOG", PelreTo.PririRia.CRProcessCommand.CRCommandState.Send)
        Dim SM As PelreTo.PririRia.CRSimpleMessage
        SM = New PelreTo.PririRia.CRSimpleMessage(m_JobLogPath)
        SM.UDF1 = m_JobName
        PC.ObjectToProcess = SM
        m_SendAndWait.Send(PC)
        Me.Cursor = Cursors.WaitCursor
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            ' Creates one hidden form the first time and reuses it as the owner window for the
            ' help viewer on later clicks.
            If m_HelpForm Is Nothing Then
                m_HelpForm = New Form
                m_HelpForm.CreateControl()
                m_HelpForm.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            End If
            ' Opens the Job_Control.htm topic of the help file next to the executable. Any failure
            ' is silently ignored.
            Help.ShowHelp(m_HelpForm, ThePath & "VISHelp.chm", HelpNavigator.Topic, "Job_Control.htm")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtMessage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMessage.KeyDown
        ' Implement Ctrl+C (Copy)
        If e.Control And e.KeyCode = Keys.C Then
            ' Because the KeyPress handler discards every character, copying is done here by
            ' placing the selected text on the clipboard.
            Clipboard.SetDataObject(New DataObject(DataFormats.Text, txtMessage.SelectedText))
        End If
    End Sub
End Class
