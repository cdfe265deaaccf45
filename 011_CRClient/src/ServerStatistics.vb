' A Windows form that shows statistics about the server and about this client machine. On load it
' sets up the process list and starts Timer1. The first tick turns the timer off and runs a single
' refresh, which the Refresh button can run again. Each refresh sends an ADMIN_GETSERVERINFO
' command over the stored connection through a modal send-and-wait form. If a system-info object
' comes back, it fills the labels, chart, server text box and process list. The client's own
' system information is read locally on every refresh, whether or not the server replied.
Imports System.Text
Public Class ServerStatistics
    Inherits System.Windows.Forms.Form
    Private m_Conn As PelreTo.PririRia.SmartConnection
    ''' <summary>
    ''' Wait time given to the send form for the server request; the later Reset call uses
    ''' Globals.ServerWaitTime instead.
    ''' </summary>
    Private m_ServerTimeout As Integer

    Public Sub New(ByVal conn As PelreTo.PririRia.SmartConnection, ByVal WaitTime As Integer)

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        m_Conn = conn
        m_ServerTimeout = WaitTime
    End Sub

    Private Sub ServerStatistics_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetupListView()
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Turning the timer off before refreshing makes it fire only once, so the first server
        ' request runs after Load has returned; later refreshes come only from the button.
        Timer1.Enabled = False
        RefreshStatistics()
    End Sub

    Private Sub SetupListView()
        lvProcesses.View = View.Details
        lvProcesses.LabelEdit = False
        lvProcesses.AllowColumnReorder = True
        lvProcesses.CheckBoxes = False
        lvProcesses.FullRowSelect = True
        ' Ascending sorting orders rows by item text, which is the process name column.
        lvProcesses.Sorting = Windows.Forms.SortOrder.Ascending
    End Sub

    Private Sub BuildListview(ByVal pc As CRManagement.CRManagementTools.CRProcessInfoCollection)
        Try
            ' Columns and rows are rebuilt from scratch on every call, so repeated refreshes do
            ' not pile up duplicate entries.
            lvProcesses.Clear()
            lvProcesses.Columns.Clear()

            'Build the columns
            Dim header As ColumnHeader
            header = New ColumnHeader
            header.Text = "Process Name"
            header.Width = 200
            header.TextAlign = HorizontalAlignment.Left
            lvProcesses.Columns.Add(header)

            header = New ColumnHeader
            header.Text = "Process ID"
            header.Width = 80
            header.TextAlign = HorizontalAlignment.Right
            lvProcesses.Columns.Add(header)

            header = New ColumnHeader
            header.Text = "CPU %"
            header.Width = 80
            header.TextAlign = HorizontalAlignment.Right
            lvProcesses.Columns.Add(header)

            header = New ColumnHeader
            header.Text = "Memory"
            header.Width = 100
            header.TextAlign = HorizontalAlignment.Right
            lvProcesses.Columns.Add(header)

            'Now build the items
            Dim lvItem As ListViewItem
            Dim procInfo As CRManagement.CRManagementTools.CRProcessInfo
            Dim recordCount As Integer = 0

            For Each procInfo In pc
                lvItem = New ListViewItem(procInfo.processName)
                ' Without this, the per-subitem colours passed below would be overridden by the
                ' item's own style.
                lvItem.UseItemStyleForSubItems = False
                ' Processes using more than zero CPU get blue sub-item text and idle ones get
                ' black. For example, 12 shows as a blue "12%" and 0 as a black "0%"; the name
                ' column keeps the default style.
                If procInfo.processCPUPercent > 0 Then
                    lvItem.SubItems.Add(procInfo.processID, Color.Blue, Color.White, lvProcesses.Font)
                    lvItem.SubItems.Add(procInfo.processCPUPercent & "%", Color.Blue, Color.White, lvProcesses.Font)
                    ' "###,##0" groups thousands and always shows at least one digit, so 1234567
                    ' becomes "1,234,567 k" and 0 becomes "0 k".
                    lvItem.SubItems.Add(Format(procInfo.processBytes, "###,##0") & " k", Color.Blue, Color.White, lvProcesses.Font)
                Else
                    lvItem.SubItems.Add(procInfo.processID, Color.Black, Color.White, lvProcesses.Font)
                    lvItem.SubItems.Add(procInfo.processCPUPercent & "%", Color.Black, Color.White, lvProcesses.Font)
                    lvItem.SubItems.Add(Format(procInfo.processBytes, "###,##0") & " k", Color.Black, Color.White, lvProcesses.Font)
                End If

                lvProcesses.Items.Add(lvItem)
                recordCount += 1
            Next
        Catch ex As Exception
            ' Any failure is shown in a message box, and the list keeps the rows added before the
            ' exception.
            MsgBox(ex.Message)
        Finally
        End Try
    End Sub

    Private Sub RefreshStatistics()
        Dim newLine As String = Environment.NewLine
        Dim strBuilder As StringBuilder = New StringBuilder()

        Dim sendForm As PelreTo.PririRia.CRSendAndWaitForm = New PelreTo.PririRia.CRSendAndWaitForm(m_Conn, m_ServerTimeout)

        Dim cpCommand As PelreTo.PririRia.CRProcessCommand = New PelreTo.PririRia.CRProcessCommand("ADMIN_GETSERVERINFO", PelreTo.PririRia.CRProcessCommand.CRCommandState.Unknown)
        cpCommand.ObjectToProcess = Nothing
        Dim sysInfo As CRManagement.CRManagementTools.CRSystemInfoObject = Nothing
        sendForm.SendObject = cpCommand
        ' The command goes out when the dialog opens, and ShowDialog blocks this method until the
        ' dialog closes.
        sendForm.SendOnShowDialog = True
        sendForm.ExpectedReturnCommand = "PROCESSGETSERVERINFO"
        sendForm.ShowDialog()

        ' sysInfo stays Nothing on a timeout, on a missing reply, or when the payload is not a
        ' CRSystemInfoObject. In those cases the server controls keep their previous contents.
        If Not sendForm.TimedOutFlag Then
            If Not sendForm.ReturnObject Is Nothing AndAlso TypeOf (sendForm.ReturnObject) Is PelreTo.PririRia.CRProcessCommand _
                                AndAlso TypeOf (CType(sendForm.ReturnObject, PelreTo.PririRia.CRProcessCommand).ObjectToProcess) Is CRManagement.CRManagementTools.CRSystemInfoObject Then
                sysInfo = CType(CType(sendForm.ReturnObject, PelreTo.PririRia.CRProcessCommand).ObjectToProcess, CRManagement.CRManagementTools.CRSystemInfoObject)
            End If
        End If

        ' The send form is reset, unhooked and disposed on every path, before any reply data is
        ' shown.
        sendForm.Reset(m_Conn, Globals.ServerWaitTime)
        sendForm.UnHookEvents()
        sendForm.Dispose()
        sendForm = Nothing

        If Not sysInfo Is Nothing Then
            lblServerDNSName.Text = sysInfo.DNSName
            lblServerIPAddress.Text = sysInfo.IPAddress

            ' The chart is bound directly to the server's process DataTable and redrawn by
            ' DataBind.
            ServerChart.Data.DataSource = sysInfo.ActiveProcessDataTable
            ServerChart.Data.DataBind()

            txtServerInfo.Text = sysInfo.SystemInformation

            BuildListview(sysInfo.ProcessInformation)
        End If

        ' Client data comes from a local management object, which is cleaned up right after its
        ' text is read.
        Dim clientInfo As CRManagement.CRManagementTools.CRManagementFunctions = New CRManagement.CRManagementTools.CRManagementFunctions()
        txtClientInfo.Text = clientInfo.SystemInfo
        clientInfo.Cleanup()
        clientInfo = Nothing
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        RefreshStatistics()
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
