' Lets the user pick a forecast model and its settings for one or more keys, then saves the choice
' through a ForecastGeneratorRw. Callers must run Initialize before the form is shown, because it
' creates fgen, fills m_Keys and sets m_KeyCount, and the Load handler then reads the stored
' settings into the scalar fields. BuildModelObjectFromSettings turns those fields into a model
' object and combo index, and LoadTheModelControl puts a matching settings control into
' pnlForecastModelSettings. On OK, ApplyForecastModel copies the panel's values back into the
' fields and SaveData passes them to fgen. The m_IsLoading flag keeps combo changes made in code
' from rebuilding the panel.
Imports NorteVo.bsMsgBox

Public Class ForecastModelSelectionRw

#Region " Member Variables "

    ''' <summary>
    ''' Holds one of the fm* model objects; which class is in it follows the combo index, and it is
    ''' passed to and read back from the settings control.
    ''' </summary>
    Private m_Model As Object 'As forecast model object
    Private m_Status As Boolean
    ''' <summary>
    ''' While True, cboDefaultForecastModel_SelectedIndexChanged does nothing, so code that sets the
    ''' combo index does not rebuild the panel.
    ''' </summary>
    Private m_IsLoading As Boolean
    Private m_Definition As ForecastDefinition
    Private m_ConnectionObject As DBInstance.DatabaseClasses.ConnectionObject
    Private fgen As ForecastGeneratorRw
    Private m_KeysCollection As ModelLogInfoCollection 'ModelLogInfoCollections
    Private m_Keys As ArrayList 'dim key values
    ''' <summary>
    ''' Chooses the load path: 1 reads stored settings for that one key, more than 1 reads them from
    ''' the definition and hooks up progress reporting, 0 loads nothing.
    ''' </summary>
    Private m_KeyCount As Integer
    Private m_GroupMessage As String
    Private m_IsDirty As Boolean
    Private m_SkinColor As System.Drawing.Color
    ''' <summary>
    ''' These defaults match the values SetDefaultSettings restores before each save.
    ''' </summary>
    Private m_ModelType As ForecastLogic.ForecastModels = ForecastLogic.ForecastModels.ExpertSelection
    Private m_ExsmType As ForecastLogic.ExponentialSmoothingTypes = ForecastLogic.ExponentialSmoothingTypes.Automatic
    Private m_VSMType As ForecastLogic.VerySimpleModelTypes = ForecastLogic.VerySimpleModelTypes.SameAsLastYear
    ''' <summary>
    ''' Only used when the very simple model type is SameAsLastYearPlusPercent; it becomes
    ''' PlusPercent on the model.
    ''' </summary>
    Private m_VSMSALYP As Decimal = 0
    ''' <summary>
    ''' Only used for SameAsLastYearPlusIncrement, where it becomes PlusIncrement; m_VSMFIXED is
    ''' used only for FixedForecastValue.
    ''' </summary>
    Private m_VSMSALYI As Decimal = 0
    Private m_VSMFIXED As Decimal = 0
    Private m_CFITType As ForecastLogic.CurveFitTypes = ForecastLogic.CurveFitTypes.Automatic

#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        m_IsDirty = False
        ' Stays True until the Load handler finishes, so designer or caller changes to the combo
        ' in the meantime leave the panel empty.
        m_IsLoading = True
        m_Status = False
        m_Model = Nothing
        m_Definition = Nothing
        m_ConnectionObject = Nothing
        ' Initialize appends to this list and to m_GroupMessage rather than replacing them.
        m_Keys = New ArrayList
        m_KeysCollection = New ModelLogInfoCollection
        m_KeyCount = 0
        m_GroupMessage = ""
        Me.lblStatus.Text = ""

    End Sub

    Private Sub ForecastModelSelection_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            m_IsLoading = True

            ' A single key reads that key's stored settings; GetModelData fills the seven settings
            ' fields passed ByRef before the model object is built from them.
            If m_KeyCount = 1 Then ' If there is only one key passed in, get the data from DB  
                fgen.GetModelData(m_Keys(0), m_ModelType, m_ExsmType, m_VSMType, m_VSMSALYP, m_VSMSALYI, m_VSMFIXED, m_CFITType)
                ' Setting the combo index inside BuildModelObjectFromSettings does not load the
                ' panel because m_IsLoading is True here, so the panel is loaded explicitly next.
                BuildModelObjectFromSettings()
                LoadTheModelControl()
            End If

            If m_KeyCount > 1 Then 'If there is more than one key passed in, get the data from the forecast Definition. (use the distinct data from the defiitions)
                ' Several keys have no single stored setting, so the settings come from the
                ' forecast definition instead.
                fgen.GetModelDataFromDefinition(m_ModelType, m_ExsmType, m_VSMType, m_VSMSALYP, m_VSMSALYI, m_VSMFIXED, m_CFITType)
                BuildModelObjectFromSettings()
                LoadTheModelControl()
            End If

        Catch ex As Exception
            ' If fgen was never created by Initialize, or the read fails, the user sees the
            ' message and OK is disabled, so nothing can be saved with half-loaded settings.
            NorteVo.Globals.bsMessageBox(ex.Message, Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
            Me.btnOK.Enabled = False
        Finally
            ' After any failure during loading the flag is still cleared so later
            ' combo changes update the panel.
            m_IsLoading = False
        End Try
    End Sub

    Public ReadOnly Property IsDirty() As Boolean
        Get
            Return m_IsDirty
        End Get
    End Property

    Public Sub Initialize(ByVal Definition As ForecastDefinition, ByVal ConnObj As DBInstance.DatabaseClasses.ConnectionObject, _
                         ByVal Keys As ModelLogInfoCollection)

        ' Initialize must run before the form loads and before OK is clicked, since the Load
        ' handler and SaveData both call fgen, which is created here.
        Dim ModelData As ModelLogInfo
        Dim crlf As String = vbCrLf

        m_IsLoading = True
        m_Model = Nothing
        m_Status = False
        m_Definition = Definition
        m_ConnectionObject = ConnObj
        ' A Nothing collection is accepted; m_Keys then stays as it was and the key count is taken
        ' from it.
        m_KeysCollection = Keys

        If Not m_KeysCollection Is Nothing Then
            For Each ModelData In m_KeysCollection
                'these keys should be all rtelnr
                m_Keys.Add(ModelData.KeyId)
                ' Each entry adds one line, so two entries with group messages A and B give "A" &
                ' vbCrLf & "B" & vbCrLf in lblWHERE.
                m_GroupMessage &= ModelData.GroupMessage & crlf
            Next
        End If

        Me.lblWHERE.Text = m_GroupMessage

        m_SkinColor = DevExpress.Skins.CommonSkins.GetSkin(Me.LookAndFeel).TranslateColor(SystemColors.ControlDark)

        ' Reads m_Definition.UserName, so Definition must not be Nothing here.
        fgen = New ForecastGeneratorRw(m_Definition, m_ConnectionObject, m_Definition.UserName)

        If Not m_Keys Is Nothing Then
            m_KeyCount = m_Keys.Count

            ' Progress is only shown for multi-key saves, which matches btnOK_Click showing
            ' lblStatus and pg only when m_KeyCount > 1.
            If m_KeyCount > 1 Then
                AddHandler fgen.ProgressEvent, AddressOf ProgressEvent
            End If

        End If

    End Sub

    ''' <summary>
    ''' Releases the generator; after this SaveData and the Load handler have no fgen to call, so it
    ''' belongs after the form has closed.
    ''' </summary>
    Public Sub Cleanup()
        If Not fgen Is Nothing Then
            fgen.CleanUp()
            fgen = Nothing
        End If
    End Sub

    ''' <summary>
    ''' True only after OK is clicked; Cancel and closing the form any other way leave it False.
    ''' </summary>
    Public ReadOnly Property Status() As Boolean
        Get
            Return m_Status
        End Get
    End Property

    Public Property Model() As Object
        Get
            Return m_Model
        End Get
        Set(ByVal value As Object)
            m_Model = value
        End Set
    End Property

    Public Property ModelType() As ForecastLogic.ForecastModels
        Get
            Return m_ModelType
        End Get
        Set(ByVal Value As ForecastLogic.ForecastModels)
            m_ModelType = Value
        End Set
    End Property

    Public Property ExsmType() As ForecastLogic.ExponentialSmoothingTypes
        Get
            Return m_ExsmType
        End Get
        Set(ByVal Value As ForecastLogic.ExponentialSmoothingTypes)
            m_ExsmType = Value
        End Set
    End Property

    Public Property VSMType() As ForecastLogic.VerySimpleModelTypes
        Get
            Return m_VSMType
        End Get
        Set(ByVal Value As ForecastLogic.VerySimpleModelTypes)
            m_VSMType = Value
        End Set
    End Property

    Public Property VSMSALYP() As Decimal
        Get
            Return m_VSMSALYP
        End Get
        Set(ByVal Value As Decimal)
            m_VSMSALYP = Value
        End Set
    End Property
    Public Property VSMSALYI() As Decimal
        Get
            Return m_VSMSALYI
        End Get
        Set(ByVal Value As Decimal)
            m_VSMSALYI = Value
        End Set
    End Property
    Public Property VSMFIXED() As Decimal
        Get
            Return m_VSMFIXED
        End Get
        Set(ByVal Value As Decimal)
            m_VSMFIXED = Value
        End Set
    End Property

    Public Property CFITType() As ForecastLogic.CurveFitTypes
        Get
            Return m_CFITType
        End Get
        Set(ByVal Value As ForecastLogic.CurveFitTypes)
            m_CFITType = Value
        End Set

    End Property

    ''' <summary>
    ''' Assigning Nothing keeps the previous m_KeyCount, so the count can differ from the list until
    ''' a non-null list is set.
    ''' </summary>
    Public Property Keys() As ArrayList
        Get
            Return m_Keys
        End Get
        Set(ByVal value As ArrayList)
            m_Keys = value
            If Not m_Keys Is Nothing Then
                m_KeyCount = m_Keys.Count
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raised by fgen during multi-key saves; Application.DoEvents lets pg and lblStatus repaint
    ''' while the save runs on the UI thread, and any error here is ignored so progress display
    ''' cannot stop the save.
    ''' </summary>
    Private Sub ProgressEvent(ByVal msg As String, ByVal PercComplete As Integer)
        Try
            Me.pg.EditValue = PercComplete
            Me.lblStatus.Text = msg
            Application.DoEvents()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Maps m_ModelType to a new model object and the matching combo index: ExpertSelection 0,
    ''' ExponentialSmoothing 1, BoxJenkins 2, Discrete 3, CrostinIntermittent 4, SimpleMovingAverage
    ''' 5, VerySimpleModel 6, CurveFitting 7. Any other type gets fmExpertSelection and leaves the
    ''' combo index unchanged.
    ''' </summary>
    Public Sub BuildModelObjectFromSettings()
        Try
            Select Case ModelType
                Case ForecastLogic.ForecastModels.ExpertSelection
                    m_Model = New fmExpertSelection
                    Me.cboDefaultForecastModel.SelectedIndex = 0
                Case ForecastLogic.ForecastModels.ExponentialSmoothing
                    m_Model = New fmExponentialSmoothing
                    ' Converts between the two enums by underlying value, so
                    ' ForecastLogic.ExponentialSmoothingTypes and
                    ' fmExponentialSmoothing.SmoothingTypes must keep the same numbering.
                    DirectCast(m_Model, fmExponentialSmoothing).SmoothingType = CType(m_ExsmType, fmExponentialSmoothing.SmoothingTypes)
                    Me.cboDefaultForecastModel.SelectedIndex = 1
                Case ForecastLogic.ForecastModels.BoxJenkins
                    m_Model = New fmBoxJenkins
                    Me.cboDefaultForecastModel.SelectedIndex = 2
                Case ForecastLogic.ForecastModels.Discrete
                    m_Model = New fmDiscrete
                    Me.cboDefaultForecastModel.SelectedIndex = 3
                Case ForecastLogic.ForecastModels.CrostinIntermittent
                    m_Model = New fmIntermittent
                    Me.cboDefaultForecastModel.SelectedIndex = 4
                Case ForecastLogic.ForecastModels.SimpleMovingAverage
                    m_Model = New fmSimpleMovingAverage
                    Me.cboDefaultForecastModel.SelectedIndex = 5
                Case ForecastLogic.ForecastModels.VerySimpleModel
                    m_Model = New fmVerySimpleModels
                    Me.cboDefaultForecastModel.SelectedIndex = 6
                    DirectCast(m_Model, fmVerySimpleModels).VerySimpleModelType = CType(VSMType, fmVerySimpleModels.VerySimpleModelTypes)
                    ' Only the value that belongs to the chosen subtype is copied and the others
                    ' are zeroed; for example SameAsLastYearPlusPercent with m_VSMSALYP = 5 gives
                    ' PlusPercent 5 and PlusPercentUsePrevYear True, with PlusIncrement and
                    ' FixedForecastValue both 0.
                    Select Case DirectCast(m_Model, fmVerySimpleModels).VerySimpleModelType
                        Case fmVerySimpleModels.VerySimpleModelTypes.SameAsLastYear
                            DirectCast(m_Model, fmVerySimpleModels).PlusPercent = 0
                            DirectCast(m_Model, fmVerySimpleModels).PlusPercentUsePrevYear = False
                            DirectCast(m_Model, fmVerySimpleModels).PlusIncrement = 0
                            DirectCast(m_Model, fmVerySimpleModels).PlusIncrementUsePrevYear = False
                            DirectCast(m_Model, fmVerySimpleModels).FixedForecastValue = 0
                        Case fmVerySimpleModels.VerySimpleModelTypes.SameAsLastYearPlusPercent
                            DirectCast(m_Model, fmVerySimpleModels).PlusPercent = m_VSMSALYP
                            DirectCast(m_Model, fmVerySimpleModels).PlusPercentUsePrevYear = True
                            DirectCast(m_Model, fmVerySimpleModels).PlusIncrement = 0
                            DirectCast(m_Model, fmVerySimpleModels).PlusIncrementUsePrevYear = False
                            DirectCast(m_Model, fmVerySimpleModels).FixedForecastValue = 0
                        Case fmVerySimpleModels.VerySimpleModelTypes.SameAsLastYearPlusIncrement
                            DirectCast(m_Model, fmVerySimpleModels).PlusPercent = 0
                            DirectCast(m_Model, fmVerySimpleModels).PlusPercentUsePrevYear = False
                            DirectCast(m_Model, fmVerySimpleModels).PlusIncrement = m_VSMSALYI
                            DirectCast(m_Model, fmVerySimpleModels).PlusIncrementUsePrevYear = True
                            DirectCast(m_Model, fmVerySimpleModels).FixedForecastValue = 0
                        Case fmVerySimpleModels.VerySimpleModelTypes.FixedForecastValue
                            DirectCast(m_Model, fmVerySimpleModels).PlusPercent = 0
                            DirectCast(m_Model, fmVerySimpleModels).PlusPercentUsePrevYear = False
                            DirectCast(m_Model, fmVerySimpleModels).PlusIncrement = 0
                            DirectCast(m_Model, fmVerySimpleModels).PlusIncrementUsePrevYear = False
                            DirectCast(m_Model, fmVerySimpleModels).FixedForecastValue = m_VSMFIXED
                    End Select
                Case ForecastLogic.ForecastModels.CurveFitting
                    m_Model = New fmCurveFit
                    Me.cboDefaultForecastModel.SelectedIndex = 7
                    ' Like the smoothing type, this cast relies on both curve fitting enums
                    ' sharing underlying values.
                    DirectCast(m_Model, fmCurveFit).CurveFittingType = CType(CFITType, fmCurveFit.CurveFittingTypes)
                Case Else
                    m_Model = New fmExpertSelection
            End Select

        Catch ex As Exception
            ' Any failure while building leaves a usable Expert Selection model, although the
            ' combo index may already have been changed.
            m_Model = New fmExpertSelection
            NorteVo.Globals.bsMessageBox(ex.Message, Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
    End Sub

    Private Sub cboDefaultForecastModel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboDefaultForecastModel.SelectedIndexChanged
        If Not m_IsLoading Then
            LoadTheModelControl()
        End If
    End Sub
    ''' <summary>
    ''' Replaces the panel contents for the current combo index. An existing model of the right
    ''' class is kept, so settings loaded from the database reach the control; any other class is
    ''' replaced by a fresh default. For example, switching from 1 to 2 and back to 1 discards the
    ''' loaded smoothing type and shows a new fmExponentialSmoothing. Only indexes 1, 6 and 7 add a
    ''' settings control; the other models leave the panel empty.
    ''' </summary>
    Private Sub LoadTheModelControl()
        ClearForecastModelPanel()
        Dim ctl As Control
        ' An index of -1 matches no case, leaving the panel empty and m_Model unchanged.
        Select Case cboDefaultForecastModel.SelectedIndex
            Case 0 'Expert Selection
                If m_Model Is Nothing Then
                    m_Model = New fmExpertSelection
                Else
                    If Not TypeOf m_Model Is fmExpertSelection Then
                        m_Model = New fmExpertSelection
                    End If
                End If
            Case 1 '                                        Exponential Smoothing
                If m_Model Is Nothing Then
                    m_Model = New fmExponentialSmoothing
                Else
                    If Not TypeOf m_Model Is fmExponentialSmoothing Then
                        m_Model = New fmExponentialSmoothing
                    End If
                End If
                ctl = New ctlExponentialSmoothing
                ' The control receives m_Model itself, and its own SaveData returns the model read
                ' back in ApplyForecastModel.
                CType(ctl, ctlExponentialSmoothing).LoadData(m_Model)
                ctl.Dock = DockStyle.Fill
                pnlForecastModelSettings.Controls.Add(ctl)
            Case 2 '                                        Box Jenkins
                If m_Model Is Nothing Then
                    m_Model = New fmBoxJenkins
                Else
                    If Not TypeOf (m_Model) Is fmBoxJenkins Then
                        m_Model = New fmBoxJenkins
                    End If
                End If
            Case 3 '                                        Discrete
                If m_Model Is Nothing Then
                    m_Model = New fmDiscrete
                Else
                    If Not TypeOf (m_Model) Is fmDiscrete Then
                        m_Model = New fmDiscrete
                    End If
                End If
            Case 4 '                                        Crostin Intermittent
                If m_Model Is Nothing Then
                    m_Model = New fmIntermittent
                Else
                    If Not TypeOf (m_Model) Is fmIntermittent Then
                        m_Model = New fmIntermittent
                    End If
                End If
            Case 5 '                                        Simple Moving Average
                If m_Model Is Nothing Then
                    m_Model = New fmSimpleMovingAverage
                Else
                    If Not TypeOf (m_Model) Is fmSimpleMovingAverage Then
                        m_Model = New fmSimpleMovingAverage
                    End If
                End If
            Case 6 '                                        Very Simple Model
                If m_Model Is Nothing Then
                    m_Model = New fmVerySimpleModels
                Else
                    If Not TypeOf (m_Model) Is fmVerySimpleModels Then
                        m_Model = New fmVerySimpleModels
                    End If
                End If
                ctl = New ctlVerySimpleModels
                CType(ctl, ctlVerySimpleModels).LoadData(m_Model)
                ctl.Dock = DockStyle.Fill
                pnlForecastModelSettings.Controls.Add(ctl)

            Case 7 '                                        Curve Fitting

                If m_Model Is Nothing Then
                    m_Model = New fmCurveFit
                Else
                    If Not TypeOf (m_Model) Is fmCurveFit Then
                        m_Model = New fmCurveFit
                    End If
                End If
                ctl = New ctlCurveFitting
                CType(ctl, ctlCurveFitting).LoadData(m_Model)
                ctl.Dock = DockStyle.Fill
                pnlForecastModelSettings.Controls.Add(ctl)
        End Select
    End Sub
    ''' <summary>
    ''' Removes and disposes only the first child, which is enough because LoadTheModelControl adds
    ''' at most one control after each clear.
    ''' </summary>
    Private Sub ClearForecastModelPanel()
        Try
            If pnlForecastModelSettings.Controls.Count > 0 Then
                Dim oldCtl As Control = pnlForecastModelSettings.Controls(0)
                pnlForecastModelSettings.Controls.RemoveAt(0)
                oldCtl.Dispose()
            End If
        Catch ex As Exception

        End Try
    End Sub

#Region " OK and Cancel clicks "
    ''' <summary>
    ''' Marks the form dirty before saving, so IsDirty is True after any OK click, even when the
    ''' save reports errors.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim argmessage As String = Nothing
        Dim msg As String = ""
        Dim crlf As String = vbCrLf

        Try

            m_IsDirty = True

            'Save Changes
            If m_KeyCount > 1 Then
                Me.lblStatus.Visible = True
                Me.pg.Visible = True
                ' Lets lblStatus and pg appear before the long save starts on this same thread.
                Application.DoEvents()
            End If

            argmessage = SaveData()

            ' SaveData can return Nothing, for example if fgen returns no text, so it is
            ' normalized before Trim.
            If argmessage Is Nothing Then argmessage = ""

            ' Any non-blank text from the generator or from the SaveData catch block is treated as
            ' an error log and shown modally before the form closes.
            If argmessage.Trim <> "" Then
                Dim v As New BrasaZa.TextViewer

                v.SetText(argmessage)
                v.Text = "Error Log"
                v.ShowDialog()
            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            ' Hides the progress display again whether or not the save raised an exception.
            If m_KeyCount > 1 Then
                Me.lblStatus.Visible = False
                Me.pg.Visible = False
                Application.DoEvents()
            End If

        End Try


        ' Set outside the Try, so Status becomes True whenever OK is clicked, whatever the save
        ' result was.
        m_Status = True

        Me.Close()

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        m_Status = False
        Me.Close()
    End Sub
#End Region

    ''' <summary>
    ''' Returns the generator's message text, or, when something throws, that text plus an
    ''' "EXCEPTION (SaveData): " line; btnOK_Click shows any non-blank result.
    ''' </summary>
    Private Function SaveData() As String
        Dim ansmessage As String = Nothing
        Try
            ' Must come first so the settings fields hold the user's current choices rather than
            ' the values loaded at startup.
            ApplyForecastModel()

            ' Every key in m_Keys gets the same settings in one call.
            ansmessage = fgen.SaveModelData(m_Keys, m_ModelType, m_ExsmType, m_VSMType, m_VSMSALYP, m_VSMSALYI, m_VSMFIXED, m_CFITType)

        Catch ex As Exception
            If ansmessage Is Nothing Then ansmessage = ""
            ansmessage &= "EXCEPTION (SaveData): " & ex.Message
            NorteVo.Globals.bsMessageBox(ex.Message, Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
        Return ansmessage
    End Function

    ''' <summary>
    ''' Rebuilds the settings fields from the combo and the panel control. SetDefaultSettings runs
    ''' first, so only the chosen model's values survive; choosing Curve Fitting, for instance,
    ''' sends all three very simple model values as 0.
    ''' </summary>
    Private Sub ApplyForecastModel()
        Dim ctl As Control
        SetDefaultSettings()
        Try

            Select Case cboDefaultForecastModel.SelectedIndex
                Case 0 'Expert Selection
                    m_Model = New fmExpertSelection
                    m_ModelType = ForecastLogic.ForecastModels.ExpertSelection
                Case 1 '                                        Exponential Smoothing
                    ' If the panel holds no control, only a new default model is created and
                    ' m_ModelType keeps the ExpertSelection value set by SetDefaultSettings.
                    ctl = GetForecastModelControl()
                    If Not ctl Is Nothing Then
                        If TypeOf ctl Is ctlExponentialSmoothing Then
                            Dim o As Object
                            o = CType(ctl, ctlExponentialSmoothing).SaveData()
                            m_Model = o
                            m_ModelType = ForecastLogic.ForecastModels.ExponentialSmoothing
                            ' The reverse enum conversion of the one used in
                            ' BuildModelObjectFromSettings, with the same numbering requirement.
                            m_ExsmType = CType(CType(m_Model, fmExponentialSmoothing).SmoothingType, ForecastLogic.ExponentialSmoothingTypes)
                        End If
                    Else
                        m_Model = New fmExponentialSmoothing
                    End If
                Case 2 '                                        Box Jenkins
                    m_Model = New fmBoxJenkins
                    m_ModelType = ForecastLogic.ForecastModels.BoxJenkins
                Case 3 '                                        Discrete
                    m_Model = New fmDiscrete
                    m_ModelType = ForecastLogic.ForecastModels.Discrete
                Case 4 '                                        Crostin Intermittent
                    m_Model = New fmIntermittent
                    m_ModelType = ForecastLogic.ForecastModels.CrostinIntermittent
                Case 5 '                                        Simple Moving Average
                    m_Model = New fmSimpleMovingAverage
                    m_ModelType = ForecastLogic.ForecastModels.SimpleMovingAverage
                Case 6 '                                        Very Simple Model
                    ctl = GetForecastModelControl()
                    If Not ctl Is Nothing Then
                        If TypeOf ctl Is ctlVerySimpleModels Then
                            Dim o As Object
                            o = CType(ctl, ctlVerySimpleModels).SaveData()
                            m_Model = o
                            m_ModelType = ForecastLogic.ForecastModels.VerySimpleModel
                            ' Copies all three values back, although the control may have zeroed
                            ' the ones that do not apply to the selected subtype.
                            m_VSMType = CType(CType(m_Model, fmVerySimpleModels).VerySimpleModelType, ForecastLogic.VerySimpleModelTypes)
                            m_VSMSALYP = CType(m_Model, fmVerySimpleModels).PlusPercent
                            m_VSMSALYI = CType(m_Model, fmVerySimpleModels).PlusIncrement
                            m_VSMFIXED = CType(m_Model, fmVerySimpleModels).FixedForecastValue
                        End If

                    Else
                        m_Model = New fmVerySimpleModels
                    End If
                Case 7 '                                        Curve Fitting
                    ctl = GetForecastModelControl()
                    If Not ctl Is Nothing Then
                        If TypeOf ctl Is ctlCurveFitting Then
                            Dim o As Object
                            o = CType(ctl, ctlCurveFitting).SaveData()
                            m_Model = o
                            m_ModelType = ForecastLogic.ForecastModels.CurveFitting
                            m_CFITType = CType(CType(m_Model, fmCurveFit).CurveFittingType, ForecastLogic.CurveFitTypes)
                        End If
                    Else
                        m_Model = New fmCurveFit
                    End If
                Case Else
                    m_Model = New fmExpertSelection
            End Select

        Catch ex As Exception
            ' On an error the model falls back to Expert Selection, but fields already set in this
            ' call keep their new values.
            m_Model = New fmExpertSelection
            NorteVo.Globals.bsMessageBox(ex.Message, Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Returns the single settings control hosted by the panel, or Nothing when the selected model
    ''' has none.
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
    ''' Restores the same defaults the fields are given when the form is created, so
    ''' ApplyForecastModel starts from a known state before each save.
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
