' Shows a scheduling dialog for one job by hosting a SchedulerInterface control, and reports the
' user's choice back through read-only properties. The caller passes the job details and an
' optional existing schedule, shows the form, and then reads Status, UnscheduleFlag and
' SchedulerObject after it closes. Load creates and fills the control, and the buttons read from
' it and close the form.
Namespace BlueSkyScheduler
Public Class SchedulerForm
    Dim m_JobName As String
    Dim m_JobPath As String
    Dim m_SchedulerPath As String
    Dim m_ScheduledBy As String
    Dim m_Status As Boolean = False
    Dim m_WebServiceURL As String
    Dim m_AppSeparator As String
    Dim m_BlueSkyHome As String
    ''' <summary>
    ''' Holds the caller's existing schedule on entry. OK replaces it with a newly built object,
    ''' which callers read back through SchedulerObject.
    ''' </summary>
    Dim m_SchedulerObject As BSSchedulerObject
    Dim m_UnscheduledFlag As Boolean
    Dim SchedulerInterface As SchedulerInterface

    Public Sub New(ByVal JobName As String, ByVal JobPath As String, ByVal ScheduledBy As String, ByVal SchedulerObject As BSSchedulerObject)
        InitializeComponent()
        m_JobName = JobName
        m_JobPath = JobPath
        m_ScheduledBy = ScheduledBy
        m_SchedulerObject = SchedulerObject
        m_UnscheduledFlag = False
    End Sub

    Private Sub SchedulerForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ES As NorteVo.LanreVex.LanreVexWebServices = Nothing

        ' The control is only created here, so SchedulerInterface stays Nothing until the form
        ' loads. With no existing schedule the control gets Nothing and LoadSchedule is skipped,
        ' which leaves the control's own defaults.
        If Not m_SchedulerObject Is Nothing Then
            SchedulerInterface = New NorteVo.BlueSkyScheduler.SchedulerInterface(m_SchedulerObject.SchedulerObj)
        Else
            SchedulerInterface = New NorteVo.BlueSkyScheduler.SchedulerInterface(Nothing)
        End If
        SchedulerInterface.Dock = Windows.Forms.DockStyle.Fill
        SchedulerInterface.JobName = m_JobName
        SchedulerInterface.JobPath = m_JobPath
        SchedulerInterface.ScheduledBy = m_ScheduledBy
        Me.SchedulerInterfacePlaceholder.Controls.Add(SchedulerInterface)
        SchedulerInterface.SetTopLabelText("")

        If Not m_SchedulerObject Is Nothing Then
            SchedulerInterface.LoadSchedule(m_SchedulerObject.SchedulerObj)
        End If

    End Sub

    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Public Property SchedulerObject() As BSSchedulerObject
        Get
            Return m_SchedulerObject
        End Get
        Set(ByVal value As BSSchedulerObject)
            m_SchedulerObject = value
        End Set
    End Property

    Public ReadOnly Property UnscheduleFlag() As Boolean
        Get
            Return m_UnscheduledFlag
        End Get
    End Property

    ''' <summary>
    ''' A new object is built on every click, even when validation then fails. In that case the form
    ''' stays open with Status still False, but SchedulerObject already refers to the rejected
    ''' object.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_SchedulerObject = New BSSchedulerObject
        m_SchedulerObject.JobName = m_JobName
        m_SchedulerObject.SchedulerPath = m_SchedulerPath
        m_SchedulerObject.SchedulerObj = SchedulerInterface.BuildSchedulerObject
        If Not SchedulerInterface.ValidateScheduler(m_SchedulerObject.SchedulerObj) Then
            Exit Sub
        End If
        m_Status = True
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Removing the schedule also sets Status to True, so callers must check UnscheduleFlag to tell
    ''' a removal apart from a saved schedule.
    ''' </summary>
    Private Sub btnUnSchedule_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnSchedule.Click
        If Globals.bsMessageBox("Remove scheduler entries for this job?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Unschedule") = bsMsgBox.ReturnValues.Yes Then
            SchedulerInterface.ClearSchedulerInterface()
            m_UnscheduledFlag = True
            m_Status = True
            Me.Close()
        End If
    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        Try
            SchedulerInterface.BuildStringSchedule()
        Catch ex As Exception

        End Try

    End Sub
End Class
End Namespace
