' Dialog that lets a user pick a forecast model and its settings, either for the forecasts matched
' by a WHERE filter or for a whole forecast definition. Initialize must run before the form loads:
' it stores the inputs and creates the ForecastGenerator that Load uses to get the current
' settings into the m_ fields. Load turns those fields into a model object and a combo selection,
' then shows the matching settings editor in the panel. On OK the editor's values go back into the
' fields and the model, and with a non-empty filter they are saved through the generator. Callers
' read Status, Model and the typed properties afterwards.
Imports DevExpress.Skins
Imports NorteVo

Public Class ForecastModelSelection

    ''' <summary>
    ''' SingleForecast looks up current settings through the WHERE filter. MultipleForecasts reads
    ''' them from the definition and also routes the generator's progress reports to the progress
    ''' bar and status label.
    ''' </summary>
    Public Enum Scope As Integer
        SingleForecast = 0
        MultipleForecasts = 1
    End Enum

    Private m_Model As Object
    ''' <summary>
    ''' Becomes True only when the OK handler reaches its end. Cancel and each Initialize set it
    ''' back to False.
    ''' </summary>
    Private m_Status As Boolean
    ''' <summary>
    ''' While True, combo selection changes do not rebuild the settings panel. Load clears it in its
    ''' Finally block.
    ''' </summary>
    Private m_IsLoading As Boolean
    Private m_Definition As ForecastDefinition
    Private m_ConnectionObject As DBInstance.DatabaseClasses.ConnectionObject
    ''' <summary>
    ''' Filter text passed to the generator. When it is Nothing or blank, OK applies the choice in
    ''' memory and nothing is saved.
    ''' </summary>
    Private m_WHERE As String
    ''' <summary>
    ''' Generator owned by this form. Initialize creates it and Cleanup unhooks and releases it.
    ''' </summary>
    Private fgen As ForecastGenerator
    Private m_UsageScope As Scope
    Private m_HistoryRecordId As Integer
    Private m_SkinColor As Color

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_IsLoading = True
        m_Status = False
        m_Model = Nothing
        m_Definition = Nothing
        m_ConnectionObject = Nothing
        m_WHERE = Nothing
        m_UsageScope = Scope.SingleForecast
        lblStatus.Text = ""

    End Sub

    Public Sub Initialize(ByVal Definition As ForecastDefinition, _
                          ByVal ConnObj As DBInstance.DatabaseClasses.ConnectionObject, _
                          ByVal WHEREClause As String, _
                          ByVal UsageScope As Scope, _
                          ByVal HistoryRecordId As Integer)

        m_IsLoading = True
        m_Model = Nothing
        m_Status = False
        m_Definition = Definition
        m_ConnectionObject = ConnObj
        m_WHERE = WHEREClause
        m_UsageScope = UsageScope
        m_HistoryRecordId = HistoryRecordId

        m_SkinColor = CommonSkins.GetSkin(LookAndFeel).TranslateColor(SystemColors.ControlDark)

        ' The label shows the filter without the keyword and parentheses, e.g. "WHERE (Region =
        ' 'N')" becomes "Region = 'N'".
        lblWHERE.Text = m_WHERE
        lblWHERE.Text = lblWHERE.Text.Replace("WHERE ", "")
        lblWHERE.Text = lblWHERE.Text.Replace("(", "")
        lblWHERE.Text = lblWHERE.Text.Replace(")", "")

        ' Any generator from an earlier Initialize is unhooked and cleaned up before the new one
        ' replaces it, so repeated calls do not leave a progress handler attached to an old
        ' generator.
        Cleanup()
        fgen = New ForecastGenerator(m_Definition, m_ConnectionObject)
        ' Only the multiple scope shows progress. In single scope the generator's progress events
        ' are not handled by this form.
        If m_UsageScope = Scope.MultipleForecasts Then
            AddHandler fgen.ProgressEvent, AddressOf ProgressEvent
        End If

    End Sub

    ''' <summary>
    ''' m_IsLoading stays True while SelectedIndex is set in BuildModelObjectFromSettings. That way
    ''' the change handler does not rebuild the panel, and LoadTheModelControl runs once here.
    ''' Exceptions are shown and OK is disabled, and the dialog opens with whatever the combo already shows.
    ''' </summary>
    Private Sub ForecastModelSelection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            m_IsLoading = True
            ' OK starts enabled. The Catch below disables it when reading the settings fails, so a
            ' half-loaded dialog cannot be confirmed.
            btnOK.Enabled = True

            ' Single scope reads settings through the WHERE filter, multiple scope through the
            ' definition. In both cases the same two steps follow: build the model object, then
            ' show its editor.
            If m_UsageScope = Scope.SingleForecast Then
                fgen.GetModelData(m_WHERE, m_ModelType, m_ExsmType, m_VSMType, m_VSMSALYP, m_VSMSALYI, m_VSMFIXED, m_CFITType)
                BuildModelObjectFromSettings()
                LoadTheModelControl()
            End If

            If m_UsageScope = Scope.MultipleForecasts Then
                fgen.GetModelDataFromDefinition(m_ModelType, m_ExsmType, m_VSMType, m_VSMSALYP, m_VSMSALYI, m_VSMFIXED, m_CFITType)
                BuildModelObjectFromSettings()
                LoadTheModelControl()
            End If

        Catch ex As Exception
            btnOK.Enabled = False
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK_only, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            m_IsLoading = False
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing once fgen is Nothing, so both Initialize and the caller can call it. In single
    ''' scope the handler was never added, and RemoveHandler then has no effect.
    ''' </summary>
    Public Sub Cleanup()
        If Not fgen Is Nothing Then
            RemoveHandler fgen.ProgressEvent, AddressOf ProgressEvent
            fgen.CleanUp()
            fgen = Nothing
        End If
    End Sub

    Public ReadOnly Property Status As Boolean
        Get
            Return m_Status
        End Get
    End Property

    ''' <summary>
    ''' Model chosen in the dialog. After OK it is the object built by ApplyForecastModel.
    ''' </summary>
    Public Property Model As Object
        Get
            Return m_Model
        End Get
        Set(value As Object)
            m_Model = value
        End Set
    End Property

    ''' <summary>
    ''' The settings fields below are filled when the form loads, read by
    ''' BuildModelObjectFromSettings and rewritten by ApplyForecastModel. Their initial values match
    ''' SetDefaultSettings.
    ''' </summary>
    Private m_ModelType As ForecastLogic.ForecastModels = ForecastLogic.ForecastModels.ExpertSelection
    Public Property ModelType As ForecastLogic.ForecastModels
        Get
            Return m_ModelType
        End Get
        Set(value As ForecastLogic.ForecastModels)
            m_ModelType = value
        End Set
    End Property

    Private m_ExsmType As ForecastLogic.ExponentialSmoothingTypes = ForecastLogic.ExponentialSmoothingTypes.Automatic
    Public Property ExsmType As ForecastLogic.ExponentialSmoothingTypes
        Get
            Return m_ExsmType
        End Get
        Set(value As ForecastLogic.ExponentialSmoothingTypes)
            m_ExsmType = value
        End Set
    End Property

    Private m_VSMType As ForecastLogic.VerySimpleModelTypes = ForecastLogic.VerySimpleModelTypes.SameAsLastYear
    Public Property VSMType As ForecastLogic.VerySimpleModelTypes
        Get
            Return m_VSMType
        End Get
        Set(value As ForecastLogic.VerySimpleModelTypes)
            m_VSMType = value
        End Set
    End Property

    Private m_VSMSALYP As Decimal = 0
    Public Property VSMSALYP As Decimal
        Get
            Return m_VSMSALYP
        End Get
        Set(value As Decimal)
            m_VSMSALYP = value
        End Set
    End Property

    Private m_VSMSALYI As Decimal = 0
    Public Property VSMSALYI As Decimal
        Get
            Return m_VSMSALYI
        End Get
        Set(value As Decimal)
            m_VSMSALYI = value
        End Set
    End Property

    Private m_VSMFIXED As Decimal = 0
    Public Property VSMFIXED As Decimal
        Get
            Return m_VSMFIXED
        End Get
        Set(value As Decimal)
            m_VSMFIXED = value
        End Set
    End Property

    Private m_CFITType As ForecastLogic.CurveFitTypes = ForecastLogic.CurveFitTypes.Automatic
    Public Property CFITType As ForecastLogic.CurveFitTypes
        Get
            Return m_CFITType
        End Get
        Set(value As ForecastLogic.CurveFitTypes)
            m_CFITType = value
        End Set
    End Property

    ''' <summary>
    ''' Generator callback for long runs. DoEvents lets the bar and label repaint while the work
    ''' continues, and any exception is ignored so a display problem cannot end the save.
    ''' </summary>
    Private Sub ProgressEvent(ByVal PercComplete As Integer, ByVal msg As String)
        Try
            pg.EditValue = PercComplete
            lblStatus.Text = msg
            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Maps ModelType to a new model object and the matching combo index: 0 expert, 1 smoothing, 2
    ''' Box-Jenkins, 3 discrete, 4 intermittent, 5 moving average, 6 very simple, 7 curve fit.
    ''' LoadTheModelControl and ApplyForecastModel use the same index mapping, so all three must
    ''' change together.
    ''' </summary>
    Public Sub BuildModelObjectFromSettings()
        Try
            Select Case ModelType
                Case ForecastLogic.ForecastModels.ExpertSelection
                    m_Model = New fmExpertSelection()
                    cboDefaultForecastModel.SelectedIndex = 0
                Case ForecastLogic.ForecastModels.ExponentialSmoothing
                    m_Model = New fmExponentialSmoothing()
                    ' m_Model is set before SelectedIndex. If the change handler runs with
                    ' m_IsLoading False, LoadTheModelControl then finds an object of the right
                    ' type and keeps it.
                    CType(m_Model, fmExponentialSmoothing).SmoothingType = m_ExsmType
                    cboDefaultForecastModel.SelectedIndex = 1
                Case ForecastLogic.ForecastModels.BoxJenkins
                    m_Model = New fmBoxJenkins()
                    cboDefaultForecastModel.SelectedIndex = 2
                Case ForecastLogic.ForecastModels.Discrete
                    m_Model = New fmDiscrete()
                    cboDefaultForecastModel.SelectedIndex = 3
                Case ForecastLogic.ForecastModels.CrostinIntermittent
                    m_Model = New fmIntermittent()
                    cboDefaultForecastModel.SelectedIndex = 4
                Case ForecastLogic.ForecastModels.SimpleMovingAverage
                    m_Model = New fmSimpleMovingAverage()
                    cboDefaultForecastModel.SelectedIndex = 5
                Case ForecastLogic.ForecastModels.VerySimpleModel
                    m_Model = New fmVerySimpleModels()
                    cboDefaultForecastModel.SelectedIndex = 6
                    CType(m_Model, fmVerySimpleModels).VerySimpleModelType = VSMType
                    ' Only the value of the chosen variant is copied and the others are zeroed.
                    ' E.g. SameAsLastYearPlusPercent with m_VSMSALYP = 5 gives PlusPercent 5 and
                    ' PlusPercentUsePrevYear True, with increment and fixed value 0.
                    Select Case CType(m_Model, fmVerySimpleModels).VerySimpleModelType
                        Case fmVerySimpleModels.VerySimpleModelTypes.SameAsLastYear
                            CType(m_Model, fmVerySimpleModels).PlusPercent = 0
                            CType(m_Model, fmVerySimpleModels).PlusPercentUsePrevYear = False
                            CType(m_Model, fmVerySimpleModels).PlusIncrement = 0
                            CType(m_Model, fmVerySimpleModels).PlusIncrementUsePrevYear = False
                            CType(m_Model, fmVerySimpleModels).FixedForecastValue = 0
                        Case fmVerySimpleModels.VerySimpleModelTypes.SameAsLastYearPlusPercent
                            CType(m_Model, fmVerySimpleModels).PlusPercent = m_VSMSALYP
                            CType(m_Model, fmVerySimpleModels).PlusPercentUsePrevYear = True
                            CType(m_Model, fmVerySimpleModels).PlusIncrement = 0
                            CType(m_Model, fmVerySimpleModels).PlusIncrementUsePrevYear = False
                            CType(m_Model, fmVerySimpleModels).FixedForecastValue = 0
                        Case fmVerySimpleModels.VerySimpleModelTypes.SameAsLastYearPlusIncrement
                            CType(m_Model, fmVerySimpleModels).PlusPercent = 0
                            CType(m_Model, fmVerySimpleModels).PlusPercentUsePrevYear = False
                            CType(m_Model, fmVerySimpleModels).PlusIncrement = m_VSMSALYI
                            CType(m_Model, fmVerySimpleModels).PlusIncrementUsePrevYear = True
                            CType(m_Model, fmVerySimpleModels).FixedForecastValue = 0
                        Case fmVerySimpleModels.VerySimpleModelTypes.FixedForecastValue
                            CType(m_Model, fmVerySimpleModels).PlusPercent = 0
                            CType(m_Model, fmVerySimpleModels).PlusPercentUsePrevYear = False
                            CType(m_Model, fmVerySimpleModels).PlusIncrement = 0
                            CType(m_Model, fmVerySimpleModels).PlusIncrementUsePrevYear = False
                            CType(m_Model, fmVerySimpleModels).FixedForecastValue = m_VSMFIXED
                    End Select
                Case ForecastLogic.ForecastModels.CurveFitting
                    m_Model = New fmCurveFit()
                    cboDefaultForecastModel.SelectedIndex = 7
                    CType(m_Model, fmCurveFit).CurveFittingType = CFITType
                ' An unknown type falls back to expert selection but leaves the combo index as it
                ' was.
                Case Else
                    m_Model = New fmExpertSelection()
            End Select
        Catch ex As Exception
            ' On any failure the model falls back to expert selection and the message is shown.
            m_Model = New fmExpertSelection()
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK_only, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    Private Sub cboDefaultForecastModel_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboDefaultForecastModel.SelectedIndexChanged
        ' Skipped while Load sets the selection, since Load shows the editor itself.
        If m_IsLoading = True Then Return
        LoadTheModelControl()
    End Sub

    ''' <summary>
    ''' Replaces the panel's editor to match the combo index. An existing m_Model is kept when its
    ''' type already matches, so settings from BuildModelObjectFromSettings reach the editor;
    ''' otherwise a new object with its own defaults is made. Only indexes 1, 6 and 7 have an
    ''' editor, and the others leave the panel empty. An index of -1 only clears the panel.
    ''' </summary>
    Private Sub LoadTheModelControl()
        ClearForecastModelPanel()
        Dim ctl As Control
        Select Case cboDefaultForecastModel.SelectedIndex
            Case 0
                If m_Model Is Nothing Then
                    m_Model = New fmExpertSelection()
                ElseIf Not TypeOf (m_Model) Is fmExpertSelection Then
                    m_Model = New fmExpertSelection()
                End If
            Case 1
                If m_Model Is Nothing Then
                    m_Model = New fmExponentialSmoothing()
                ElseIf Not TypeOf (m_Model) Is fmExponentialSmoothing Then
                    m_Model = New fmExponentialSmoothing()
                End If
                ' The editor takes its starting values from m_Model. ApplyForecastModel later
                ' takes the edited values back through the control's SaveData.
                ctl = New ctlExponentialSmoothing()
                CType(ctl, ctlExponentialSmoothing).LoadData(m_Model)
                ctl.Dock = DockStyle.Fill
                pnlForecastModelSettings.Controls.Add(ctl)
            Case 2
                If m_Model Is Nothing Then
                    m_Model = New fmBoxJenkins()
                ElseIf Not TypeOf (m_Model) Is fmBoxJenkins Then
                    m_Model = New fmBoxJenkins()
                End If
            Case 3
                If m_Model Is Nothing Then
                    m_Model = New fmDiscrete()
                ElseIf Not TypeOf (m_Model) Is fmDiscrete Then
                    m_Model = New fmDiscrete()
                End If
            Case 4
                If m_Model Is Nothing Then
                    m_Model = New fmIntermittent()
                ElseIf Not TypeOf (m_Model) Is fmIntermittent Then
                    m_Model = New fmIntermittent()
                End If
            Case 5
                If m_Model Is Nothing Then
                    m_Model = New fmSimpleMovingAverage()
                ElseIf Not TypeOf (m_Model) Is fmSimpleMovingAverage Then
                    m_Model = New fmSimpleMovingAverage()
                End If
            Case 6
                If m_Model Is Nothing Then
                    m_Model = New fmVerySimpleModels()
                ElseIf Not TypeOf (m_Model) Is fmVerySimpleModels Then
                    m_Model = New fmVerySimpleModels()
                End If
                ctl = New ctlVerySimpleModels()
                CType(ctl, ctlVerySimpleModels).LoadData(m_Model)
                ctl.Dock = DockStyle.Fill
                pnlForecastModelSettings.Controls.Add(ctl)
            Case 7
                If m_Model Is Nothing Then
                    m_Model = New fmCurveFit()
                ElseIf Not TypeOf (m_Model) Is fmCurveFit Then
                    m_Model = New fmCurveFit()
                End If
                ctl = New ctlCurveFitting()
                CType(ctl, ctlCurveFitting).LoadData(m_Model)
                ctl.Dock = DockStyle.Fill
                pnlForecastModelSettings.Controls.Add(ctl)
        End Select
    End Sub

    ''' <summary>
    ''' Removes and disposes only the first child. LoadTheModelControl always clears before adding,
    ''' so the panel holds at most one editor.
    ''' </summary>
    Private Sub ClearForecastModelPanel()
        'If the current ForecastModelSettings panel contains a control, unload it
        Try
            If pnlForecastModelSettings.Controls.Count > 0 Then
                Dim oldCtl As Control = pnlForecastModelSettings.Controls(0)
                pnlForecastModelSettings.Controls.RemoveAt(0)
                oldCtl.Dispose()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' With a filter, the settings are applied and then saved through the generator. Without one,
    ''' they are only applied to Model and the properties for the caller to read.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim strErrLog As String = Nothing
        Dim msg As String = ""
        Dim NL As String = vbCrLf
        Dim NL2 As String = vbCrLf & vbCrLf
        Dim WHERE_PLAIN As String = ""

        Try
            If m_UsageScope = Scope.MultipleForecasts Then
                ' During a multiple-scope run the buttons are disabled and the progress bar is
                ' shown. DoEvents paints that state before the long call begins.
                btnOK.Enabled = False
                btnCancel.Enabled = False
                lblStatus.Visible = True
                pg.Visible = True
                System.Windows.Forms.Application.DoEvents()
            End If

            ' Nothing is treated as an empty filter, so the Trim calls below cannot fail on it.
            If m_WHERE Is Nothing Then m_WHERE = ""
            If m_WHERE.Trim <> "" Then
                strErrLog = SaveData()
                If strErrLog Is Nothing Then strErrLog = ""
                ' A non-empty log from SaveData is shown and the dialog stays open. Exit Sub skips
                ' setting Status and closing, although Finally still restores the buttons.
                If strErrLog.Trim <> "" Then
                    Dim tv As New BrasaZa.TextViewer
                    tv.SetText(strErrLog)
                    tv.Text = "Error Log"
                    tv.ShowDialog()
                    Exit Sub
                Else
                    If m_WHERE.Trim <> "" Then
                        ' Unlike the label in Initialize, this removes "WHERE" without its
                        ' trailing space, so the message line keeps a leading space.
                        WHERE_PLAIN = m_WHERE.Replace("WHERE", "")
                        WHERE_PLAIN = WHERE_PLAIN.Replace("(", "")
                        WHERE_PLAIN = WHERE_PLAIN.Replace(")", "")
                        msg = "Model changes applied for: " & NL
                        msg &= WHERE_PLAIN & NL2
                        msg &= "Notes: " & NL
                        msg &= "      • You will need to re-generate to see the changes"
                        bsMessageBox(msg, bsMsgBox.Buttons.OK_only, bsMsgBox.MsgBoxStyle.Information, "Model Changed")
                    End If
                End If
            Else
                ApplyForecastModel()
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK_only, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        Finally
            ' Runs on every path, including the error-log exit, so the buttons are usable again
            ' and the progress display is hidden.
            If m_UsageScope = Scope.MultipleForecasts Then
                lblStatus.Visible = False
                pg.Visible = False
                btnOK.Enabled = True
                btnCancel.Enabled = True
                System.Windows.Forms.Application.DoEvents()
            End If
        End Try
        ' Reached after a save, after an in-memory apply, or after an exception that was already
        ' shown. In each case Status becomes True and the dialog closes.
        m_Status = True
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel leaves Model and the properties as they were loaded. Status False tells the
        ' caller to ignore them.
        m_Status = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns the generator's error log, where Nothing or blank means success. ApplyForecastModel
    ''' runs first so the fields passed to SaveModelData reflect the editor rather than the values
    ''' read at load.
    ''' </summary>
    Private Function SaveData() As String
        Dim s As String = Nothing

        Try
            ApplyForecastModel()
            s = fgen.SaveModelData(m_WHERE, _
                                   m_ModelType, _
                                   m_ExsmType, _
                                   m_VSMType, _
                                   m_VSMSALYP, _
                                   m_VSMSALYI, _
                                   m_VSMFIXED, _
                                   m_CFITType)

        Catch ex As Exception
            ' An exception is both shown and appended to the log. The caller therefore also treats
            ' it as a failure and shows the log.
            If s Is Nothing Then s = ""
            s &= "EXCEPTION (SaveData): " & ex.Message
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK_only, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try

        Return s
    End Function

    ''' <summary>
    ''' Reads the combo choice, and any editor, back into m_Model and the settings fields.
    ''' SetDefaultSettings runs first so values belonging to another model do not survive; e.g.
    ''' after switching from a very simple model with PlusPercent 5 to curve fitting, m_VSMSALYP is
    ''' saved as 0.
    ''' </summary>
    Private Sub ApplyForecastModel()
        SetDefaultSettings()
        Try
            Select Case cboDefaultForecastModel.SelectedIndex
                Case 0
                    'Intelligent Selection
                    m_Model = New fmExpertSelection()
                    m_ModelType = ForecastLogic.ForecastModels.ExpertSelection
                Case 1
                    'Exponential Smoothing
                    Dim o As Object
                    Dim ctl As Control = GetForecastModelControl()
                    If Not ctl Is Nothing Then
                        ' Values are taken only when the panel's editor matches the choice. A
                        ' different control leaves the defaults and the previous m_Model.
                        If TypeOf (ctl) Is ctlExponentialSmoothing Then
                            o = CType(ctl, ctlExponentialSmoothing).SaveData()
                            m_Model = o
                            m_ModelType = ForecastLogic.ForecastModels.ExponentialSmoothing
                            m_ExsmType = CType(m_Model, fmExponentialSmoothing).SmoothingType
                        End If
                    Else
                        m_Model = New fmExponentialSmoothing
                    End If
                Case 2
                    'Box-Jenkins
                    m_Model = New fmBoxJenkins
                    m_ModelType = ForecastLogic.ForecastModels.BoxJenkins
                Case 3
                    'Discrete
                    m_Model = New fmDiscrete
                    m_ModelType = ForecastLogic.ForecastModels.Discrete
                Case 4
                    'Intermittent
                    m_Model = New fmIntermittent
                    m_ModelType = ForecastLogic.ForecastModels.CrostinIntermittent
                Case 5
                    'Simple Moving Average
                    m_Model = New fmSimpleMovingAverage
                    m_ModelType = ForecastLogic.ForecastModels.SimpleMovingAverage
                Case 6
                    'Very Simple Models
                    Dim o As Object
                    Dim ctl As Control = GetForecastModelControl()
                    If Not ctl Is Nothing Then
                        If TypeOf (ctl) Is ctlVerySimpleModels Then
                            o = CType(ctl, ctlVerySimpleModels).SaveData()
                            m_Model = o
                            m_ModelType = ForecastLogic.ForecastModels.VerySimpleModel
                            m_VSMType = CType(m_Model, fmVerySimpleModels).VerySimpleModelType
                            m_VSMSALYP = CType(m_Model, fmVerySimpleModels).PlusPercent
                            m_VSMSALYI = CType(m_Model, fmVerySimpleModels).PlusIncrement
                            m_VSMFIXED = CType(m_Model, fmVerySimpleModels).FixedForecastValue
                        End If
                    Else
                        m_Model = New fmVerySimpleModels()
                    End If
                Case 7
                    'Curve Fit
                    Dim o As Object
                    Dim ctl As Control = GetForecastModelControl()
                    If Not ctl Is Nothing Then
                        If TypeOf (ctl) Is ctlCurveFitting Then
                            o = CType(ctl, ctlCurveFitting).SaveData()
                            m_Model = o
                            m_ModelType = ForecastLogic.ForecastModels.CurveFitting
                            m_CFITType = CType(m_Model, fmCurveFit).CurveFittingType
                        End If
                    Else
                        m_Model = New fmCurveFit()
                    End If
                Case Else
                    m_Model = New fmExpertSelection()
            End Select
        Catch ex As Exception
            ' Any failure while reading the editor leaves an expert-selection model. The type
            ' fields keep the defaults set above.
            m_Model = New fmExpertSelection()
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK_only, bsMsgBox.MsgBoxStyle.Exclamation, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the panel's single editor, or Nothing when the selected model has none.
    ''' </summary>
    Private Function GetForecastModelControl() As Control
        Dim ctl As Control = Nothing
        Try
            If pnlForecastModelSettings.Controls.Count > 0 Then
                ctl = pnlForecastModelSettings.Controls(0)
            End If
        Catch ex As Exception

        End Try
        Return ctl
    End Function

    ''' <summary>
    ''' These are the same values as the field initializers. A model with no editor input is
    ''' therefore saved with these defaults.
    ''' </summary>
    Private Sub SetDefaultSettings()
        Try
            m_ModelType = ForecastLogic.ForecastModels.ExpertSelection
            m_ExsmType = ForecastLogic.ExponentialSmoothingTypes.Automatic
            m_VSMType = ForecastLogic.VerySimpleModelTypes.SameAsLastYear
            m_CFITType = ForecastLogic.CurveFitTypes.Automatic
            m_VSMSALYP = 0
            m_VSMSALYI = 0
            m_VSMFIXED = 0
        Catch ex As Exception

        End Try
    End Sub


End Class
