' Lets a user view, change, submit or clear the run schedule of one job held by a server. Load
' sends an ADMIN_REQUESTSCHEDULE command through a CRSendAndWait wrapper, and every reply comes
' back through ServerResponse, which dispatches on the command name to fill the controls, confirm
' a save or confirm an unschedule. BuildSchedulerObject copies the controls into a CRScheduler
' object, which is used both for the OK submission and for the preview text in lblStatus.
' ShowHideFields is rerun after every mode change so only the controls the chosen mode uses are
' enabled. Status becomes True only once the server confirms a save or a clear, so the caller
' reads it after the form closes.
Imports PelreTo.PririRia
Imports CRScheduler.CRServerObjects

Public Class Scheduler
    ''' <summary>
    ''' False after Load and on Cancel; set True only by ProcessSaveSchedule on an "OK" reply or by
    ''' ProcessClearSchedule, just before the form closes.
    ''' </summary>
    Public Status As Boolean

    ''' <summary>
    ''' Created in Load and used for every request; Scheduler_Closing resets it, unhooks its events
    ''' and sets it to Nothing.
    ''' </summary>
    Private m_SendAndWait As CRSendAndWait
    Private m_Conn As SmartConnection
    ''' <summary>
    ''' Wait time given by the caller; handed to the wrapper again whenever it is reset on closing.
    ''' </summary>
    Private m_ServerWaitTime As Integer
    Private m_JobName As String
    Private m_JobPath As String
    Private m_SchedulerPath As String
    ''' <summary>
    ''' Application base directory with a guaranteed trailing backslash, set in Load; btnHelp_Click
    ''' appends the help file name to it.
    ''' </summary>
    Private HelpPath As String
    ''' <summary>
    ''' Hidden owner window for the help viewer, created on first use and disposed when this form
    ''' closes.
    ''' </summary>
    Private m_HelpForm As System.Windows.Forms.Form

    ''' <summary>
    ''' Only stores the job identity, scheduler path, connection and wait time; no server traffic
    ''' happens until Load.
    ''' </summary>
    Public Sub New(ByVal JobName As String, ByVal JobPath As String, ByVal SchedulerPath As String, ByVal Conn As SmartConnection, ByVal WaitTime As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        rdoEvery.Checked = True
        ' Every mode is the default until the server's stored schedule arrives; ShowHideFields
        ' makes the enabled controls match that default.
        ShowHideFields()

        'Set these vars
        m_Conn = Conn
        m_ServerWaitTime = WaitTime
        m_JobName = JobName
        m_JobPath = JobPath
        m_SchedulerPath = SchedulerPath


        ' The title carries the job name so several scheduler windows can be told apart.
        Me.Text = "Scheduler:  " & JobName
    End Sub


    Private Sub Scheduler_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CRCommand As CRProcessCommand
        Dim CRMessage As CRSimpleMessage

        Dim delegServerClosed As CRSendAndWait.ServerClosedEventHandler


        HelpPath = System.AppDomain.CurrentDomain.BaseDirectory
        If HelpPath(HelpPath.Length - 1) <> "\" Then HelpPath = HelpPath & "\"
        HelpProvider1.HelpNamespace = HelpPath & "VISHelp.chm"


        ' The wrapper calls ServerResponse with each reply object, or ServerTimeout when no reply
        ' arrives within the wait time.
        m_SendAndWait = New CRSendAndWait(m_Conn, ServerWaitTime, AddressOf ServerResponse, AddressOf ServerTimeout)

        delegServerClosed = New CRSendAndWait.ServerClosedEventHandler(AddressOf ServerConnectionClosed)
        ' A dropped connection is reported through ServerConnectionClosed instead of a reply or a
        ' timeout.
        AddHandler m_SendAndWait.ServerClosed, delegServerClosed

        ' The request carries the scheduler path as the message and the job name in UDF1;
        ' btnUnschedule_Click puts the same two values the other way round, so keep each command's
        ' layout as it is.
        CRCommand = New CRProcessCommand("ADMIN_REQUESTSCHEDULE", CRProcessCommand.CRCommandState.Starting)
        CRMessage = New CRSimpleMessage(m_SchedulerPath)
        CRMessage.UDF1 = m_JobName
        CRCommand.ObjectToProcess = CRMessage
        m_SendAndWait.Send(CRCommand)
        ' The wait cursor stays until a reply, a timeout or a closed connection restores the
        ' default.
        Me.Cursor = Cursors.WaitCursor

        Status = False
    End Sub

    ''' <summary>
    ''' Restores the cursor and tells the user; the form stays open, so the user can still cancel.
    ''' </summary>
    Public Sub ServerConnectionClosed()
        Me.Cursor = Cursors.Default
        MsgBox("Server Connection Closed!")
    End Sub

    ''' <summary>
    ''' Only CRProcessCommand replies are acted on; any other object, or a command name not listed
    ''' below, is ignored without a message.
    ''' </summary>
    Public Sub ServerResponse(ByVal obj As Object)
        If TypeOf obj Is CRProcessCommand Then
            Dim Command As CRProcessCommand = obj
            Select Case Command.Command
                Case "PROCESSSERVERERROR"
                    Me.Cursor = Cursors.Default
                    ' The error payload is passed on as it is; the form stays open so the user can
                    ' retry.
                    BuildServerErrorMessage(Command.ObjectToProcess)
                Case "PROCESSSCHEDULE"
                    Me.Cursor = Cursors.Default
                    ProcessSchedule(Command.ObjectToProcess)
                Case "PROCESSCLEARSCHEDULE"
                    Me.Cursor = Cursors.Default
                    ProcessClearSchedule(Command.ObjectToProcess)
                Case "PROCESSSAVESCHEDULE"
                    Me.Cursor = Cursors.Default
                    ProcessSaveSchedule(Command.ObjectToProcess)

            End Select
        End If
    End Sub
    ''' <summary>
    ''' Resetting the wrapper after a timeout lets a later Send start a fresh wait.
    ''' </summary>
    Public Sub ServerTimeout()
        Me.Cursor = Cursors.Default
        MsgBox("Timed out waiting for Server")
        m_SendAndWait.Reset(m_Conn, ServerWaitTime)
    End Sub

    ''' <summary>
    ''' A payload that is Nothing or not a CRScheduler leaves the default controls untouched; a
    ''' valid one fills the controls and then refreshes the preview text from them.
    ''' </summary>
    Private Sub ProcessSchedule(ByVal obj As Object)
        Dim s As CRScheduler.CRServerObjects.CRScheduler
        Me.Cursor = Cursors.Default

        If Not obj Is Nothing Then
            If TypeOf obj Is CRScheduler.CRServerObjects.CRScheduler Then
                s = obj
                LoadSchedule(s)
                BuildStringSchedule()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The payload is not examined: any reply with this command name counts as success, so the
    ''' controls are cleared, Status is set and the form closes.
    ''' </summary>
    Private Sub ProcessClearSchedule(ByVal obj As Object)
        ClearSchedulerInterface()
        MsgBox("Job has been unscheduled", MsgBoxStyle.OkOnly, "Scheduler")
        Status = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Success is exactly the message "OK"; any other text is shown to the user and the form stays
    ''' open for editing, with Status unchanged.
    ''' </summary>
    Private Sub ProcessSaveSchedule(ByVal obj As Object)
        Dim m As CRSimpleMessage
        Me.Cursor = Cursors.Default

        If Not obj Is Nothing Then
            If TypeOf obj Is CRSimpleMessage Then
                m = obj
                If m.Message = "OK" Then
                    MsgBox("Job has been submitted to the scheduler", MsgBoxStyle.OkOnly, "Scheduler")
                    m = Nothing
                    Status = True
                    Me.Close()
                Else
                    MsgBox(m.Message, MsgBoxStyle.OkOnly, "Scheduler")
                    m = Nothing
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies each stored value back into its control; the rdoExpireOnDate and rdoExpireOnTime
    ''' properties hold the expiry date and time. An exception from any assignment stops the copy
    ''' there, shows the message and leaves the remaining controls as they were.
    ''' </summary>
    Private Sub LoadSchedule(ByVal s As CRScheduler.CRServerObjects.CRScheduler)
        Try
            ' Setting a mode button True runs its CheckedChanged handler, which unchecks the other
            ' three mode buttons.
            rdoOn.Checked = s.rdoOn
            cboOnDate.Value = s.cboOnDate
            rdoLastDayOfEachMonth.Checked = s.rdoLastDayOfEachMonth
            rdoEvery.Checked = s.rdoEvery
            rdoFrequency.Checked = s.rdoFrequency
            txtMinutes.Text = s.txtMinutes
            rdoBetween.Checked = s.rdoBetween
            txtBetweenFrom.DateTime = s.txtBetweenFrom
            txtBetweenTo.DateTime = s.txtBetweenTo
            txtRunAt.DateTime = s.txtRunAt
            rdoExpireOn.Checked = s.rdoExpireOn
            cboExpireOnDate.Value = s.rdoExpireOnDate
            txtExpireOnTime.DateTime = s.rdoExpireOnTime
            rdoHoldFlag.Checked = s.rdoHoldFlag
            ' The stored day string rebuilds both check lists, and ShowHideFields then matches the
            ' enabled controls to the restored mode.
            LoadLists(s.lstDays)
            ShowHideFields()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to a state with no mode chosen: the between range spans twelve months
    ''' either side of now, expiry is twelve months ahead, and LoadLists("") leaves every day
    ''' unchecked because InStr on an empty string finds nothing.
    ''' </summary>
    Private Sub ClearSchedulerInterface()
        Try
            rdoOn.Checked = False
            cboOnDate.Value = Now
            rdoLastDayOfEachMonth.Checked = False
            rdoEvery.Checked = False
            rdoFrequency.Checked = False
            txtMinutes.Text = ""
            rdoBetween.Checked = False
            txtBetweenFrom.DateTime = Now.AddMonths(-12)
            txtBetweenTo.DateTime = Now.AddMonths(12)
            txtRunAt.DateTime = Now
            rdoExpireOn.Checked = False
            cboExpireOnDate.Value = Now.AddMonths(12)
            txtExpireOnTime.DateTime = Now
            rdoHoldFlag.Checked = False
            lblStatus.Text = ""
            LoadLists("")
            ShowHideFields()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Copies the controls into a new CRScheduler; on any exception it shows the message and
    ''' returns Nothing, which BuildStringSchedule checks for.
    ''' </summary>
    Private Function BuildSchedulerObject() As CRScheduler.CRServerObjects.CRScheduler
        Dim s As CRScheduler.CRServerObjects.CRScheduler
        Dim strList As String
        Dim sDelimiter As String
        Dim sToken As String
        Dim bFirst As Boolean

        Try
            s = New CRScheduler.CRServerObjects.CRScheduler
            s.JobName = m_JobName
            s.JobPath = m_JobPath
            s.rdoOn = rdoOn.Checked
            s.cboOnDate = cboOnDate.Value
            s.rdoLastDayOfEachMonth = rdoLastDayOfEachMonth.Checked
            s.rdoEvery = rdoEvery.Checked
            ' The day string is built only in Every mode; in other modes lstDays is left unset on
            ' the new object.
            If rdoEvery.Checked = True Then

                ' bFirst is shared by both loops, so a comma goes between any two tokens whichever
                ' list they come from: weekdays Mon and Fri give "Mon,Fri", and days 1 and 15 give
                ' "{1},{15}".
                bFirst = True
                For Each sToken In lstWeekDays.CheckedItems
                    If bFirst = True Then
                        sDelimiter = ""
                        bFirst = False
                    Else
                        sDelimiter = ","
                    End If
                    ' strList starts as Nothing, which VB concatenation treats as an empty string;
                    ' with no box checked it stays Nothing.
                    strList = strList & sDelimiter & sToken
                Next

                For Each sToken In lstDays.CheckedItems
                    If bFirst = True Then
                        sDelimiter = ""
                        bFirst = False
                    Else
                        sDelimiter = ","
                    End If
                    ' Braces mark day numbers so LoadLists can tell "{1}" apart from "{11}" when
                    ' searching the string.
                    strList = strList & sDelimiter & "{" & sToken & "}"
                Next

                s.lstDays = strList
            End If
            s.rdoFrequency = rdoFrequency.Checked
            ' An empty minutes box is sent as "0", and the box itself is changed to show it; this
            ' also happens whenever the preview is rebuilt.
            If txtMinutes.Text = "" Then
                txtMinutes.Text = "0"
            End If
            s.txtMinutes = txtMinutes.Text
            s.rdoBetween = rdoBetween.Checked
            s.txtBetweenFrom = txtBetweenFrom.DateTime
            s.txtBetweenTo = txtBetweenTo.DateTime
            s.txtRunAt = txtRunAt.DateTime
            s.rdoExpireOn = rdoExpireOn.Checked
            s.rdoExpireOnDate = cboExpireOnDate.Value
            s.rdoExpireOnTime = txtExpireOnTime.DateTime
            s.rdoHoldFlag = rdoHoldFlag.Checked

        Catch ex As Exception
            MsgBox(ex.Message)
            s = Nothing
        End Try


        BuildSchedulerObject = s

    End Function
    ''' <summary>
    ''' Returns True for any input, including Nothing, so btnOK_Click always sends the request.
    ''' </summary>
    Private Function ValidateScheduler(ByVal s As CRScheduler.CRServerObjects.CRScheduler) As Boolean

        ValidateScheduler = True

    End Function

    ''' <summary>
    ''' Wraps the schedule with the job name and scheduler path and sends ADMIN_SAVESCHEDULE; the
    ''' form stays open until ProcessSaveSchedule handles the reply.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim SchedulerObj As CRSchedulerObject
        Dim CRCommand As CRProcessCommand

        SchedulerObj = New CRSchedulerObject
        SchedulerObj.JobName = m_JobName
        SchedulerObj.SchedulerPath = m_SchedulerPath

        SchedulerObj.SchedulerObj = BuildSchedulerObject()
        If ValidateScheduler(SchedulerObj.SchedulerObj) = True Then
            CRCommand = New CRProcessCommand("ADMIN_SAVESCHEDULE", CRProcessCommand.CRCommandState.Starting)
            CRCommand.ObjectToProcess = SchedulerObj
            m_SendAndWait.Send(CRCommand)
            Me.Cursor = Cursors.WaitCursor
        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Closes without contacting the server; Scheduler_Closing still resets and releases the
    ''' wrapper.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Status = False
        Me.Close()

    End Sub


    ''' <summary>
    ''' Enables every control first, then lets each checked mode disable what it does not use, so
    ''' the result depends only on the current buttons. For example, Frequency keeps minutes and the
    ''' between range enabled but disables the date and both day lists; with no mode checked, all of
    ''' them stay enabled. The expiry date and time are enabled only while rdoExpireOn is checked.
    ''' </summary>
    Private Sub ShowHideFields()
        lstWeekDays.Enabled = True
        lstDays.Enabled = True
        txtMinutes.Enabled = True
        rdoBetween.Enabled = True
        txtBetweenFrom.Enabled = True
        txtBetweenTo.Enabled = True
        cboOnDate.Enabled = True
        cboExpireOnDate.Enabled = True
        txtExpireOnTime.Enabled = True

        If rdoOn.Checked = True Then
            lstWeekDays.Enabled = False
            lstDays.Enabled = False
            txtMinutes.Enabled = False
            rdoBetween.Enabled = False
            txtBetweenFrom.Enabled = False
            txtBetweenTo.Enabled = False
        End If

        If rdoLastDayOfEachMonth.Checked = True Then
            cboOnDate.Enabled = False
            lstWeekDays.Enabled = False
            lstDays.Enabled = False
            txtMinutes.Enabled = False
            rdoBetween.Enabled = False
            txtBetweenFrom.Enabled = False
            txtBetweenTo.Enabled = False
        End If

        If rdoEvery.Checked = True Then
            cboOnDate.Enabled = False
            txtMinutes.Enabled = False
            rdoBetween.Enabled = False
            txtBetweenFrom.Enabled = False
            txtBetweenTo.Enabled = False
        End If

        If rdoFrequency.Checked = True Then
            cboOnDate.Enabled = False
            lstWeekDays.Enabled = False
            lstDays.Enabled = False
        End If

        If rdoExpireOn.Checked = False Then
            cboExpireOnDate.Enabled = False
            txtExpireOnTime.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The four mode buttons are kept mutually exclusive here: checking one unchecks the other
    ''' three, and their handlers, seeing Checked False, only rerun ShowHideFields.
    ''' </summary>
    Private Sub rdoOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOn.CheckedChanged
        If rdoOn.Checked = True Then
            rdoLastDayOfEachMonth.Checked = False
            rdoEvery.Checked = False
            rdoFrequency.Checked = False
        End If
        ShowHideFields()
    End Sub

    Private Sub rdoEvery_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoEvery.CheckedChanged
        If rdoEvery.Checked = True Then
            rdoOn.Checked = False
            rdoLastDayOfEachMonth.Checked = False
            rdoFrequency.Checked = False
        End If
        ShowHideFields()
    End Sub

    Private Sub rdoFrequency_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFrequency.CheckedChanged
        If rdoFrequency.Checked = True Then
            rdoOn.Checked = False
            rdoEvery.Checked = False
            rdoLastDayOfEachMonth.Checked = False
        End If
        ShowHideFields()
    End Sub

    Private Sub rdoLastDayOfEachMonth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoLastDayOfEachMonth.CheckedChanged
        If rdoLastDayOfEachMonth.Checked = True Then
            rdoOn.Checked = False
            rdoEvery.Checked = False
            rdoFrequency.Checked = False
        End If
        ShowHideFields()
    End Sub

    ''' <summary>
    ''' Expiry is independent of the mode buttons, so this toggle only changes which controls are
    ''' enabled.
    ''' </summary>
    Private Sub rdoExpireOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoExpireOn.CheckedChanged
        ShowHideFields()
    End Sub

    ''' <summary>
    ''' Refreshes the preview text only; nothing is sent to the server.
    ''' </summary>
    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click
        BuildStringSchedule()
    End Sub

    ''' <summary>
    ''' Turns the current controls into a schedule object and shows the text
    ''' CRSchedulerFunctions.BuildScheduleString makes from it. Exceptions are swallowed, so on
    ''' failure lblStatus keeps its previous text.
    ''' </summary>
    Private Sub BuildStringSchedule()
        Dim s As CRScheduler.CRServerObjects.CRScheduler
        Dim oSchedulerFunctions As CRScheduler.CRServerObjects.CRSchedulerFunctions

        Try
            s = BuildSchedulerObject()
            If Not s Is Nothing Then
                oSchedulerFunctions = New CRScheduler.CRServerObjects.CRSchedulerFunctions
                lblStatus.Text = oSchedulerFunctions.BuildScheduleString(s)
            End If
        Catch e As Exception
        Finally
            oSchedulerFunctions = Nothing
            s = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Clears and refills both lists in a fixed order (seven weekday names, then days 1 to 31),
    ''' checking an item when its token appears anywhere in Days. A Days of Nothing or "" leaves
    ''' every item unchecked.
    ''' </summary>
    Private Sub LoadLists(ByVal Days As String)
        Dim Value As String

        ' Weekday names are matched as plain substrings of Days, so they must stay spelled exactly
        ' as BuildSchedulerObject writes them from the checked items.
        lstWeekDays.Items.Clear()
        Value = "Mon"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            lstWeekDays.Items.Add(Value, True)
        Else
            lstWeekDays.Items.Add(Value, False)
        End If

        Value = "Tues"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            lstWeekDays.Items.Add(Value, True)
        Else
            lstWeekDays.Items.Add(Value, False)
        End If

        Value = "Weds"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            lstWeekDays.Items.Add(Value, True)
        Else
            lstWeekDays.Items.Add(Value, False)
        End If

        Value = "Thurs"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            lstWeekDays.Items.Add(Value, True)
        Else
            lstWeekDays.Items.Add(Value, False)
        End If

        Value = "Fri"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            lstWeekDays.Items.Add(Value, True)
        Else
            lstWeekDays.Items.Add(Value, False)
        End If

        Value = "Sat"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            lstWeekDays.Items.Add(Value, True)
        Else
            lstWeekDays.Items.Add(Value, False)
        End If

        Value = "Sun"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            lstWeekDays.Items.Add(Value, True)
        Else
            lstWeekDays.Items.Add(Value, False)
        End If


        ' Day numbers are searched with their braces, so "{1}" matches "{1},{15}" but not "{11}",
        ' which a bare "1" would.
        lstDays.Items.Clear()
        Value = "{1}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            ' Items are shown without braces ("{7}" appears as "7"); BuildSchedulerObject adds
            ' them back when saving.
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{2}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{3}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{4}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{5}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{6}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{7}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{8}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{9}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{10}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{11}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{12}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{13}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{14}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{15}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{16}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{17}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{18}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{19}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{20}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{21}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{22}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{23}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{24}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{25}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{26}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{27}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{28}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{29}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{30}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
        Value = "{31}"
        If InStr(Days, Value) > 0 Then 'show CHECKED
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, True)
        Else
            Value = StripSquigglies(Value)
            lstDays.Items.Add(Value, False)
        End If
    End Sub

    ''' <summary>
    ''' Turns each brace into a space and then trims, so "{12}" becomes " 12 " and then "12"; a
    ''' string without braces is only trimmed.
    ''' </summary>
    Private Function StripSquigglies(ByVal str As String) As String
        If InStr(str, "{") <> 0 Then
            str = str.Replace("{", " ")
        End If
        If InStr(str, "}") <> 0 Then
            str = str.Replace("}", " ")
        End If
        str = str.Trim
        StripSquigglies = str
    End Function


    ''' <summary>
    ''' Resets any pending wait and calls UnHookEvents before dropping the wrapper; the Nothing
    ''' checks make a second close do nothing.
    ''' </summary>
    Private Sub Scheduler_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If Not m_SendAndWait Is Nothing Then
            m_SendAndWait.Reset(m_Conn, m_ServerWaitTime)
            m_SendAndWait.UnHookEvents()
            m_SendAndWait = Nothing

        End If
        If Not m_HelpForm Is Nothing Then
            m_HelpForm.Dispose()
            m_HelpForm = Nothing
        End If
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the new state is applied; checking any weekday clears every
    ''' day-of-month check, so the saved string holds only one kind of token. Unchecking here raises
    ''' lstDays ItemCheck with Unchecked, which does nothing, so the two handlers do not loop.
    ''' </summary>
    Private Sub lstWeekDays_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstWeekDays.ItemCheck
        If e.NewValue = CheckState.Checked Then
            Dim I As Integer
            For I = 0 To lstDays.Items.Count - 1
                lstDays.SetItemCheckState(I, CheckState.Unchecked)
            Next I
        End If
    End Sub

    ''' <summary>
    ''' Mirror of lstWeekDays_ItemCheck: checking a day number clears every weekday.
    ''' </summary>
    Private Sub lstDays_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lstDays.ItemCheck
        If e.NewValue = CheckState.Checked Then
            Dim I As Integer
            For I = 0 To lstWeekDays.Items.Count - 1
                lstWeekDays.SetItemCheckState(I, CheckState.Unchecked)
            Next I
        End If
    End Sub
    ''' <summary>
    ''' Sends ADMIN_CLEARSCHEDULE with the job name as the message and the scheduler path in UDF1;
    ''' if building or sending throws, the cursor is restored and the error shown.
    ''' </summary>
    Private Sub btnUnschedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnschedule.Click

        Dim CRMessage As CRSimpleMessage
        Dim CRCommand As CRProcessCommand

        Try
            CRCommand = New CRProcessCommand("ADMIN_CLEARSCHEDULE", CRProcessCommand.CRCommandState.Starting)
            CRMessage = New CRSimpleMessage(m_JobName)
            CRMessage.UDF1 = m_SchedulerPath
            CRCommand.ObjectToProcess = CRMessage
            m_SendAndWait.Send(CRCommand)
            Me.Cursor = Cursors.WaitCursor

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Creates a hidden owner form once, or again after it was disposed, and opens the
    ''' Scheduling_Jobs.htm topic of VISHelp.chm from HelpPath; any error is ignored.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Try
            If m_HelpForm Is Nothing OrElse m_HelpForm.IsDisposed Then
                m_HelpForm = New System.Windows.Forms.Form
                m_HelpForm.CreateControl()
                m_HelpForm.FormBorderStyle = FormBorderStyle.Sizable
            End If
            System.Windows.Forms.Help.ShowHelp(m_HelpForm, HelpPath & "VISHelp.chm", HelpNavigator.Topic, "Scheduling_Jobs.htm")
        Catch ex As Exception
        End Try
    End Sub


End Class
