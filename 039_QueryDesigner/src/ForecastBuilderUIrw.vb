' A progress form that runs one forecast job on the BackgroundWorker bw and reports on it. When
' StartOnLoad is set, Load enables Timer1, whose tick calls Start; Start gathers runtime
' parameters and launches bw. bw_DoWork drives a ForecastGeneratorRw through stages chosen by the
' run type and sends GenerationState messages, which bw_ProgressChanged applies to the two
' progress bars and the status label. When the work completes, the form either closes itself
' (AutoClose) or plays a short logo animation on a System.Timers.Timer. m_Log is written from both
' threads under m_LogLock and can be viewed through the log link.
Imports DevExpress.Utils
Imports DevExpress.XtraCharts

Public Class ForecastBuilderUIrw
    Inherits DevExpress.XtraEditors.XtraForm

    Private Const WindowTitle As String = "Forecast Generation "

    Private m_RunType As ForecastGlobals.RunTypes

    Private m_Definition As ForecastDefinition
    Private m_ForecastDbConnectionObject As DBInstance.DatabaseClasses.ConnectionObject
    Private m_Log As String
    Private nl As String = vbNewLine
    ''' <summary>
    ''' Set when the user cancels the parameter prompt in Start, or presses Stop. While it is True,
    ''' DoWork returns before doing anything and UpdateStatus drops every message.
    ''' </summary>
    Private m_CancelFlag As Boolean
    Private m_Timer As System.Timers.Timer
    ''' <summary>
    ''' Counts logo animation ticks and is never reset, so a second call to DoFinalLogoYAYSequence
    ''' stops on its first tick.
    ''' </summary>
    Private m_Counter As Integer = 0
    Private m_AutoClose As Boolean
    Private m_RuntimeParameters As BSParametersCollection
    Private m_StartOnLoad As Boolean
    ''' <summary>
    ''' Used only by the ReGenerate run type; the first constructor leaves it Nothing.
    ''' </summary>
    Private m_ReGenerateWHEREClause As String
    ''' <summary>
    ''' Guards m_Log, which is appended from the worker thread in DoWork's Finally and from the UI
    ''' thread in UpdateStatus.
    ''' </summary>
    Private ReadOnly m_LogLock As New Object

    ''' <summary>
    ''' Raised by btnClose_Click just before the form closes, passing the definition and this form.
    ''' </summary>
    Event RefreshInterfaceEvent(ByVal Def As ForecastDefinition, ByVal FromForm As Object)
    '-------------------------------------------------------------------------------------------------------
    Public Sub New(ByVal Definition As ForecastDefinition, ByVal ForecastDbConnObj As DBInstance.DatabaseClasses.ConnectionObject, ByVal RunType As ForecastGlobals.RunTypes)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.m_Definition = Definition
        Me.m_ForecastDbConnectionObject = ForecastDbConnObj
        Me.m_Log = ""
        Me.m_CancelFlag = 0
        m_RunType = RunType
        m_ReGenerateWHEREClause = Nothing
        m_StartOnLoad = False
        m_AutoClose = False
    End Sub

    ''' <summary>
    ''' Same as the first constructor but also stores the WHERE clause for a ReGenerate run;
    ''' m_AutoClose keeps its default of False.
    ''' </summary>
    Public Sub New(ByVal Definition As ForecastDefinition, _
    ByVal ForecastDbConnObj As DBInstance.DatabaseClasses.ConnectionObject, _
    ByVal RunType As ForecastGlobals.RunTypes, _
    ByVal ReGenerateWHEREClause As String)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.m_Definition = Definition
        Me.m_ForecastDbConnectionObject = ForecastDbConnObj
        Me.m_Log = ""
        Me.m_CancelFlag = 0
        m_RunType = RunType
        m_ReGenerateWHEREClause = ReGenerateWHEREClause
        m_StartOnLoad = False
    End Sub

    Private Sub ForecastBuilderUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblForecastName.Text = System.IO.Path.GetFileNameWithoutExtension(m_Definition.CurrentFileName)
        lblStatus.Text = ""
        Me.pgCurrent.EditValue = 0
        Me.pgTotal.EditValue = 0

        lblStatus.Text = "Starting..."

        ' Routing the start through Timer1 lets Load return first, so Start runs from a later
        ' tick.
        If m_StartOnLoad Then
            lblStatus.Text = "Starting..."
            Me.Timer1.Enabled = True
        End If

    End Sub

    '-------------------------------------------------------------------------------------------------------
    Public Sub Cleanup()

    End Sub
    '-------------------------------------------------------------------------------------------------------
    Public ReadOnly Property CancelFlag() As Boolean
        Get
            Return (m_CancelFlag)
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------
    Public Property StartOnLoad() As Boolean
        Get
            Return (Me.m_StartOnLoad)
        End Get
        Set(ByVal Value As Boolean)
            Me.m_StartOnLoad = Value
        End Set
    End Property
    '-------------------------------------------------------------------------------------------------------
    Public Property AutoClose() As Boolean
        Get
            Return (Me.m_AutoClose)
        End Get
        Set(ByVal Value As Boolean)
            m_AutoClose = Value
        End Set
    End Property
    '-------------------------------------------------------------------------------------------------------
    Public ReadOnly Property RunType() As ForecastGlobals.RunTypes
        Get
            Return (m_RunType)
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------
    Public Sub Start()

        ' Start treats this as a cancellation only when no runtime parameters came back.
        Dim CancelOperation As Boolean = False

        'load the runtime user parameters
        If Not m_Definition Is Nothing Then
            If m_Definition.Dataset Is Nothing = False Then
                If m_Definition.Dataset.Parameters Is Nothing = False Then

                    ' The scope passed depends on the connection type; any other connection type
                    ' leaves m_RuntimeParameters as it was.
                    If m_Definition.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.BlueSkyEnterprise Then
                        m_RuntimeParameters = m_Definition.Dataset.GetRuntimeParameters(Globals.Scopes.Enterprise, m_Definition.WebServiceURL, m_Definition.UserId, m_Definition.UserName, CancelOperation)
                    End If

                    If m_Definition.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.LocalDataSource Then
                        m_RuntimeParameters = m_Definition.Dataset.GetRuntimeParameters(Globals.Scopes.Local, m_Definition.WebServiceURL, m_Definition.UserId, m_Definition.UserName, CancelOperation)
                    End If

                End If
            End If
        End If

        If m_RuntimeParameters Is Nothing And CancelOperation = True Then
            'cancelled by the user
            Me.m_CancelFlag = True
        End If

        ' The worker starts even after a cancel; DoWork then returns at once and
        ' RunWorkerCompleted reports the cancel.
        Me.bw.RunWorkerAsync()

    End Sub
    '-------------------------------------------------------------------------------------------------------
    Private Sub bw_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bw.DoWork
        'put this process on a separate thread
        Dim FoGe As ForecastGeneratorRw = Nothing
        Dim LastForecastDateFieldCollection As DataColumn() = Nothing
        Dim ReportError As String = ""
        Dim RecCount As Integer = 0
        Dim eol As String = vbNewLine
        Dim SourceTableFieldCollection As DataColumn() = Nothing
        Dim LastForecastDateTableFieldCollection As DataColumn() = Nothing
        Dim LastForecastDateKeyCollection As DataColumn() = Nothing

        Try

            If m_CancelFlag Then Return

            ' ReportProgress's own percent is always 0 here; the bars are driven only by the
            ' GenerationState values.
            bw.ReportProgress(0, New GenerationState("Initializing the system...", 20, 10))

            'create a new generator
            FoGe = New ForecastGeneratorRw(m_Definition, Me.m_ForecastDbConnectionObject, m_Definition.UserName)

            ' A Nothing field becomes "" so Trim cannot fail. A blank value is rejected, and so is
            ' "NONE" in any case, e.g. " none " trims to "none" and upper-cases to "NONE". The
            ' exception reaches RunWorkerCompleted as e.Error.
            If Me.m_Definition.SalesUnitsField Is Nothing Then Me.m_Definition.SalesUnitsField = ""
            If Me.m_Definition.SalesUnitsField.Trim = "" Or Me.m_Definition.SalesUnitsField.Trim.ToUpper = "NONE" Then
                Throw New System.Exception("The Sales Units field has not been specified in the Forecast Wizard.  This is a required field.  Please enter this information and try again")
            End If

            ' These three rebuilds run for every run type, before the run type is examined.
            FoGe.RebuildModelsTable(False)
            FoGe.RebuildModelLogTable(False)
            FoGe.RebuildEventTypesTable(False)

            ' Only Generate, HistoryOnly and ReGenerate do work past the table rebuilds above. Any
            ' other run type ends after them.
            If m_RunType = ForecastGlobals.RunTypes.Generate Then
                'start generating
                FoGe.Log = "Started: " & Now.ToShortDateString & " " & Now.ToShortTimeString & eol & eol

                'create the forecast table
                bw.ReportProgress(0, New GenerationState("Building Data Models...", 30, 10))
                FoGe.RebuildForecastTable(False)
                ' Cancellation is checked only between stages. A Return here still runs the
                ' Finally block, so the log gets its end stamp.
                If bw.CancellationPending Then Return

                'load source data
                bw.ReportProgress(0, New GenerationState("Loading Source Data...", 0, 30))
                FoGe.LoadHistory(Me.bw, m_RuntimeParameters)
                If bw.CancellationPending Then Return

                'generate
                FoGe.GenerateForecast(Me.bw, ForecastGlobals.RunTypes.Generate, "", Date.MinValue)

            End If

            ' Runs the same first two stages as Generate but never calls GenerateForecast.
            If m_RunType = ForecastGlobals.RunTypes.HistoryOnly Then

                'start generating
                FoGe.Log = "Started: " & Now.ToShortDateString & " " & Now.ToShortTimeString & eol & eol

                'create the forecast table
                bw.ReportProgress(0, New GenerationState("Building Data Models...", 30, 10))
                FoGe.RebuildForecastTable(False)
                If bw.CancellationPending Then Return

                'load source data
                bw.ReportProgress(0, New GenerationState("Loading Source Data...", 0, 30))
                FoGe.LoadHistory(Me.bw, m_RuntimeParameters)
                If bw.CancellationPending Then Return

            End If

            ' Skips the forecast table rebuild and the history load, and passes the stored WHERE
            ' clause to GenerateForecast.
            If m_RunType = ForecastGlobals.RunTypes.ReGenerate Then
                FoGe.Log = "Started: " & Now.ToShortDateString & " " & Now.ToShortTimeString & eol & eol
                FoGe.GenerateForecast(Me.bw, ForecastGlobals.RunTypes.ReGenerate, m_ReGenerateWHEREClause, Date.MinValue)
            End If

        Catch exn As NullReferenceException
            ' The rethrown plain Exception keeps only the message, so RunWorkerCompleted sees an
            ' Exception without the caught exception's stack trace.
            Throw New Exception(exn.Message)
        Catch Ex As Exception
            Throw (Ex)
        Finally
            ' Runs after success, error or an early Return. It stamps the end time, copies the
            ' generator log into m_Log under the lock, then calls CleanUp.
            If FoGe Is Nothing = False Then
                SyncLock m_LogLock
                    FoGe.Log = FoGe.Log & eol & eol & "Ended: " & Now.ToShortDateString & " " & Now.ToShortTimeString & eol
                    m_Log = FoGe.Log
                End SyncLock
                FoGe.CleanUp()
                FoGe = Nothing
            End If
        End Try

    End Sub

    '-------------------------------------------------------------------------------------------------------
    Private Sub bw_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bw.ProgressChanged
        Try
            Dim Msg As GenerationState = CType(e.UserState, GenerationState)
            ' A negative value leaves that bar unchanged, so a message can move just one bar.
            If Msg.CurrentPercent >= 0 Then Me.pgCurrent.EditValue = Msg.CurrentPercent
            If Msg.TotalPercent >= 0 Then Me.pgTotal.EditValue = Msg.TotalPercent
            ' If UserState is not a GenerationState, CType throws and the update is silently
            ' dropped by the empty Catch.
            UpdateStatus(Msg.Message)
        Catch Ex As Exception

        End Try
    End Sub
    '-------------------------------------------------------------------------------------------------------
    Private Sub bw_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bw.RunWorkerCompleted
        Dim nl As String = vbNewLine
        Dim MsgText As String = ""
        Dim ec As EventArgs = Nothing

        If m_CancelFlag Then
            ' The flag must be cleared before UpdateStatus, which returns early while it is set
            ' and would otherwise suppress this message.
            m_CancelFlag = False
            Me.btnClose.Text = "Close"
            UpdateStatus("Cancel complete, the process has stopped!")
        Else

            If Me.m_AutoClose Then
                ' In auto-close mode the button is hidden so it cannot be pressed while the form
                ' closes itself.
                Me.btnClose.Visible = False
                Application.DoEvents()
            End If

            If e.Error Is Nothing Then
                Me.pgCurrent.EditValue = 100
                Me.pgTotal.EditValue = 100
                Me.btnClose.Text = "Close"
                Select Case m_RunType
                    Case ForecastGlobals.RunTypes.Generate
                        UpdateStatus("Done!  The Forecast has been generated...")
                    Case ForecastGlobals.RunTypes.HistoryOnly
                        UpdateStatus("Done!  Sales data has been updated...")
                    Case ForecastGlobals.RunTypes.ReGenerate
                        UpdateStatus("Done!  The Forecast has been re-generated...")
                End Select
                If Me.m_AutoClose Then
                    ' The button text was just set to "Close", so this call takes the close
                    ' branch: it raises RefreshInterfaceEvent and closes the form.
                    btnClose_Click(sender, ec)
                Else
                    DoFinalLogoYAYSequence()
                End If
            Else
                ' On error both bars drop to 0 and the message shows in the status label; there is
                ' no auto-close and no logo animation.
                Me.pgCurrent.EditValue = 0
                Me.pgTotal.EditValue = 0
                Me.btnClose.Text = "Close"
                UpdateStatus("ERROR: " & e.Error.Message)
            End If

        End If

    End Sub

    Delegate Sub LogoTopDelegate(ByVal TopY As Integer)
    ''' <summary>
    ''' Called from the System.Timers.Timer, which fires off the UI thread, so the change is
    ''' marshalled through Invoke before Logo is touched.
    ''' </summary>
    Public Sub LogoTop(ByVal TopY As Integer)
        If Me.InvokeRequired Then
            Dim d As New LogoTopDelegate(AddressOf LogoTop)
            Me.Invoke(d, New Object() {TopY})
        Else
            Me.Logo.Top = TopY
            Application.DoEvents()
        End If
    End Sub

    Public Sub DoFinalLogoYAYSequence()
        Try
            ' A 75 ms interval; the handler is attached while the timer is disabled and only then
            ' enabled.
            m_Timer = New System.Timers.Timer(75)
            m_Timer.Enabled = False
            AddHandler m_Timer.Elapsed, AddressOf Timer1_Tick
            m_Timer.Enabled = True
        Catch Ex As Exception
            If m_Timer IsNot Nothing Then m_Timer.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' Handles Elapsed and differs from the Timer1.Tick handler only by its ElapsedEventArgs
    ''' parameter. Ticks 1 to 5 move the logo up 1 px each, 6 to 10 down, 11 to 15 up and 16 to 20
    ''' down, ending where it began after about 1.5 s (20 × 75 ms). Tick 21 stops the timer.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Try
            m_Counter += 1
            If m_Counter <= 5 Then LogoTop(Logo.Top - 1)
            If m_Counter > 5 And m_Counter <= 10 Then LogoTop(Logo.Top + 1)
            If m_Counter > 10 And m_Counter <= 15 Then LogoTop(Logo.Top - 1)
            If m_Counter > 15 And m_Counter <= 20 Then LogoTop(Logo.Top + 1)
            If m_Counter > 20 Then m_Timer.Enabled = False
        Catch Ex As Exception
            m_Timer.Enabled = False
        End Try
    End Sub


    ''' <summary>
    ''' Records the message in m_Log and puts the total bar value in the title, e.g. "[100%] -
    ''' Forecast Generation ".
    ''' </summary>
    Private Sub UpdateStatus(ByVal msg As String)
        If m_CancelFlag Then Return
        lblStatus.Text = msg
        SyncLock m_LogLock
            m_Log = m_Log & msg & nl
        End SyncLock
        Me.Text = "[" & Me.pgTotal.EditValue.ToString & "%] - Forecast Generation "
        Application.DoEvents()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' The button's text decides its role: "Stop!" means a run is in progress and cancels it;
        ' any other text closes the form.
        If btnClose.Text = "Stop!" Then
            'cancel
            Me.m_CancelFlag = True
            lblStatus.Text = "Cancel submitted... please wait"
            Application.DoEvents()
            ' The worker notices this only where it checks CancellationPending; RunWorkerCompleted
            ' then sees m_CancelFlag and reports the cancel.
            bw.CancelAsync()
        Else

            RaiseEvent RefreshInterfaceEvent(m_Definition, Me)

            Me.Close()

        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Timer1 is disabled first so Start runs only once.
        Me.Timer1.Enabled = False
        Application.DoEvents()
        Me.Start()
    End Sub

    Private Sub llShowLastLog_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llShowLastLog.LinkClicked
        Dim tv As BrasaZa.TextViewer
        Try
            tv = New BrasaZa.TextViewer()
            tv.Text = "Log"
            ' Shows m_Log as it stands now; exceptions are swallowed, and the viewer is disposed
            ' in Finally either way.
            tv.SetText(Me.m_Log)
            tv.ShowDialog()

        Catch ex As Exception

        Finally
            If tv IsNot Nothing Then tv.Dispose()
            tv = Nothing
        End Try
    End Sub
End Class
