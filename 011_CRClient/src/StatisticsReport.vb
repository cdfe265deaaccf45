''' <summary>
''' Shows job-run statistics for one application domain: a timeline of runs, counts and percentages
''' of run times in duration bands, and a grid of long-running or aborted jobs. On load it asks the
''' server for the domain list over the shared connection and fills the combo with only the domains
''' the user's roles may design in. Selecting a domain, changing either date or clicking refresh
''' requests that domain's job status file and then rebuilds every view from it. The last reply is
''' kept in m_Jsc and is shared by the report rebuild and the CSV export, which fetches it again
''' first. m_IsLoading keeps the date editors from refreshing until loading has finished.
''' </summary>
Public Class StatisticsReport
    ''' <summary>
    ''' Connection passed in by the caller and used for every server request and wait-form reset.
    ''' </summary>
    Private ptrConn As PelreTo.PririRia.SmartConnection
    ''' <summary>
    ''' Full domain list as received, including domains left out of the combo; GetJobStatus looks up
    ''' the selected name here.
    ''' </summary>
    Private AppDomains() As CRAdmin.CRAdmin.CRApplicationDomain
    Private m_UserRoles As ArrayList
    ''' <summary>
    ''' Last job status collection received; set to Nothing before each reply is type-checked, and
    ''' left as it was on timeout, error or no selection.
    ''' </summary>
    Private m_Jsc As CRAdmin.CRAdmin.CRJobStatusCollection
    ''' <summary>
    ''' True from construction until the end of Load, so date edits made during loading do not
    ''' trigger a refresh.
    ''' </summary>
    Private m_IsLoading As Boolean
    Public Sub New(ByVal conn As PelreTo.PririRia.SmartConnection, ByVal UserRoles As ArrayList)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ptrConn = conn
        m_UserRoles = UserRoles
        m_IsLoading = True
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The form is shown and messages are pumped before the blocking server request, so the form is
    ''' painted behind the wait dialog.
    ''' </summary>
    Private Sub StatisticsReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Show()
        Application.DoEvents()
        ' Both dates default to today, so the first report covers a single day; their change
        ' events return early because m_IsLoading is still True.
        dtFrom.DateTime = Now.Date
        dtTo.DateTime = Now.Date
        ' Selecting the first combo item inside this call raises SelectedIndexChanged, which is
        ' not guarded, so the first report is fetched and built here.
        RefreshAppDomainsList()
        Application.DoEvents()
        IssuesGrid.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        m_IsLoading = False
    End Sub
    ''' <summary>
    ''' Sends ADMIN_REQUESTAPPDOMAINLIST through a modal wait form that sends on show and waits for
    ''' ADMIN_PROCESSAPPDOMAINLIST; only a command reply is passed on to ProcessAppDomainList.
    ''' </summary>
    Private Sub RefreshAppDomainsList()
        Dim sendform As PelreTo.PririRia.CRSendAndWaitForm = Nothing
        Dim pc As PelreTo.PririRia.CRProcessCommand
        Try
            sendform = New PelreTo.PririRia.CRSendAndWaitForm(ptrConn, 30)
            pc = New PelreTo.PririRia.CRProcessCommand("ADMIN_REQUESTAPPDOMAINLIST", PelreTo.PririRia.CRProcessCommand.CRCommandState.ExecuteOnServer)
            pc.ObjectToProcess = Nothing
            sendform.SendObject = pc
            sendform.SendOnShowDialog = True
            sendform.ExpectedReturnCommand = "ADMIN_PROCESSAPPDOMAINLIST"
            sendform.ShowDialog()
            ' On timeout, or on a reply that is not a command, the combo keeps its previous
            ' contents.
            If sendform.TimedOutFlag = False Then
                If Not sendform.ReturnObject Is Nothing Then
                    If TypeOf (sendform.ReturnObject) Is PelreTo.PririRia.CRProcessCommand Then
                        Call ProcessAppDomainList(CType(sendform.ReturnObject, PelreTo.PririRia.CRProcessCommand).ObjectToProcess)
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")
        Finally
            ' Runs on every path, including timeout and error, so the wait form is reset against
            ' the connection, unhooked and disposed each time.
            If Not sendform Is Nothing Then
                sendform.Reset(ptrConn, 30)
                sendform.UnHookEvents()
                sendform.Dispose()
                sendform = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Fills the combo with the domains the user may design in and selects the first, which starts
    ''' the first report load.
    ''' </summary>
    Private Sub ProcessAppDomainList(ByVal obj As Object)
        Me.Cursor = Cursors.Default
        ' Anything other than an array of domains is ignored and leaves the combo unchanged.
        If TypeOf (obj) Is CRAdmin.CRAdmin.CRApplicationDomain() Then
            Dim sc As New CRUsersRoles.CRAdmin.CRSecurityCheck(m_UserRoles)
            AppDomains = CType(obj, CRAdmin.CRAdmin.CRApplicationDomain())
            cboAppDomains.Items.Clear()
            For Each appdomain As CRAdmin.CRAdmin.CRApplicationDomain In AppDomains
                ' Only a Yes answer lists the domain, so the combo indexes do not line up with the
                ' AppDomains array.
                If sc.CanUserDesignIn(appdomain.m_ApplicationDomainName) = CRUsersRoles.CRAdmin.CRSecurityCheck.SecurityAnswers.Yes Then
                    cboAppDomains.Items.Add(appdomain.m_ApplicationDomainName)
                End If
            Next
            sc = Nothing
            ' If no domain is allowed, nothing is selected and no job status is requested.
            If cboAppDomains.Items.Count > 0 Then
                cboAppDomains.SelectedIndex = 0
            End If
        End If
    End Sub
    ''' <summary>
    ''' Builds the server path of the selected domain's CRJobStatus.xml, requests it, and stores a
    ''' job status collection reply in m_Jsc.
    ''' </summary>
    Private Sub GetJobStatus()
        Dim sendform As PelreTo.PririRia.CRSendAndWaitForm = Nothing
        Dim pc As PelreTo.PririRia.CRProcessCommand
        ' With no selection no request is made and m_Jsc keeps its previous value.
        If cboAppDomains.SelectedIndex = -1 Then
            Exit Sub
        End If
        Dim iDomain As Integer = 0
        ' Searches by name rather than using SelectedIndex, because the combo holds only the
        ' filtered domains.
        While AppDomains(iDomain).m_ApplicationDomainName <> CStr(cboAppDomains.SelectedItem)
            iDomain += 1
        End While
        Dim sAppDir As String = AppDomains(iDomain).m_FilePath
        Dim sAppDomain As String = AppDomains(iDomain).m_ApplicationDomainName
        ' Makes sure the file path ends in one backslash before the domain name is appended, e.g.
        ' C:\Apps and Sales give C:\Apps\Sales\CRJobStatus.xml.
        If Not sAppDir.Substring(sAppDir.Length - 1) = "\" Then
            sAppDir += "\"
        End If
        sAppDir += (sAppDomain + "\")
        Dim sAppFileName As String = sAppDir + "CRJobStatus.xml"
        Try

            sendform = New PelreTo.PririRia.CRSendAndWaitForm(ptrConn, 30)
            pc = New PelreTo.PririRia.CRProcessCommand("ADMIN_REQUESTJOBSTATUSFILE", PelreTo.PririRia.CRProcessCommand.CRCommandState.ExecuteOnServer)
            ' The file path travels to the server wrapped in a simple message inside the command.
            Dim msg As New PelreTo.PririRia.CRSimpleMessage(sAppFileName)
            pc.ObjectToProcess = msg
            sendform.SendObject = pc
            sendform.SendOnShowDialog = True
            sendform.ExpectedReturnCommand = "PROCESSJOBSTATUSFILE"
            sendform.ShowDialog()
            If sendform.TimedOutFlag = False Then
                If Not sendform.ReturnObject Is Nothing Then
                    If TypeOf (sendform.ReturnObject) Is PelreTo.PririRia.CRProcessCommand Then
                        ' Cleared first, so a reply holding any other object leaves m_Jsc as
                        ' Nothing and RebuildReports then leaves the views as they were.
                        m_Jsc = Nothing
                        If TypeOf (CType(sendform.ReturnObject, PelreTo.PririRia.CRProcessCommand).ObjectToProcess) Is CRAdmin.CRAdmin.CRJobStatusCollection Then
                            m_Jsc = CType(CType(sendform.ReturnObject, PelreTo.PririRia.CRProcessCommand).ObjectToProcess, CRAdmin.CRAdmin.CRJobStatusCollection)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Error")
        Finally
            ' Same cleanup as in RefreshAppDomainsList, on every path.
            If Not sendform Is Nothing Then
                sendform.Reset(ptrConn, 30)
                sendform.UnHookEvents()
                sendform.Dispose()
                sendform = Nothing
            End If
        End Try

    End Sub

    Private Sub cboAppDomains_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboAppDomains.SelectedIndexChanged
        Call RefreshScreen()
    End Sub
    ''' <summary>
    ''' The fetch must come first so that the rebuild reads the fresh m_Jsc.
    ''' </summary>
    Private Sub RefreshScreen()
        Call GetJobStatus()
        Call RebuildReports()
    End Sub
    ''' <summary>
    ''' Rebuilds the timeline, duration counters, issues grid and percentage chart from m_Jsc, using
    ''' only entries whose start date lies in the chosen range.
    ''' </summary>
    Private Sub RebuildReports()
        Dim sTimestamp As String = ""
        Dim appt As DevExpress.XtraScheduler.Appointment
        Dim dr As DataRow
        Dim dt As DataTable
        Dim dr2 As DataRow
        Dim dt2 As DataTable
        Dim dtDate1 As Date
        Dim dtDate2 As Date
        Dim js As CRAdmin.CRAdmin.CRJobStatus
        Dim CloseTimeline As Boolean
        Dim res As DevExpress.XtraScheduler.Resource
        Dim si As StatusInfo

        Dim counterOneMinOrLess As Integer = 0

        Dim counterTwoToFive As Integer = 0
        Dim counterSixToTen As Integer = 0
        Dim counterElevenToFifteen As Integer = 0
        Dim counterSixteenToTwenty As Integer = 0
        Dim counterMoreThanTwenty As Integer = 0
        Dim j2 As Integer
        Dim appointments As SortedList
        Dim DateKey As Date

        Dim totalJobs As Integer = 0
        ' Timeline view
        SchedulerControl1.GroupType = DevExpress.XtraScheduler.SchedulerGroupType.Resource
        SchedulerControl1.Start = dtFrom.DateTime

        ' When there is no collection nothing below runs, and every view keeps its previous
        ' content.
        If Not m_Jsc Is Nothing Then
            SchedulerStorage1.Appointments.Clear()
            SchedulerStorage1.Resources.Clear()
            ' Keyed by start time, so the values come out in start order for the timeline.
            appointments = New SortedList
            For Each js In m_Jsc
                dtDate1 = New Date
                dtDate2 = New Date
                ' Date and time are joined with a space; IsDate guards the conversion, so an
                ' unparsable value leaves the default Date.
                sTimestamp = js.RunFromDate & " " & js.RunFromTime
                If sTimestamp.Trim <> "" Then
                    If IsDate(sTimestamp) Then
                        dtDate1 = CDate(sTimestamp)
                    End If
                End If
                sTimestamp = js.RunToDate & " " & js.RunToTime
                If sTimestamp.Trim <> "" Then
                    If IsDate(sTimestamp) Then
                        dtDate2 = CDate(sTimestamp)
                    End If
                End If
                ' The literal is the default Date value, so entries with a missing or unparsable
                ' start or end are skipped.
                If (dtDate1 <> #12:00:00 AM#) And (dtDate2 <> #12:00:00 AM#) Then
                    ' Only the start's date part is tested, inclusive at both ends, so a run
                    ' starting on the to-date and ending the next day is still included.
                    If dtDate1.Date >= dtFrom.DateTime.Date And dtDate1.Date <= dtTo.DateTime.Date Then
                        si = New StatusInfo
                        si.StartDate = dtDate1
                        si.EndDate = dtDate2
                        ' Path and name joined together also serve as the scheduler resource id
                        ' below.
                        si.JobName = js.JobPath & js.JobName
                        si.JobType = js.JobType.ToString
                        si.JobStatus = js.JobStatus.ToString
                        ' SortedList.Item returns Nothing for a missing key, so this tests for a
                        ' free start time.
                        If appointments.Item(si.StartDate) Is Nothing Then
                            appointments.Add(si.StartDate, si)
                        Else
                            ' On a clash the key moves forward a minute at a time. Two runs
                            ' starting at 08:00 are stored under 08:00 and 08:01. The loop gives
                            ' up after 361 probes, and then the entry is dropped. Only the key
                            ' moves; si.StartDate keeps the real time.
                            CloseTimeline = True
                            j2 = 0
                            DateKey = si.StartDate
                            While CloseTimeline = True
                                DateKey = DateKey.AddMinutes(1)
                                If appointments.Item(DateKey) Is Nothing Then
                                    CloseTimeline = False
                                    appointments.Add(DateKey, si)
                                End If
                                j2 += 1
                                If j2 > 360 Then
                                    CloseTimeline = False
                                End If
                            End While

                        End If
                    End If
                End If
            Next

            ' Rows for the issues grid; all columns are strings, so times are preformatted text.
            dt2 = New DataTable("Issues")
            dt2.Columns.Add(New DataColumn("Category"))
            dt2.Columns.Add(New DataColumn("JobName"))
            dt2.Columns.Add(New DataColumn("JobStatus"))
            dt2.Columns.Add(New DataColumn("StartTime"))
            dt2.Columns.Add(New DataColumn("EndTime"))
            Try
                ' EndUpdate sits in Finally, so the scheduler resumes drawing even when an error
                ' is shown.
                SchedulerControl1.BeginUpdate()
                For Each si In appointments.Values
                    appt = New DevExpress.XtraScheduler.Appointment(DevExpress.XtraScheduler.AppointmentType.Normal, si.StartDate, si.EndDate, "")
                    ' One resource per entry, with the job name as its id, linked to the
                    ' appointment by that id, so each job gets its own timeline row.
                    res = New DevExpress.XtraScheduler.Resource(si.JobName, si.JobName)
                    SchedulerStorage1.Resources.Add(res)
                    appt.ResourceIds.Add(si.JobName)
                    SchedulerStorage1.Appointments.Add(appt)
                    ' Only entries of type Job go into the duration bands and totalJobs; other
                    ' types still appear on the timeline and can still be listed as aborted.
                    If si.JobType = "Job" Then

                        Dim time As New TimeSpan
                        time = si.EndDate.Subtract(si.StartDate)
                        ' Bands have an exclusive lower and an inclusive upper bound: 1.0 min
                        ' counts in the first, 5.5 in six-to-ten, 20.0 in sixteen-to-twenty, and
                        ' 20.1 in more-than-twenty. An end before the start also lands in the
                        ' first band.
                        If time.TotalMinutes <= 1 Then
                            counterOneMinOrLess += 1
                        End If

                        If time.TotalMinutes > 1 And time.TotalMinutes <= 5 Then
                            counterTwoToFive += 1
                        End If
                        If time.TotalMinutes > 5 And time.TotalMinutes <= 10 Then
                            counterSixToTen += 1
                        End If
                        If time.TotalMinutes > 10 And time.TotalMinutes <= 15 Then
                            counterElevenToFifteen += 1
                        End If
                        If time.TotalMinutes > 15 And time.TotalMinutes <= 20 Then
                            counterSixteenToTwenty += 1
                        End If
                        If time.TotalMinutes > 20 Then
                            counterMoreThanTwenty += 1

                            ' Each run over 20 minutes also gets an issues row.
                            dr2 = dt2.NewRow
                            dr2.Item("Category") = "Run time > 20 minutes"
                            dr2.Item("JobName") = si.JobName
                            dr2.Item("JobStatus") = si.JobStatus
                            dr2.Item("StartTime") = String.Format("{0} {1}", si.StartDate.ToShortDateString, si.StartDate.ToShortTimeString)
                            dr2.Item("EndTime") = String.Format("{0} {1}", si.EndDate.ToShortDateString, si.EndDate.ToShortTimeString)
                            dt2.Rows.Add(dr2)

                        End If
                        totalJobs += 1
                    End If
                    ' Tested for every entry whatever its type, so a long aborted Job gets two
                    ' rows, one under each category.
                    If si.JobStatus = "Aborted" Then
                        dr2 = dt2.NewRow
                        dr2.Item("Category") = "Aborted Jobs"
                        dr2.Item("JobName") = si.JobName
                        dr2.Item("JobStatus") = si.JobStatus
                        dr2.Item("StartTime") = String.Format("{0} {1}", si.StartDate.ToShortDateString, si.StartDate.ToShortTimeString)
                        dr2.Item("EndTime") = String.Format("{0} {1}", si.EndDate.ToShortDateString, si.EndDate.ToShortTimeString)
                        dt2.Rows.Add(dr2)
                    End If
                Next
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error")

            Finally
                SchedulerControl1.EndUpdate()
            End Try

            ' The grid is grouped and sorted by Category, with all groups expanded.
            IssuesGrid.DataSource = dt2
            IssuesGrid.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
            IssuesGrid.DisplayLayout.Bands(0).SortedColumns.Add("Category", False, True)
            IssuesGrid.Rows.ExpandAll(True)
            IssuesGrid.Refresh()
            lblOneMinOrLess.Text = counterOneMinOrLess.ToString
            lblTwoToFive.Text = counterTwoToFive.ToString
            lblSixToTen.Text = counterSixToTen.ToString
            lblElevenToFifteen.Text = counterElevenToFifteen.ToString
            lblSixteenToTwenty.Text = counterSixteenToTwenty.ToString
            lblMoreThanTwenty.Text = counterMoreThanTwenty.ToString
            lblTotalJobs.Text = totalJobs.ToString

            ' Each row holds a band's share of totalJobs as a percentage. The "/" operator on two
            ' Integers gives a Double, stored as Decimal, e.g. 3 of 12 gives 25.
            dt = New DataTable("ChartData")
            dt.Columns.Add(New DataColumn("Category", GetType(System.String)))
            dt.Columns.Add(New DataColumn("Value", GetType(System.Decimal)))
            dr = dt.NewRow
            dr.Item("Category") = "< 1 min"
            Dim NumValue As Decimal

            ' The zero guard avoids dividing by zero when the range holds no Job entries; every
            ' band then shows 0.
            If counterOneMinOrLess = 0 Or totalJobs = 0 Then
                NumValue = 0
            Else
                NumValue = (counterOneMinOrLess / totalJobs) * 100
            End If
            dr.Item("Value") = NumValue
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr.Item("Category") = "2 - 5 min"
            If counterTwoToFive = 0 Or totalJobs = 0 Then
                NumValue = 0
            Else
                NumValue = (counterTwoToFive / totalJobs) * 100
            End If
            dr.Item("Value") = NumValue
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr.Item("Category") = "6 - 10 min"
            If counterSixToTen = 0 Or totalJobs = 0 Then
                NumValue = 0
            Else
                NumValue = (counterSixToTen / totalJobs) * 100
            End If
            dr.Item("Value") = NumValue
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr.Item("Category") = "11 - 15 min"
            If counterElevenToFifteen = 0 Or totalJobs = 0 Then
                NumValue = 0
            Else
                NumValue = (counterElevenToFifteen / totalJobs) * 100
            End If
            dr.Item("Value") = NumValue
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr.Item("Category") = "16 - 20 min"
            If counterSixteenToTwenty = 0 Or totalJobs = 0 Then
                NumValue = 0
            Else
                NumValue = (counterSixteenToTwenty / totalJobs) * 100
            End If
            dr.Item("Value") = NumValue
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr.Item("Category") = "> 20 min"
            If counterMoreThanTwenty = 0 Or totalJobs = 0 Then
                NumValue = 0
            Else
                NumValue = (counterMoreThanTwenty / totalJobs) * 100
            End If
            dr.Item("Value") = NumValue
            dt.Rows.Add(dr)
            RuntimeChart.DataSource = dt

            ' The first chart series takes its arguments from Category and its values from Value.
            Dim SeriesPoints(0) As String
            SeriesPoints(0) = "Value"
            RuntimeChart.Series(0).ArgumentDataMember = "Category"
            RuntimeChart.Series(0).ValueDataMembers.AddRange(SeriesPoints)
        End If
    End Sub

    Private Sub StatisticsReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the bottom panel at a third of the form's height.
        BottomPanel.Height = CInt(Math.Abs(Me.Height / 3))

    End Sub

    ''' <summary>
    ''' Raised when the grid is bound; the column keys must match the columns created in
    ''' RebuildReports. Widths are in pixels.
    ''' </summary>
    Private Sub IssuesGrid_InitializeLayout(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles IssuesGrid.InitializeLayout
        e.Layout.Bands(0).Columns("Category").Header.Caption = "Category"
        e.Layout.Bands(0).Columns("Category").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("Category").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("Category").Width = 160

        e.Layout.Bands(0).Columns("JobName").Header.Caption = "Job"
        e.Layout.Bands(0).Columns("JobName").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("JobName").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("JobName").Width = 200

        e.Layout.Bands(0).Columns("JobStatus").Header.Caption = "Status"
        e.Layout.Bands(0).Columns("JobStatus").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("JobStatus").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("JobStatus").Width = 70

        e.Layout.Bands(0).Columns("StartTime").Header.Caption = "Start"
        e.Layout.Bands(0).Columns("StartTime").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("StartTime").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("StartTime").Width = 110

        e.Layout.Bands(0).Columns("EndTime").Header.Caption = "End"
        e.Layout.Bands(0).Columns("EndTime").CellAppearance.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        e.Layout.Bands(0).Columns("EndTime").CellAppearance.TextVAlign = Infragistics.Win.VAlign.Middle
        e.Layout.Bands(0).Columns("EndTime").Width = 110
    End Sub

    ''' <summary>
    ''' The timeline start also moves to the new from-date before the refresh.
    ''' </summary>
    Private Sub dtFrom_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtFrom.EditValueChanged
        If m_IsLoading Then
            Exit Sub
        End If
        SchedulerControl1.Start = dtFrom.DateTime
        Call RefreshScreen()
    End Sub

    ''' <summary>
    ''' Only the range filter changes here; the timeline start stays at the from-date.
    ''' </summary>
    Private Sub dtTo_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtTo.EditValueChanged
        If m_IsLoading Then
            Exit Sub
        End If
        Call RefreshScreen()
    End Sub

    Private Sub llRefresh_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llRefresh.LinkClicked
        If m_IsLoading Then
            Exit Sub
        End If
        Call RefreshScreen()
    End Sub

    ''' <summary>
    ''' Asks for a file first, so cancelling returns before any server request, then fetches the job
    ''' status again and writes every entry as CSV, without the date-range filter that the report
    ''' uses.
    ''' </summary>
    Private Sub llPrintTimeline_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llPrintTimeline.LinkClicked
        Dim fs As IO.FileStream
        Dim js As CRAdmin.CRAdmin.CRJobStatus
        Dim sLine As String
        Dim sEol As String = ControlChars.CrLf
        Dim sw As IO.StreamWriter
        Dim sExportFile As String
        Dim fd As New SaveFileDialog
        Try
            fd.Filter = "CSV Files (*.csv)|*.csv|All files (*.*)|*.*"
            fd.FilterIndex = 1
            fd.RestoreDirectory = True
            fd.OverwritePrompt = True
            If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
                sExportFile = fd.FileName
            Else
                Exit Sub
            End If
            ' With no domain selected this makes no request, and the previous m_Jsc is exported.
            Call GetJobStatus()
            ' FileMode.Create replaces an existing file; the dialog has already asked before
            ' overwriting.
            fs = New IO.FileStream(sExportFile, IO.FileMode.Create, IO.FileAccess.ReadWrite)
            sw = New IO.StreamWriter(fs)
            sLine = ""
            ' Seven header columns, in the same order as the fields written below.
            sLine = "JobName,JobPath,JobStatus,JobType,RunFromDate,RunToDate,ProcessId"
            sw.WriteLine(sLine)

            If Not m_Jsc Is Nothing Then
                For Each js In m_Jsc
                    sLine = ""
                    ' Only name and path go through CsvField; the status, type, dates and process
                    ' id are written as they are.
                    sLine += (CsvField(js.JobName) & ",")
                    sLine += (CsvField(js.JobPath) & ",")
                    sLine += (js.JobStatus.ToString & ",")
                    ' A Batch type is exported as Sequence, and any other type as Job.
                    sLine += (IIf(js.JobType.ToString = "Batch", "Sequence", "Job") & ",")
                    ' Date and time are joined as in RebuildReports but written unparsed.
                    sLine += js.RunFromDate & " " & js.RunFromTime & ","
                    sLine += js.RunToDate & " " & js.RunToTime & ","
                    sLine += js.ProcessID.ToString
                    sw.WriteLine(sLine)
                Next
            End If
            ' Flushing and closing the writer before the stream makes sure all buffered text
            ' reaches the file.
            If sw IsNot Nothing Then
                sw.Flush()
                sw.Close()
                sw = Nothing
            End If

            If fs IsNot Nothing Then
                Try
                    ' An error on closing the stream is ignored so the export can still finish.
                    fs.Close()
                Catch ex As Exception

                End Try
                fs = Nothing
            End If

            Dim result As MsgBoxResult
            result = MsgBox("File exported.  Would you like to view the file?", MsgBoxStyle.YesNo, "Export Complete")
            If result = MsgBoxResult.Yes Then
                ' Starting a process with the file name opens the file with the program associated
                ' with its type.
                Dim proc As New System.Diagnostics.Process
                proc.StartInfo.FileName = sExportFile
                proc.Start()
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the text unchanged when it is Nothing or has no comma, quote, CR or LF. Otherwise it
    ''' doubles every quote and wraps the text in quotes, e.g. He said "hi", ok becomes "He said
    ''' ""hi"", ok".
    ''' </summary>
    Private Function CsvField(ByVal s As String) As String
        If s Is Nothing OrElse s.IndexOfAny(New Char() {","c, """"c, ControlChars.Cr, ControlChars.Lf}) < 0 Then
            Return s
        End If
        Return """" & s.Replace("""", """""") & """"
    End Function
End Class
