' Shows one job's log, fetched from a server through CRSendAndWait, as an Infragistics grid
' grouped into runs, with the full message of the active row in a read-only text box. Refresh
' sends ADMIN_REQUESTJOBLOG, and the reply comes back through ServerResponse and
' ProcessRequestLog, which store the events and call BuildList to rebuild the bound DataTable.
' GetSortedLogEvents numbers the runs and fills GroupHash, which InitializeGroupByRow reads for
' group captions. BuildList fills m_MessageHash, keyed by a per-row UID, which UpdateLogMessage
' reads when a row is activated. m_Paging stops those message updates while PageUp or PageDown
' moves through several rows.
#Region " Imports "
Imports System
Imports System.Drawing
Imports System.Collections
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports CRAdmin.CRAdmin
Imports PelreTo.PririRia
Imports CRClient.Globals
#End Region

Public Class GroupedLogViewer
#Region " Class Member Declarations "

    ''' <summary>
    ''' Events last received from the server or set through LogEvents; BuildList reads them through
    ''' GetSortedLogEvents.
    ''' </summary>
    Private m_LogEvents As CRAdmin.CRAdmin.CRLogEventCollection
    ''' <summary>
    ''' Created in the Load handler; it sends commands and calls back ServerResponse or
    ''' ServerTimeout.
    ''' </summary>
    Private m_SendAndWait As CRSendAndWait
    Private m_conn As SmartConnection
    Private m_WaitTime As Integer
    Private m_JobName As String
    Private m_HelpForm As Form
    ''' <summary>
    ''' Sent as the message body of both the refresh and the clear requests.
    ''' </summary>
    Private m_JobLogPath As String
    ''' <summary>
    ''' Application base directory, always ending in a backslash, used to find VISHelp.chm.
    ''' </summary>
    Private ThePath As String

    ''' <summary>
    ''' Replaced on every BuildList and bound as the grid's data source.
    ''' </summary>
    Private m_LogDataTable As System.Data.DataTable

    ''' <summary>
    ''' True only while PageUp or PageDown runs its ten moves, so UpdateLogMessage returns early
    ''' until the last move.
    ''' </summary>
    Private m_Paging As Boolean
    ''' <summary>
    ''' Maps each group number to the long date string of the first event in that group.
    ''' </summary>
    Private GroupHash As Hashtable
    ''' <summary>
    ''' Running row counter, reset to 0 on each build, so the first row gets UID 1.
    ''' </summary>
    Private m_LogUniqueID As Int64
    ''' <summary>
    ''' Maps each row's Int64 UID to its full message, with line breaks turned into " &gt;&gt; " and
    ''' no length cap.
    ''' </summary>
    Private m_MessageHash As Hashtable

#End Region

    ''' <summary>
    ''' Only stores the arguments; the send-and-wait helper is created later, in the Load handler.
    ''' </summary>
    Public Sub New(ByVal JobName As String, ByVal JobLogPath As String, ByVal conn As SmartConnection, ByVal WaitTime As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        m_conn = conn
        m_WaitTime = WaitTime
        m_JobName = JobName
        m_JobLogPath = JobLogPath
    End Sub

    Private Sub GroupedLogViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ThePath = System.AppDomain.CurrentDomain.BaseDirectory
        ' Adds the missing separator so that appending the file name gives a valid path.
        If Not ThePath(ThePath.Length - 1) = "\" Then
            ThePath = ThePath & "\"
        End If
        Me.HelpProvider1.HelpNamespace = ThePath & "VISHelp.chm"

        ' The form takes 80% of the primary screen, centred across and a quarter of the spare
        ' height down. For 1920x1080 that is 1536x864 at Left 192, Top 54.
        Dim ScreenWidth As Short = Screen.PrimaryScreen.Bounds.Width
        Dim ScreenHeight As Short = Screen.PrimaryScreen.Bounds.Height
        Me.Width = ScreenWidth * 0.8
        Me.Height = ScreenHeight * 0.8
        Me.Left = (ScreenWidth - Me.Width) / 2
        Me.Top = (ScreenHeight - Me.Height) / 4

        'initialize a new object to encapsulate the SendAndWait
        m_SendAndWait = New CRSendAndWait(m_conn, m_WaitTime, AddressOf ServerResponse, AddressOf ServerTimeout)

        ' A closed connection only resets the cursor.
        AddHandler m_SendAndWait.ServerClosed, AddressOf ServerConnectionClosed

        Me.Text = "Job Log: " & m_JobName
        LogList.Text = "Job Log: " & m_JobName


        LogList.DisplayLayout.Override.ActiveRowAppearance.BackColor = Color.LightGray

        ' Users can't drag columns to group; BuildList sets the grouping on LOGGROUP in code.
        LogList.DisplayLayout.GroupByBox.Hidden = True
        LogList.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate

        m_Paging = False

        'Build a datatable for performance issue
        BuildList()


    End Sub

    'Handled closing the connection
    Public Sub ServerConnectionClosed()
        ' Restores the normal cursor after a wait; any exception is swallowed.
        Try
            Me.Cursor = Cursors.Default

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Dispatches server replies by command text; other objects or command names are ignored. The
    ''' cursor is reset for errors here and for logs inside ProcessRequestLog.
    ''' </summary>
    Sub ServerResponse(ByVal obj As Object)
        If TypeOf obj Is CRProcessCommand Then
            Dim cmd As CRProcessCommand = CType(obj, CRProcessCommand)
            Select Case cmd.Command
                Case "PROCESSSERVERERROR"
                    Me.Cursor = Cursors.Default
                    BuildServerErrorMessage(cmd.ObjectToProcess)
                Case "PROCESSREQUESTLOG"
                    ProcessRequestLog(cmd.ObjectToProcess)

            End Select

        End If
    End Sub

    ''' <summary>
    ''' Resets the cursor and tells the user, then resets the waiter with MyConnection and
    ''' ServerWaitTime.
    ''' </summary>
    Public Sub ServerTimeout()
        Me.Cursor = Cursors.Default
        MsgBox("Timed out waiting for Server")
        m_SendAndWait.Reset(MyConnection, ServerWaitTime)
    End Sub

    Private Sub ProcessRequestLog(ByVal obj As Object)
        ' Resets the cursor before anything else, so it is restored even when the payload is
        ' Nothing or the rest fails.
        Me.Cursor = Cursors.Default
        Try

            ' A Nothing payload leaves the grid as it was.
            If obj Is Nothing Then
                Exit Sub
            End If

            Dim les As CRLogEventCollection
            ' Any other payload type becomes an empty collection, so the grid is rebuilt with no
            ' rows.
            If TypeOf obj Is CRAdmin.CRAdmin.CRLogEventCollection Then
                les = CType(obj, CRLogEventCollection)
            Else
                les = New CRLogEventCollection
            End If
            m_LogEvents = les

            'Build a datatable for performance issue
            BuildList()


        Catch ex As Exception
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Setting this does not refresh the grid; the new events show only after BuildList runs.
    ''' </summary>
    Public Property LogEvents() As CRLogEventCollection
        Get
            Return m_LogEvents
        End Get
        Set(ByVal Value As CRLogEventCollection)
            m_LogEvents = Value
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the whole grid. It resets the UID counter, message map and table, gets the grouped
    ''' events, defines eight columns and adds one row per event. It then binds the table and groups
    ''' the grid on LOGGROUP. Any error is shown in a message box.
    ''' </summary>
    Private Sub BuildList()
        Try
            Dim Message As String
            'Start a new unique ID
            m_LogUniqueID = 0

            m_MessageHash = Nothing
            m_MessageHash = New Hashtable

            m_LogDataTable = Nothing
            'Create a data table
            m_LogDataTable = New DataTable("LogEvents")

            ' This call also rebuilds GroupHash, which the group rows read for their captions.
            Dim sortedReports As SortedList = GetSortedLogEvents()
            Dim dc As DataColumn
            dc = New DataColumn("LOGGROUP")
            dc.DataType = GetType(System.Int16)
            m_LogDataTable.Columns.Add(dc)

            dc = New DataColumn("LOGEVENTUID")
            dc.DataType = GetType(System.Int64)
            m_LogDataTable.Columns.Add(dc)

            dc = New DataColumn("LOGEVENTID")
            dc.DataType = GetType(System.Int64)
            m_LogDataTable.Columns.Add(dc)

            ' Holds the icon image itself, taken from ListImages.
            dc = New DataColumn("LOGEVENTPICTURE")
            dc.DataType = GetType(System.Drawing.Image)
            m_LogDataTable.Columns.Add(dc)

            dc = New DataColumn("LOGEVENTTYPE")
            dc.DataType = GetType(System.String)
            m_LogDataTable.Columns.Add(dc)

            dc = New DataColumn("LOGEVENTPID")
            dc.DataType = GetType(System.String)
            m_LogDataTable.Columns.Add(dc)

            ' Stored as text, so the grid sorts and shows this column as a string.
            dc = New DataColumn("LOGEVENTDATETIME")
            dc.DataType = GetType(System.String)
            m_LogDataTable.Columns.Add(dc)

            dc = New DataColumn("LOGEVENTMESSAGE")
            dc.DataType = GetType(System.String)
            m_LogDataTable.Columns.Add(dc)

            Dim r As DataRow
            Dim cnt As Integer = 0
            Dim Index As Integer
            ' SortedList values come back in key order, and the keys are 1, 2, 3 in collection
            ' order, so rows keep the server's order.
            For Each sle As SortedLogEvent In sortedReports.Values
                m_LogUniqueID = m_LogUniqueID + 1

                r = m_LogDataTable.NewRow
                ' Event types 0 to 3 pick the image at the same index; any other type falls back
                ' to image 0.
                Select Case sle.LogEvent.LogEventType
                    Case 0
                        Index = 0
                    Case 1
                        Index = 1
                    Case 2
                        Index = 2
                    Case 3
                        Index = 3
                    Case Else
                        Index = 0
                End Select

                ' The UID ties this row to its full message in m_MessageHash.
                r("LOGEVENTUID") = m_LogUniqueID

                r("LOGEVENTID") = sle.LogEvent.LogEventID
                r("LOGEVENTPICTURE") = ListImages.Images.Item(Index)
                r("LOGEVENTTYPE") = sle.LogEvent.LogEventType.ToString
                r("LOGEVENTPID") = CStr(sle.LogEvent.LogEventPID)
                ' Rebuilding the value from its parts drops fractions of a second before it is
                ' formatted as text.
                r("LOGEVENTDATETIME") = New DateTime(sle.LogEvent.LogEventDateTime.Year, sle.LogEvent.LogEventDateTime.Month, sle.LogEvent.LogEventDateTime.Day, sle.LogEvent.LogEventDateTime.Hour, sle.LogEvent.LogEventDateTime.Minute, sle.LogEvent.LogEventDateTime.Second).ToString

                r("LOGGROUP") = sle.Group

                ' Line breaks become " >> " so the message fits on one grid line. For example, "a"
                ' CR LF "b" LF "c" becomes "a >> b >> c". The CR LF pair is replaced first so it
                ' doesn't leave a stray CR.
                If Not sle.LogEvent.LogEventMessage Is Nothing Then
                    If InStr(sle.LogEvent.LogEventMessage, Chr(10)) > 0 Then
                        Message = sle.LogEvent.LogEventMessage.Replace(Chr(13) & Chr(10), " >> ")
                        Message = Message.Replace(Chr(10), " >> ")
                    Else
                        Message = sle.LogEvent.LogEventMessage
                    End If
                Else
                    Message = ""
                End If
                ' Only the grid cell is cut to 512 characters; the hash keeps the whole message.
                If Message.Length > 512 Then
                    r("LOGEVENTMESSAGE") = Message.Substring(0, 512)
                Else
                    r("LOGEVENTMESSAGE") = Message
                End If

                ' The key is a boxed Int64, and UpdateLogMessage must look it up with an Int64
                ' too, because Hashtable matches boxed keys by type as well as value.
                m_MessageHash.Add(m_LogUniqueID, Message)

                m_LogDataTable.Rows.Add(r)
            Next

            LogList.DataSource = m_LogDataTable

            ' OutlookGroupBy view with a group-by sorted column turns each LOGGROUP value into a
            ' group row. The second argument sorts the groups in descending order.
            LogList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
            LogList.DisplayLayout.Bands(0).SortedColumns.Clear()
            LogList.DisplayLayout.Bands(0).SortedColumns.Add("LOGGROUP", True, True)
            LogList.Refresh()
            ' Lets the grid repaint before the handler returns.
            System.Windows.Forms.Application.DoEvents()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Puts the events into groups. A new group starts whenever the short date or the trimmed PID
    ''' differs from the event before. sd and pid start empty, so the first event always starts a
    ''' group, and numbering begins at 2. Events (day1, 10), (day1, 10), (day1, 11), (day2, 11) get
    ''' groups 2, 2, 3, 4.
    ''' </summary>
    Private Function GetSortedLogEvents() As SortedList
        Dim ht As SortedList = New SortedList
        GroupHash = Nothing
        GroupHash = New Hashtable

        Dim sd As String
        Dim pid As String
        sd = ""
        pid = ""

        Dim gcount As Integer = 1
        Dim ctr As Integer = 1
        For Each le As CRLogEvent In m_LogEvents
            If Not le.LogEventDateTime.ToShortDateString = sd Or Not le.LogEventPID.ToString.Trim = pid Then
                gcount = gcount + 1

                Try
                    ' gcount only grows, so each key is added once; a group's caption date comes
                    ' from its first event.
                    GroupHash.Add(gcount, le.LogEventDateTime.ToLongDateString)

                Catch ex As Exception

                End Try
            End If

            ' The Group value is overwritten right away with the current group number.
            Dim sle As New SortedLogEvent(0, le)
            sle.Group = gcount
            ' The key ctr counts from 1 and keeps the events in their original order.
            ht.Add(ctr, sle)
            sd = sle.LogEvent.LogEventDateTime.ToShortDateString
            pid = sle.LogEvent.LogEventPID.ToString.Trim
            ctr = ctr + 1

        Next

        Return ht

    End Function

    Private Sub txtMessage_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMessage.KeyPress
        ' Throws away every typed character, so the box is read-only for typing; copying is done
        ' in the KeyDown handler.
        e.Handled = True
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        SubmitRefreshList()
    End Sub


    ''' <summary>
    ''' Sends ADMIN_REQUESTJOBLOG with the log path as the message, the job name in UDF1 and the
    ''' number of entries in UDF2. The wait cursor is set after sending; ServerResponse or
    ''' ServerTimeout resets it. Exceptions are swallowed.
    ''' </summary>
    Private Sub SubmitRefreshList()
        Try
            Dim cmd As New CRProcessCommand("ADMIN_REQUESTJOBLOG", CRProcessCommand.CRCommandState.ClientRequest)
            Dim tmp As String
            Dim SendMessage As New CRSimpleMessage(m_JobLogPath)
            SendMessage.UDF1 = m_JobName
            tmp = CStr(Me.udShowLast.Value).Trim
            ' A blank count from the up-down control is sent as "500".
            If tmp Is Nothing Then
                tmp = "500"
            End If
            If tmp = "" Then
                tmp = "500"
            End If
            SendMessage.UDF2 = tmp
            cmd.ObjectToProcess = SendMessage

            m_SendAndWait.Send(cmd)
            Me.Cursor = Cursors.WaitCursor
        Catch ex As Exception
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Clears the message text and sends ADMIN_CLEARJOBLOG with the path and job name but no count.
    ''' The grid changes only when a PROCESSREQUESTLOG reply arrives.
    ''' </summary>
    Private Sub btnClearLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearLog.Click
        Try
            txtMessage.Text = ""
            Dim cmd As New CRProcessCommand("ADMIN_CLEARJOBLOG", CRProcessCommand.CRCommandState.ClientRequest)
            Dim SendMessage As New CRSimpleMessage(m_JobLogPath)
            SendMessage.UDF1 = m_JobName
            cmd.ObjectToProcess = SendMessage

            m_SendAndWait.Send(cmd)
            Me.Cursor = Cursors.WaitCursor
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            ' Creates the hidden help parent form once and reuses it for every help call.
            If m_HelpForm Is Nothing Then
                m_HelpForm = New Form
                m_HelpForm.CreateControl()
                m_HelpForm.FormBorderStyle = FormBorderStyle.Sizable
            End If
            ' Opens the topic in the help file found next to the application.
            System.Windows.Forms.Help.ShowHelp(m_HelpForm, ThePath & "VISHelp.chm", HelpNavigator.Topic, "Job_Control.htm")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub txtMessage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMessage.KeyDown
        Try
            ' Because KeyPress swallows keys, Ctrl+C is done by hand here and copies only the
            ' selected text.
            If e.Control = True And e.KeyCode = Keys.C Then
                Clipboard.SetDataObject(New DataObject(DataFormats.Text, txtMessage.SelectedText), True)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Gives six columns fixed widths and their headers a grey gradient, then gives the message
    ''' column the width that remains.
    ''' </summary>
    Private Sub LogList_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles LogList.InitializeLayout
        Dim ColCount As Integer = e.Layout.Bands(0).Columns.Count
        ' Visible width of the first column scroll region, used as the total width to share out.
        Dim ColWidth As Integer = e.Layout.ColScrollRegions(0).GetClientWidth(e.Layout.RowScrollRegions(0))

        e.Layout.Override.CellAppearance.BorderAlpha = Infragistics.Win.Alpha.Transparent
        e.Layout.Override.RowAppearance.BorderColor = System.Drawing.SystemColors.Window


        'Format Global Group Column
        e.Layout.Bands(0).Columns("LOGGROUP").Header.Caption = "Log Group "
        e.Layout.Bands(0).Columns("LOGGROUP").Header.Appearance.BackColor = Color.FromArgb(239, 239, 239)
        e.Layout.Bands(0).Columns("LOGGROUP").Header.Appearance.BackColor2 = Color.FromArgb(214, 214, 214)
        e.Layout.Bands(0).Columns("LOGGROUP").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalDownFrom
        e.Layout.Bands(0).Columns("LOGGROUP").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("LOGGROUP").Width = 30


        'ID
        e.Layout.Bands(0).Columns("LOGEVENTUID").Header.Caption = "UID"
        e.Layout.Bands(0).Columns("LOGEVENTUID").Header.Appearance.BackColor = Color.FromArgb(239, 239, 239)
        e.Layout.Bands(0).Columns("LOGEVENTUID").Header.Appearance.BackColor2 = Color.FromArgb(214, 214, 214)
        e.Layout.Bands(0).Columns("LOGEVENTUID").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalDownFrom
        e.Layout.Bands(0).Columns("LOGEVENTUID").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("LOGEVENTUID").Width = 30

        'ID
        e.Layout.Bands(0).Columns("LOGEVENTID").Header.Caption = "Seq"
        e.Layout.Bands(0).Columns("LOGEVENTID").Header.Appearance.BackColor = Color.FromArgb(239, 239, 239)
        e.Layout.Bands(0).Columns("LOGEVENTID").Header.Appearance.BackColor2 = Color.FromArgb(214, 214, 214)
        e.Layout.Bands(0).Columns("LOGEVENTID").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalDownFrom
        e.Layout.Bands(0).Columns("LOGEVENTID").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("LOGEVENTID").Width = 30

        'PICTURE
        e.Layout.Bands(0).Columns("LOGEVENTPICTURE").Header.Caption = " "
        e.Layout.Bands(0).Columns("LOGEVENTPICTURE").Header.Appearance.BackColor = Color.FromArgb(239, 239, 239)
        e.Layout.Bands(0).Columns("LOGEVENTPICTURE").Header.Appearance.BackColor2 = Color.FromArgb(214, 214, 214)
        e.Layout.Bands(0).Columns("LOGEVENTPICTURE").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalDownFrom
        e.Layout.Bands(0).Columns("LOGEVENTPICTURE").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("LOGEVENTPICTURE").CellAppearance.BackColor = Color.White
        e.Layout.Bands(0).Columns("LOGEVENTPICTURE").Width = 16

        'Type
        e.Layout.Bands(0).Columns("LOGEVENTTYPE").Header.Caption = "Type"
        e.Layout.Bands(0).Columns("LOGEVENTTYPE").Header.Appearance.BackColor = Color.FromArgb(239, 239, 239)
        e.Layout.Bands(0).Columns("LOGEVENTTYPE").Header.Appearance.BackColor2 = Color.FromArgb(214, 214, 214)
        e.Layout.Bands(0).Columns("LOGEVENTTYPE").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalDownFrom
        e.Layout.Bands(0).Columns("LOGEVENTTYPE").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("LOGEVENTTYPE").Width = 80


        'PID
        e.Layout.Bands(0).Columns("LOGEVENTPID").Header.Caption = "PID"
        e.Layout.Bands(0).Columns("LOGEVENTPID").Header.Appearance.BackColor = Color.FromArgb(239, 239, 239)
        e.Layout.Bands(0).Columns("LOGEVENTPID").Header.Appearance.BackColor2 = Color.FromArgb(214, 214, 214)
        e.Layout.Bands(0).Columns("LOGEVENTPID").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalDownFrom
        e.Layout.Bands(0).Columns("LOGEVENTPID").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("LOGEVENTPID").Width = 45

        'DATE
        e.Layout.Bands(0).Columns("LOGEVENTDATETIME").Header.Caption = "Date/Time"
        e.Layout.Bands(0).Columns("LOGEVENTDATETIME").Header.Appearance.BackColor = Color.FromArgb(239, 239, 239)
        e.Layout.Bands(0).Columns("LOGEVENTDATETIME").Header.Appearance.BackColor2 = Color.FromArgb(214, 214, 214)
        e.Layout.Bands(0).Columns("LOGEVENTDATETIME").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalDownFrom
        e.Layout.Bands(0).Columns("LOGEVENTDATETIME").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("LOGEVENTDATETIME").Width = 130

        Dim TotalColWidth As Integer
        Dim RemainingColWidth As String
        ' LOGGROUP is not counted. The six widths add up to 30+30+16+80+45+130 = 331. With a
        ' client width of 1200 the message column gets 1200-331-40 = 829.
        TotalColWidth = e.Layout.Bands(0).Columns("LOGEVENTUID").Width + e.Layout.Bands(0).Columns("LOGEVENTID").Width + e.Layout.Bands(0).Columns("LOGEVENTPICTURE").Width + e.Layout.Bands(0).Columns("LOGEVENTTYPE").Width + e.Layout.Bands(0).Columns("LOGEVENTPID").Width + e.Layout.Bands(0).Columns("LOGEVENTDATETIME").Width
        RemainingColWidth = ColWidth - TotalColWidth
        ' If the fixed columns already fill the width, the message column falls back to 100-40 =
        ' 60.
        If RemainingColWidth <= 0 Then
            RemainingColWidth = 100
        End If
        RemainingColWidth = RemainingColWidth - 40

        'LogMessage
        e.Layout.Bands(0).Columns("LOGEVENTMESSAGE").Header.Caption = "Message"
        e.Layout.Bands(0).Columns("LOGEVENTMESSAGE").Header.Appearance.BackColor = Color.FromArgb(239, 239, 239)
        e.Layout.Bands(0).Columns("LOGEVENTMESSAGE").Header.Appearance.BackColor2 = Color.FromArgb(214, 214, 214)
        e.Layout.Bands(0).Columns("LOGEVENTMESSAGE").Header.Appearance.BackGradientStyle = Infragistics.Win.GradientStyle.VerticalDownFrom
        e.Layout.Bands(0).Columns("LOGEVENTMESSAGE").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("LOGEVENTMESSAGE").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("LOGEVENTMESSAGE").Width = CType(RemainingColWidth, Integer)


    End Sub

    ''' <summary>
    ''' Colours each Type cell by the text stored in LOGEVENTTYPE; any other text keeps the default
    ''' look.
    ''' </summary>
    Private Sub LogList_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles LogList.InitializeRow
        Dim LogType As String
        LogType = CStr(e.Row.Cells.Item("LOGEVENTTYPE").Value)
        Select Case LogType
            Case "Informational"
                e.Row.Cells("LOGEVENTTYPE").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                e.Row.Cells("LOGEVENTTYPE").Appearance.ForeColor = Color.Black
            Case "Fatal"
                e.Row.Cells("LOGEVENTTYPE").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                e.Row.Cells("LOGEVENTTYPE").Appearance.ForeColor = Color.Red
            Case "Error"
                e.Row.Cells("LOGEVENTTYPE").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.True
                e.Row.Cells("LOGEVENTTYPE").Appearance.ForeColor = Color.Red
            Case "Warning"
                e.Row.Cells("LOGEVENTTYPE").Appearance.FontData.Bold = Infragistics.Win.DefaultableBoolean.False
                e.Row.Cells("LOGEVENTTYPE").Appearance.ForeColor = Color.DarkBlue

        End Select
    End Sub

    Private Sub LogList_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogList.AfterRowActivate
        UpdateLogMessage()
    End Sub

    ''' <summary>
    ''' Shows the full message of the active row, looked up by its UID, with each " &gt;&gt; "
    ''' turned back into CR LF. For example, "a &gt;&gt; b" shows as two lines. Message text that
    ''' already held " &gt;&gt; " is split the same way.
    ''' </summary>
    Private Sub UpdateLogMessage()
        ' While paging, only the final row's message is shown, after the Finally block resets the
        ' flag.
        If m_Paging = True Then
            Exit Sub
        End If
        Dim msg, errs As String
        Try
            Dim r As Infragistics.Win.UltraWinGrid.UltraGridRow
            r = LogList.ActiveRow
            If Not r Is Nothing Then

                Dim UniqueID As Int64 = CType(r.Cells("LOGEVENTUID").Value, Int64)

                If Not m_MessageHash Is Nothing Then
                    errs = CType(m_MessageHash.Item(UniqueID), String)
                    If errs Is Nothing Then
                        msg = ""
                    End If
                    txtMessage.Text = errs.Replace(" >> ", Chr(13) & Chr(10))
                End If
            End If
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            errs = ""
        Finally
            errs = ""
        End Try

    End Sub

    ''' <summary>
    ''' Leaves edit mode, then activates the first row and its first column.
    ''' </summary>
    Public Sub GotoFirstRow()
        Try
            LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, False)
            LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstColumnInGrid, False, False)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Leaves edit mode, then activates the last row and its first column.
    ''' </summary>
    Public Sub GotoLastRow()
        Try
            LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
            LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowInGrid, False, False)
            LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstColumnInGrid, False, False)

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Replaces the grid's own key handling. The Finally block marks every key as handled,
    ''' including keys not listed, so the grid never runs its default handling for any key.
    ''' </summary>
    Private Sub LogList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles LogList.KeyDown
        Try
            Select Case e.KeyValue

                ' Moves up ten rows inside BeginUpdate and EndUpdate with m_Paging set. The grid
                ' then repaints once, and the message box updates once, after the last move.
                Case Keys.PageUp    'PageUp    
                    LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    Try
                        m_Paging = True
                        LogList.BeginUpdate()
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                    Catch ex As Exception
                        e.Handled = True
                    Finally
                        e.Handled = True
                        LogList.EndUpdate()
                        m_Paging = False
                        UpdateLogMessage()
                    End Try

                ' Same as PageUp, but moves down ten rows.
                Case Keys.PageDown  'PageDown  
                    LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    Try
                        m_Paging = True
                        LogList.BeginUpdate()
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                    Catch ex As Exception
                        e.Handled = True
                    Finally
                        e.Handled = True
                        LogList.EndUpdate()
                        m_Paging = False
                        UpdateLogMessage()
                    End Try


                ' Home and End jump to the first or last row in the grid.
                Case Keys.Home  'Home
                    LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.FirstRowInGrid, False, True)
                    e.Handled = True

                Case Keys.End  'End
                    LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.LastRowInGrid, False, True)
                    e.Handled = True

                Case Keys.Up  'Up Arrow
                    LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.AboveCell, False, False)
                    e.Handled = True

                Case Keys.Down  'Down Arrow
                    LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                    e.Handled = True

                ' Tab moves down one row instead of to the next cell.
                Case Keys.Tab  'Tab
                    LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                    LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.BelowCell, False, False)
                    e.Handled = True

                Case Keys.Right  'Right Arrow
                    ' Moves to the next cell only when the cell's whole text is selected;
                    ' otherwise the key does nothing, because it is still marked handled.
                    If LogList.ActiveCell.SelLength = LogList.ActiveCell.Text.Length Then
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.NextCell, False, False)
                        e.Handled = True
                    End If

                Case Keys.Left  'Left Arrow
                    ' Moves to the previous cell only when the cell's whole text is selected;
                    ' otherwise the key does nothing.
                    If LogList.ActiveCell.SelLength = LogList.ActiveCell.Text.Length Then
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.ExitEditMode, False, False)
                        LogList.PerformAction(Infragistics.Win.UltraWinGrid.UltraGridAction.PrevCell, False, False)
                        e.Handled = True
                    End If


            End Select

        Catch ex As Exception
            e.Handled = True
        Finally
            e.Handled = True
        End Try
    End Sub

    ''' <summary>
    ''' Expands the first group row and builds each group's caption from GroupHash. For group 3
    ''' holding 12 rows, the caption is the long date, then "Job Run ID: 3 (12 Log Events)". If no
    ''' date is stored, it falls back to "3, 12 Items."
    ''' </summary>
    Private Sub LogList_InitializeGroupByRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeGroupByRowEventArgs) Handles LogList.InitializeGroupByRow
        Dim GroupValue As String
        Dim GroupKey As Integer
        Try
            ' Index 0 is the top group, which under the descending sort is the highest group
            ' number.
            If e.Row.Index = 0 Then
                e.Row.Expanded = True
            End If

        Catch ex As Exception
        End Try

        ' Grouping is on LOGGROUP, so the group row's value is the group number used as the
        ' GroupHash key.
        GroupKey = CType(e.Row.Value, Integer)
        If Not GroupHash Is Nothing Then
            GroupValue = CStr(GroupHash.Item(GroupKey))
            If Not GroupValue Is Nothing Then
                If Not GroupValue.Trim = "" Then
                    e.Row.Description = GroupValue & "           Job Run ID: " & CStr(GroupKey) & " (" & e.Row.Rows.Count & " Log Events)"
                Else
                    e.Row.Description = e.Row.Value.ToString & ", " & e.Row.Rows.Count & " Items."

                End If
            Else
                e.Row.Description = e.Row.Value.ToString & ", " & e.Row.Rows.Count & " Items."
            End If
        Else
            e.Row.Description = e.Row.Value.ToString & ", " & e.Row.Rows.Count & " Items."
        End If


    End Sub

    ''' <summary>
    ''' Expands every group row.
    ''' </summary>
    Private Sub btnExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExpandAll.Click
        Try
            LogList.Rows.ExpandAll(False)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Collapses every group row and clears the message box, since no row stays visible to match
    ''' it.
    ''' </summary>
    Private Sub btnContractAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContractAll.Click
        Try
            LogList.Rows.CollapseAll(False)
            txtMessage.Text = ""
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Drops both lookup tables when the form closes.
    ''' </summary>
    Private Sub GroupedLogViewer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        m_MessageHash = Nothing
        GroupHash = Nothing
    End Sub

End Class
