Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Windows.Forms
Imports System.Data

Imports BeldeTia.LorsaBex

''' <summary>
''' Main window of the job control tool. One VISServer object is kept for the form's lifetime, and
''' one read-only grid shows the jobs, log or statistics table.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private VIS As VISServer

    ''' <summary>
    ''' VIS is created here, so it is Nothing only after Form1_Closing clears it; the IsNothing
    ''' checks elsewhere cover that case.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Create a new instance of VISServer
        ' Server name, UserName and Password can all be setup before trying to connect to the server
        ' You must use the Connect() method of VISServer before anything will work
        VIS = New VISServer
    End Sub

    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        ' The properties are set from the text boxes, and the same text box values are passed to
        ' Connect below, so both stay in step.
        VIS.ServerName = txtServer.Text
        VIS.UserName = txtUsername.Text
        VIS.Password = txtPassword.Text

        Dim ConnectionTest As VISServer.ConnectionInfo

        Try
            ' Call Connect method on VIS server object ( MUST DO IMMEDIATLY AFTER CREATING VISSERVER OBJECT)
            ' The below method can be used instead by passing in the servername, username, and password like below
            ConnectionTest = VIS.Connect(txtServer.Text, "7570", txtUsername.Text, txtPassword.Text)

            If ConnectionTest = VISServer.ConnectionInfo.OK Then
                lblStatus.Text = "Connected"
                FillApplicationDomainsList()
            Else
                ' Any ConnectionInfo value not listed here shows no message and leaves the status
                ' label as it was.
                Select Case ConnectionTest
                    Case VISServer.ConnectionInfo.InvalidUserPassword
                        MsgBox("Invalid Username or Password", MsgBoxStyle.OkOnly, "Error")
                    Case VISServer.ConnectionInfo.ServerDownOrBad
                        MsgBox("ZENTAVIO Server is not running or an invalid server name was given", MsgBoxStyle.OkOnly, "Error")
                    Case VISServer.ConnectionInfo.UnableToObtainAppDomains
                        MsgBox("Connection OK, but was unable to obtain a list of Application Domains", MsgBoxStyle.OkOnly, "Error")
                End Select
            End If
        Catch ex As Exception
            ' Exceptions raised while connecting are only shown to the user; the domain list and
            ' grid are not touched.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDisconnect.Click
        If IsNothing(VIS) Then
            MsgBox("Not Connected...")
            lblStatus.Text = "Disconnected"
            Exit Sub
        End If
        If VIS.IsConnected = False Then
            MsgBox("Not Connected...")
            lblStatus.Text = "Disconnected"
            Exit Sub
        End If
        ' VIS is kept after Close, so Connect can reuse the same object. The domain list and grid
        ' keep their last contents.
        VIS.Close()
        lblStatus.Text = "Disconnected"
    End Sub

    Private Sub FillApplicationDomainsList()
        If IsNothing(VIS) = False Then
            Dim ADColl As ApplicationDomainCollection = VIS.GetAppDomains
            Dim CurDomain As ApplicationDomain

            If IsNothing(ADColl) = False Then
                ' Clear ComboBox
                cboAppDomains.Items.Clear()

                ' Loop through Collection adding to ComboBox List
                For Each CurDomain In ADColl
                    ' The combo holds domain names as plain strings, so the selected item is
                    ' passed straight to the server calls as the domain name.
                    cboAppDomains.Items.Add(CurDomain.ApplicationDomainName)
                Next

                ' Select the First AppDomain Name
                If cboAppDomains.Items.Count > 0 Then
                    cboAppDomains.SelectedIndex = 0
                    ' Loads the jobs of the first domain at once, so the grid is filled right
                    ' after connecting.
                    FillJobsGrid(cboAppDomains.Items(0))
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid with a Jobs table. If VIS is Nothing or the server returns no collection,
    ''' the grid shows the column headers and no rows.
    ''' </summary>
    Public Sub FillJobsGrid(ByVal AppDomain As String)
        grdViewer.DataSource = Nothing  ' Set Datasource to Nothing so the Grid cleans/resets itself
        ' Create new datatable object
        Dim DT As DataTable = New DataTable("Jobs")
        ' Columns created without a type hold strings, so ProcessID and the dates are shown as
        ' text.
        DT.Columns.Add(New DataColumn("JobPath"))
        DT.Columns.Add(New DataColumn("JobName"))
        DT.Columns.Add(New DataColumn("Status"))
        DT.Columns.Add(New DataColumn("RunFrom"))
        DT.Columns.Add(New DataColumn("RunTo"))
        DT.Columns.Add(New DataColumn("ProcessID"))

        If IsNothing(VIS) = False Then
            Dim JobColl As JobStatusCollection = VIS.GetJobs(AppDomain)
            ' Create new Datarow and then add the Jobsdata to it and add to the Datatable

            Dim DR As DataRow
            Dim CurJob As JobStatus

            If IsNothing(JobColl) = False Then
                ' Loop through Collection adding rows to the DataTable
                For Each CurJob In JobColl
                    'Create a New Row in the DataTable
                    DR = DT.NewRow
                    DR("JobPath") = CurJob.JobPath
                    DR("JobName") = CurJob.JobName
                    DR("Status") = CurJob.JobStatus.ToString
                    DR("RunFrom") = CurJob.RunFromDateTime.ToString
                    DR("RunTo") = CurJob.RunToDateTime.ToString
                    DR("ProcessID") = CurJob.ProcessID
                    DT.Rows.Add(DR)
                Next
            End If
        End If


        ' Set the Datatable to the Datasource of the Datagrid
        grdViewer.DataSource = DT

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The connection is closed only when one is open. VIS is then set to Nothing, so any handler
    ''' that runs later skips its work.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If IsNothing(VIS) Then
            lblStatus.Text = "Disconnected"
            Exit Sub
        End If
        If VIS.IsConnected = False Then
            lblStatus.Text = "Disconnected"
            Exit Sub
        End If
        VIS.Close()
        VIS = Nothing
        lblStatus.Text = "Disconnected"
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' SelectedIndex is -1 while the list is empty, for example before connecting.
        If cboAppDomains.SelectedIndex < 0 Then Exit Sub
        FillJobsGrid(cboAppDomains.Items(cboAppDomains.SelectedIndex))
    End Sub

    Private Sub btnRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRun.Click
        If IsNothing(VIS) = False Then
            Dim CurRow As Integer = grdViewer.CurrentRowIndex
            ' The grid has sorting turned off, so CurrentRowIndex matches the row index in the
            ' bound DataTable.
            If CurRow < 0 OrElse grdViewer.DataSource Is Nothing OrElse cboAppDomains.SelectedIndex < 0 Then Exit Sub
            ' Set Job Name by getting the value of the cell in the grid, the column name below
            ' matches the Column names set up in the FillJobsGrid procedure
            Dim DR As DataRow = CType(grdViewer.DataSource, DataTable).Rows(CurRow)
            ' The Jobs, Log and Statistics tables all have a JobName column, so this works
            ' whichever table is shown. Renaming it in one table breaks every action button while
            ' that table is displayed.
            Dim JobName As String = DR("JobName")
            VIS.RunJob(JobName, cboAppDomains.Items(cboAppDomains.SelectedIndex))
        End If
    End Sub

    Private Sub btnStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStop.Click
        If IsNothing(VIS) = False Then
            Dim CurRow As Integer = grdViewer.CurrentRowIndex
            If CurRow < 0 OrElse grdViewer.DataSource Is Nothing OrElse cboAppDomains.SelectedIndex < 0 Then Exit Sub
            ' Set Job Name by getting the value of the cell in the grid, the column name below
            ' matches the Column names set up in the FillJobsGrid procedure
            Dim DR As DataRow = CType(grdViewer.DataSource, DataTable).Rows(CurRow)
            Dim JobName As String = DR("JobName")
            VIS.StopJob(JobName, cboAppDomains.Items(cboAppDomains.SelectedIndex))
        End If
    End Sub

    Private Sub btnReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReset.Click
        If IsNothing(VIS) = False Then
            Dim CurRow As Integer = grdViewer.CurrentRowIndex
            If CurRow < 0 OrElse grdViewer.DataSource Is Nothing OrElse cboAppDomains.SelectedIndex < 0 Then Exit Sub
            ' Set Job Name by getting the value of the cell in the grid, the column name below
            ' matches the Column names set up in the FillJobsGrid procedure
            Dim DR As DataRow = CType(grdViewer.DataSource, DataTable).Rows(CurRow)
            Dim JobName As String = DR("JobName")
            VIS.ResetJob(JobName, cboAppDomains.Items(cboAppDomains.SelectedIndex))
        End If
    End Sub

    Private Sub btnViewLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewLog.Click
        If IsNothing(VIS) = False Then
            Dim CurRow As Integer = grdViewer.CurrentRowIndex
            If CurRow < 0 OrElse grdViewer.DataSource Is Nothing OrElse cboAppDomains.SelectedIndex < 0 Then Exit Sub
            ' Set Job Name by getting the value of the cell in the grid, the column name below
            ' matches the Column names set up in the FillJobsGrid procedure
            Dim DR As DataRow = CType(grdViewer.DataSource, DataTable).Rows(CurRow)
            Dim JobName As String = DR("JobName")
            ' FillLogGrid replaces the jobs table in the grid. View Jobs must be pressed to list
            ' the jobs again.
            Dim LogEventColl As LogEventCollection = VIS.GetJobLogEvents(JobName, cboAppDomains.Items(cboAppDomains.SelectedIndex))
            FillLogGrid(LogEventColl)

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid with a Log table. When LogEvents is Nothing, the table is bound with no
    ''' rows.
    ''' </summary>
    Public Sub FillLogGrid(ByVal LogEvents As LogEventCollection)
        grdViewer.DataSource = Nothing  ' Set Datasource to Nothing so the Grid cleans/resets itself
        ' Create new datatable object
        Dim DT As DataTable = New DataTable("Log")
        DT.Columns.Add(New DataColumn("ID"))
        DT.Columns.Add(New DataColumn("Type"))
        DT.Columns.Add(New DataColumn("JobName"))
        DT.Columns.Add(New DataColumn("DateTime"))
        DT.Columns.Add(New DataColumn("Message"))

        ' Create new Datarow and then add the log data to it and add to the Datatable

        Dim DR As DataRow
        Dim CurLogEvent As LogEvent

        If IsNothing(LogEvents) = False Then
            ' Loop through Collection adding rows to the DataTable
            For Each CurLogEvent In LogEvents
                'Create a New Row in the DataTable
                DR = DT.NewRow
                DR("ID") = CurLogEvent.LogEventID
                DR("Type") = CurLogEvent.LogEventType.ToString
                DR("JobName") = CurLogEvent.LogEventJobName
                DR("DateTime") = CurLogEvent.LogEventDateTime.ToString
                DR("Message") = CurLogEvent.LogEventMessage
                DT.Rows.Add(DR)
            Next
        End If

        ' Set the Datatable to the Datasource of the Datagrid
        grdViewer.DataSource = DT
    End Sub

    Private Sub btnViewStatistics_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewStatistics.Click
        If IsNothing(VIS) = False Then
            Dim CurRow As Integer = grdViewer.CurrentRowIndex
            If CurRow < 0 OrElse grdViewer.DataSource Is Nothing OrElse cboAppDomains.SelectedIndex < 0 Then Exit Sub
            ' Set Job Name by getting the value of the cell in the grid, the column name below
            ' matches the Column names set up in the FillJobsGrid procedure
            Dim DR As DataRow = CType(grdViewer.DataSource, DataTable).Rows(CurRow)
            Dim JobName As String = DR("JobName")
            ' The statistics replace whatever table the grid showed. The JobName column they
            ' contain keeps Run, Stop and Reset working on the selected row.
            Dim StatsColl As JobStatisticsCollection = VIS.GetJobStatistics(JobName, cboAppDomains.Items(cboAppDomains.SelectedIndex))
            FillStatisticsGrid(StatsColl)

        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid with a Statistics table. When Stats is Nothing, the table is bound with no
    ''' rows.
    ''' </summary>
    Public Sub FillStatisticsGrid(ByVal Stats As JobStatisticsCollection)
        grdViewer.DataSource = Nothing  ' Set Datasource to Nothing so the Grid cleans/resets itself
        ' Create new datatable object
        Dim DT As DataTable = New DataTable("Statistics")
        DT.Columns.Add(New DataColumn("JobName"))
        DT.Columns.Add(New DataColumn("ObjectName"))
        DT.Columns.Add(New DataColumn("Status"))
        DT.Columns.Add(New DataColumn("RecordCount"))
        DT.Columns.Add(New DataColumn("RecordsPerSecond"))

        ' Create new Datarow and then add the statistics data to it and add to the Datatable

        Dim DR As DataRow
        Dim CurJobStat As JobStatistics

        If IsNothing(Stats) = False Then
            ' Loop through Collection adding rows to the DataTable
            For Each CurJobStat In Stats
                'Create a New Row in the DataTable
                DR = DT.NewRow
                DR("JobName") = CurJobStat.JobName
                DR("ObjectName") = CurJobStat.ObjectName
                DR("Status") = CurJobStat.ObjectStatus.ToString
                DR("RecordCount") = CurJobStat.RecordCount
                DR("RecordsPerSecond") = CurJobStat.RecordsPerSecond
                DT.Rows.Add(DR)
            Next
        End If

        ' Set the Datatable to the Datasource of the Datagrid
        grdViewer.DataSource = DT

    End Sub
End Class
