' Drives a designer-built set of schedule controls that edit one BSScheduler: a run mode (publish,
' on a date, last day of each month, or every chosen weekday or day of month), a run time, an
' optional expiry date and time, and a hold flag. LoadSchedule and ClearSchedulerInterface push
' values into the controls, and BuildSchedulerObject reads them back into a new BSScheduler,
' adding the job name, path and scheduled-by values cached in fields. Nearly every change handler
' ends in ShowHideFields or BuildStringSchedule, which rebuilds an object from the current
' controls and shows its summary text in lblStatus. The mode handlers keep the four mode buttons
' exclusive, and the two ItemCheck handlers keep weekdays and days of month exclusive of each
' other.
Namespace BlueSkyScheduler
Public Class SchedulerInterface
    ''' <summary>
    ''' The last scheduler object handed in. LoadSchedule replaces it without refreshing the three
    ''' job fields below; only the second constructor and the SchedulerObject setter copy them.
    ''' </summary>
    Private m_SchedulerObject As BSScheduler
    Private m_UnscheduledFlag As Boolean
    ''' <summary>
    ''' The job name, path and scheduled-by fields are shown on no control; their only use here is
    ''' being copied into every object BuildSchedulerObject returns.
    ''' </summary>
    Private m_JobName As String
    Private m_JobPath As String
    Private m_ScheduledBy As String

    ''' <summary>
    ''' With no scheduler object the copy block below does nothing, so the job fields stay Nothing
    ''' until the properties or SchedulerObject are set.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_SchedulerObject = Nothing
        If Not m_SchedulerObject Is Nothing Then
            m_JobName = m_SchedulerObject.JobName
            m_JobPath = m_SchedulerObject.JobPath
            m_ScheduledBy = m_SchedulerObject.ScheduledBy
        End If
        m_UnscheduledFlag = False
    End Sub
    ''' <summary>
    ''' Copies only the job details from the given object; the controls keep their designer values
    ''' until LoadSchedule is called with the same object.
    ''' </summary>
    Public Sub New(ByVal SchedulerObject As BSScheduler)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_SchedulerObject = SchedulerObject
        If Not m_SchedulerObject Is Nothing Then
            m_JobName = m_SchedulerObject.JobName
            m_JobPath = m_SchedulerObject.JobPath
            m_ScheduledBy = m_SchedulerObject.ScheduledBy
        End If
        m_UnscheduledFlag = False
    End Sub
    ''' <summary>
    ''' The setter refreshes the cached job fields but not the controls. Setting Nothing keeps the
    ''' previous job fields, because the copy is skipped.
    ''' </summary>
    Public Property SchedulerObject() As BSScheduler
        Get
            Return m_SchedulerObject
        End Get
        Set(ByVal value As BSScheduler)
            m_SchedulerObject = value
            If Not m_SchedulerObject Is Nothing Then
                m_JobName = m_SchedulerObject.JobName
                m_JobPath = m_SchedulerObject.JobPath
                m_ScheduledBy = m_SchedulerObject.ScheduledBy
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting this changes only the cached field used by BuildSchedulerObject, not the stored
    ''' scheduler object.
    ''' </summary>
    Public Property JobName() As String
        Get
            Return m_JobName
        End Get
        Set(ByVal value As String)
            m_JobName = value
        End Set
    End Property
    Public Property JobPath() As String
        Get
            Return m_JobPath
        End Get
        Set(ByVal value As String)
            m_JobPath = value
        End Set
    End Property
    Public Property ScheduledBy() As String
        Get
            Return m_ScheduledBy
        End Get
        Set(ByVal value As String)
            m_ScheduledBy = value
        End Set
    End Property
    ''' <summary>
    ''' Fills every control from s. Passing Nothing leaves the mode buttons, dates and times as they
    ''' were and only rebuilds both lists with nothing checked. Any error is shown in a message box
    ''' and not rethrown, so a partly loaded state can remain.
    ''' </summary>
    Public Sub LoadSchedule(ByVal s As BSScheduler)
        Try
            m_SchedulerObject = s
            If Not m_SchedulerObject Is Nothing Then
                ' Each Checked assignment fires that button's CheckedChanged handler. The handler
                ' clears the other mode buttons and rebuilds the summary from half-loaded fields.
                ' If more than one mode flag is true in s, the last one set here is the one left
                ' checked, in the order PublishToZENTAVIO, On, LastDayOfEachMonth, Every.
                rdoPublishToZENTAVIO.Checked = s.rdoPublishToZENTAVIO
                rdoOn.Checked = s.rdoOn
                cboOnDate.DateTime = s.cboOnDate
                rdoLastDayOfEachMonth.Checked = s.rdoLastDayOfEachMonth
                rdoEvery.Checked = s.rdoEvery
                txtRunAt.Time = s.txtRunAt
                rdoExpireOn.Checked = s.rdoExpireOn
                ' The expiry date and time live on the object as rdoExpireOnDate and
                ' rdoExpireOnTime, the same pair BuildSchedulerObject writes back, so a load
                ' followed by a build returns the same values.
                cboExpireOnDate.DateTime = s.rdoExpireOnDate
                txtExpireOnTime.Time = s.rdoExpireOnTime
                rdoHoldFlag.Checked = s.rdoHoldFlag
                ' The stored string is matched against each list item by substring, so "Tues,{5}"
                ' checks Tues and day 5 and leaves every other item unchecked.
                LoadLists(s.lstDays)
                ' Called last so that the enabled state and summary reflect the fully loaded
                ' values rather than the partial state seen by the earlier handlers.
                ShowHideFields()
            Else
                LoadLists("")
                ShowHideFields()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Resets every control to a default: all modes unchecked, the run date and times set to the
    ''' current moment, and expiry one year ahead, for example a clear run in March sets expiry to
    ''' March of the next year. Each Checked assignment fires that button's handler, so the summary
    ''' is rebuilt several times along the way.
    ''' </summary>
    Public Sub ClearSchedulerInterface()
        Try
            rdoPublishToZENTAVIO.Checked = False
            rdoOn.Checked = False
            cboOnDate.DateTime = Now
            rdoLastDayOfEachMonth.Checked = False
            rdoEvery.Checked = False
            txtRunAt.Time = Now
            rdoExpireOn.Checked = False
            cboExpireOnDate.DateTime = Now.AddMonths(12)
            txtExpireOnTime.Time = Now
            rdoHoldFlag.Checked = False
            ' This blank label is overwritten at once when ShowHideFields below calls
            ' BuildStringSchedule, unless building the object fails.
            lblStatus.Text = ""
            LoadLists("")
            ShowHideFields()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Creates a new object from the current control values instead of updating m_SchedulerObject.
    ''' lstDays is assigned only when Every is checked; otherwise the object keeps whatever default
    ''' BSScheduler gives it. On error the message is shown and Nothing is returned, which
    ''' BuildStringSchedule checks for.
    ''' </summary>
    Public Function BuildSchedulerObject() As BSScheduler
        Dim sScheduleString As String = ""
        Try
            Dim Schedulevent As New BSScheduler
            Schedulevent.ScheduledBy = m_ScheduledBy
            Schedulevent.JobName = m_JobName
            Schedulevent.JobPath = m_JobPath
            Schedulevent.rdoPublishToZENTAVIO = rdoPublishToZENTAVIO.Checked
            Schedulevent.rdoOn = rdoOn.Checked
            Schedulevent.cboOnDate = cboOnDate.DateTime
            Schedulevent.rdoLastDayOfEachMonth = rdoLastDayOfEachMonth.Checked
            Schedulevent.rdoEvery = rdoEvery.Checked
            ' Both lists are written into one comma-separated string, weekdays as plain names and
            ' days of month wrapped in braces. bFirstItem is shared by both loops, so with Mon and
            ' Fri checked the result is "Mon,Fri", with days 1 and 15 it is "{1},{15}", and with
            ' nothing checked it is an empty string.
            If rdoEvery.Checked Then
                Dim bFirstItem As Boolean = True
                Dim sItemValue As String
                Dim sSeperator As String
                Dim xItem As DevExpress.XtraEditors.Controls.CheckedListBoxItem

                ' Items come out in the order LoadLists added them, so the stored string lists
                ' weekdays Mon to Sun whatever order the user checked them in.
                For Each xItem In lstWeekDays.Items
                    If xItem.CheckState = Windows.Forms.CheckState.Checked Then
                        sItemValue = xItem.Value.ToString
                        If bFirstItem = True Then
                            sSeperator = ""
                            bFirstItem = False
                        Else
                            sSeperator = ","
                        End If
                        sScheduleString = sScheduleString & sSeperator & sItemValue
                    End If
                Next

                For Each xItem In lstDays.Items
                    If xItem.CheckState = Windows.Forms.CheckState.Checked Then
                        sItemValue = xItem.Value.ToString
                        If bFirstItem = True Then
                            sSeperator = ""
                            bFirstItem = False
                        Else
                            sSeperator = ","
                        End If
                        ' The braces let LoadLists match a day exactly: "{1}" does not occur
                        ' inside "{15}" or "{21}", whereas a bare "1" would match both.
                        sScheduleString = sScheduleString & sSeperator & "{" & sItemValue & "}"
                    End If
                Next
                Schedulevent.lstDays = sScheduleString

            End If
            ' Run time, expiry and hold are written in every mode, even when the expiry fields are
            ' disabled.
            Schedulevent.txtRunAt = txtRunAt.Time
            Schedulevent.rdoExpireOn = rdoExpireOn.Checked
            Schedulevent.rdoExpireOnDate = cboExpireOnDate.DateTime
            Schedulevent.rdoExpireOnTime = txtExpireOnTime.Time
            Schedulevent.rdoHoldFlag = rdoHoldFlag.Checked
            Return Schedulevent

        Catch ex As Exception
            MsgBox(ex.Message)
            BuildSchedulerObject = Nothing
        End Try
    End Function

    Public Function ValidateScheduler(ByVal s As BSScheduler) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Starts from everything enabled, then disables per mode. On disables both lists,
    ''' LastDayOfEachMonth disables the date and both lists, Every disables only the date, and with
    ''' none of these checked everything stays enabled. The expiry date and time are disabled unless
    ''' ExpireOn is checked. Values in disabled controls are kept and still copied by
    ''' BuildSchedulerObject.
    ''' </summary>
    Private Sub ShowHideFields()
        ' Re-enabling first is needed because each mode only disables; without it, controls
        ' disabled by a previous mode would stay off after the mode changes.
        lstWeekDays.Enabled = True
        lstDays.Enabled = True
        cboOnDate.Enabled = True
        cboExpireOnDate.Enabled = True
        txtExpireOnTime.Enabled = True
        If rdoOn.Checked Then
            lstWeekDays.Enabled = False
            lstDays.Enabled = False
        End If
        If rdoLastDayOfEachMonth.Checked Then
            cboOnDate.Enabled = False
            lstWeekDays.Enabled = False
            lstDays.Enabled = False
        End If
        If rdoEvery.Checked Then
            cboOnDate.Enabled = False
        End If
        If rdoExpireOn.Checked = False Then
            cboExpireOnDate.Enabled = False
            txtExpireOnTime.Enabled = False
        End If

        ' Ending here means every caller of ShowHideFields also refreshes the summary label.
        BuildStringSchedule()
    End Sub

    ''' <summary>
    ''' Unchecking the other modes fires their handlers too. Those handlers find their own button
    ''' unchecked, skip their clearing block and just call ShowHideFields, so the chain goes only
    ''' one level deep. Switching from Every to On therefore runs ShowHideFields twice: once from
    ''' the Every handler and once here.
    ''' </summary>
    Private Sub rdoOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoOn.CheckedChanged
        If rdoOn.Checked Then
            rdoPublishToZENTAVIO.Checked = False
            rdoLastDayOfEachMonth.Checked = False
            rdoEvery.Checked = False
        End If
        ShowHideFields()
    End Sub
    ''' <summary>
    ''' Same pattern as the On handler. Checking Every leaves the weekday and day lists enabled and
    ''' disables the on-date picker.
    ''' </summary>
    Private Sub rdoEvery_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoEvery.CheckedChanged
        If rdoEvery.Checked Then
            rdoPublishToZENTAVIO.Checked = False
            rdoOn.Checked = False
            rdoLastDayOfEachMonth.Checked = False
        End If
        ShowHideFields()
    End Sub
    ''' <summary>
    ''' Same pattern as the On handler. Last day of each month needs neither a date nor list
    ''' choices, so ShowHideFields disables all three.
    ''' </summary>
    Private Sub rdoLastDayOfEachMonth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoLastDayOfEachMonth.CheckedChanged
        If rdoLastDayOfEachMonth.Checked Then
            rdoPublishToZENTAVIO.Checked = False
            rdoOn.Checked = False
            rdoEvery.Checked = False
        End If
        ShowHideFields()
    End Sub
    ''' <summary>
    ''' ExpireOn is independent of the run mode, so nothing is unchecked here; only the expiry
    ''' fields' enabled state and the summary change.
    ''' </summary>
    Private Sub rdoExpireOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoExpireOn.CheckedChanged
        ShowHideFields()
    End Sub
    ''' <summary>
    ''' Rebuilds the summary from a fresh object built out of the controls, so the label shows
    ''' unsaved edits. Exceptions raised here are swallowed, while errors inside
    ''' BuildSchedulerObject are shown by its own message box, which can then pop up on every
    ''' control change.
    ''' </summary>
    Public Sub BuildStringSchedule()
        Dim s As BSScheduler
        Dim sf As BSSchedulerFunctions
        Try
            s = BuildSchedulerObject()
            If Not s Is Nothing Then
                sf = New BSSchedulerFunctions
                ' The summary wording comes from BSSchedulerFunctions.BuildScheduleString.
                lblStatus.Text = sf.BuildScheduleString(s)
            End If
        Catch ex As Exception
        Finally
            sf = Nothing
            s = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Clears and rebuilds both lists: seven weekday items and 31 day-of-month items, each checked
    ''' when its token occurs anywhere in Days. An empty string leaves every item unchecked.
    ''' </summary>
    Private Sub LoadLists(ByVal Days As String)
        lstWeekDays.Items.Clear()
        Dim sItem As String
        ' The text added here becomes the item's Value, which BuildSchedulerObject writes back
        ' unchanged, so these exact spellings are the stored format. Weekday tokens are matched
        ' without braces, as plain substrings of Days.
        sItem = "Mon"
        If InStr(Days, sItem) > 0 Then
            lstWeekDays.Items.Add(sItem, True)
        Else
            lstWeekDays.Items.Add(sItem, False)
        End If
        sItem = "Tues"
        If InStr(Days, sItem) > 0 Then
            lstWeekDays.Items.Add(sItem, True)
        Else
            lstWeekDays.Items.Add(sItem, False)
        End If
        sItem = "Weds"
        If InStr(Days, sItem) > 0 Then
            lstWeekDays.Items.Add(sItem, True)
        Else
            lstWeekDays.Items.Add(sItem, False)
        End If
        sItem = "Thurs"
        If InStr(Days, sItem) > 0 Then
            lstWeekDays.Items.Add(sItem, True)
        Else
            lstWeekDays.Items.Add(sItem, False)
        End If
        sItem = "Fri"
        If InStr(Days, sItem) > 0 Then
            lstWeekDays.Items.Add(sItem, True)
        Else
            lstWeekDays.Items.Add(sItem, False)
        End If
        sItem = "Sat"
        If InStr(Days, sItem) > 0 Then
            lstWeekDays.Items.Add(sItem, True)
        Else
            lstWeekDays.Items.Add(sItem, False)
        End If
        sItem = "Sun"
        If InStr(Days, sItem) > 0 Then
            lstWeekDays.Items.Add(sItem, True)
        Else
            lstWeekDays.Items.Add(sItem, False)
        End If
        lstDays.Items.Clear()
        ' The braced form is searched for, then stripped for display: "{7}" is shown as "7", and
        ' BuildSchedulerObject adds the braces back when saving.
        sItem = "{1}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{2}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{3}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{4}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{5}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{6}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{7}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{8}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{9}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{10}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{11}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{12}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{13}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{14}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{15}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{16}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{17}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{18}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{19}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{20}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{21}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{22}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{23}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{24}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{25}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{26}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{27}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{28}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{29}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{30}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
        sItem = "{31}"
        If InStr(Days, sItem) > 0 Then
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, True)
        Else
            sItem = StripSquigglies(sItem)
            lstDays.Items.Add(sItem, False)
        End If
    End Sub
    ''' <summary>
    ''' Replaces each brace with a space and trims, so "{12}" becomes " 12 " and then "12". InStr
    ''' returns a position, and any nonzero position counts as True here.
    ''' </summary>
    Private Function StripSquigglies(ByVal str As String) As String
        If InStr(str, "{") Then
            str = str.Replace("{", " ")
        End If
        If InStr(str, "}") Then
            str = str.Replace("}", " ")
        End If
        str = str.Trim()
        Return str
    End Function
    ''' <summary>
    ''' Checking any weekday unchecks every day-of-month item, so a saved schedule holds either
    ''' weekdays or days of month, never both. Unchecking a weekday leaves the other list alone.
    ''' </summary>
    Private Sub lstWeekDays_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles lstWeekDays.ItemCheck
        If e.State = Windows.Forms.CheckState.Checked Then
            For i As Integer = 0 To lstDays.Items.Count - 1
                lstDays.SetItemCheckState(i, Windows.Forms.CheckState.Unchecked)
            Next
        End If
        BuildStringSchedule()
    End Sub
    ''' <summary>
    ''' The mirror of the weekday handler: checking a day of month clears every weekday.
    ''' </summary>
    Private Sub lstDays_ItemCheck(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ItemCheckEventArgs) Handles lstDays.ItemCheck
        If e.State = Windows.Forms.CheckState.Checked Then
            For i As Integer = 0 To lstWeekDays.Items.Count - 1
                lstWeekDays.SetItemCheckState(i, Windows.Forms.CheckState.Unchecked)
            Next
        End If
        BuildStringSchedule()
    End Sub
    ''' <summary>
    ''' Date and time edits change no enabled state, so these handlers only refresh the summary.
    ''' </summary>
    Private Sub cboOnDate_DateTimeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboOnDate.DateTimeChanged
        BuildStringSchedule()
    End Sub
    Private Sub txtRunAt_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRunAt.TextChanged
        BuildStringSchedule()
    End Sub
    Private Sub cboExpireOnDate_DateTimeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboExpireOnDate.DateTimeChanged
        BuildStringSchedule()
    End Sub
    Private Sub txtExpireOnTime_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtExpireOnTime.TextChanged
        BuildStringSchedule()
    End Sub
    Private Sub rdoPublishToZENTAVIO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoPublishToZENTAVIO.CheckedChanged
        If rdoPublishToZENTAVIO.Checked Then
            rdoOn.Checked = False
            rdoLastDayOfEachMonth.Checked = False
            rdoEvery.Checked = False
        End If
        ShowHideFields()
    End Sub

    ''' <summary>
    ''' Lets callers refresh the summary after changing values that fire no control handler, such as
    ''' the job properties or SchedulerObject.
    ''' </summary>
    Public Sub RebuildViewableScheduleString()
        Try
            BuildStringSchedule()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes the label directly. The next control change that rebuilds the summary replaces this
    ''' text.
    ''' </summary>
    Public Sub SetTopLabelText(ByVal sText As String)
        lblStatus.Text = sText
    End Sub
End Class
End Namespace
