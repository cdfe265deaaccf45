''' <summary>
''' Wraps a forecasting engine so a caller can set up, run and read one forecast at a time. The
''' caller sets SampleSize, Horizon and the period counts, then calls InitializeArrays to allocate
''' buffers sized from those values. It fills history, events and optionally weights, then calls
''' SetTheModel to choose a model family and its options. RunTheForecast binds the buffers into
''' m_Series and passes m_SettingsEx and the model objects to BfsForecastExVb. Results are read back
''' through the Get*ForecastedData functions and BuildLog, which depend on state that RunTheForecast
''' creates, so that call order matters.
''' </summary>
Public Class ForecastLogic
    ''' <summary>
    ''' Public model choices. Their numeric values are not the codes stored in iModelFamily; the
    ''' ForecastModel property translates between the two (for example CurveFitting = 6 is stored as
    ''' 12).
    ''' </summary>
    Public Enum ForecastModels
        ExpertSelection = 0
        ExponentialSmoothing = 1
        BoxJenkins = 2
        SimpleMovingAverage = 3
        Discrete = 4
        CrostinIntermittent = 5
        CurveFitting = 6
        VerySimpleModel = 7
    End Enum
    Public Enum ExponentialSmoothingTypes
        Automatic = 0
        Simple = 1
        Holt = 2
        Winters = 3
        WintersAdditive = 4
    End Enum
    ''' <summary>
    ''' Each choice is turned into a combination of the bVSPercent, bVSIncrement and bVSDelta flags
    ''' plus dVSValue inside SetTheModel.
    ''' </summary>
    Public Enum VerySimpleModelTypes
        SameAsLastYear = 0
        SameAsLastYearPlusPercent = 1
        SameAsLastYearPlusIncrement = 2
        FixedValue = 3
    End Enum
    ''' <summary>
    ''' SetTheModel copies these onto CurveFit.iCurve using the same numbers as the enum values, for
    ''' example Quadratic gives 2.
    ''' </summary>
    Public Enum CurveFitTypes
        Automatic = 0
        StraightLine = 1
        Quadratic = 2
        Exponential = 3
        GrowthCurve = 4
    End Enum
    ''' <summary>
    ''' Series handed to the engine. It is bound to the local arrays in RunTheForecast, and the
    ''' Get*ForecastedData functions read results through it rather than from the local arrays.
    ''' </summary>
    Private m_Series As FpLib.clsSeries
    ''' <summary>
    ''' Mirrors the model family and percentiles. The ForecastModel getter and the percentile lines
    ''' in BuildLog read it, but the forecast call does not receive it.
    ''' </summary>
    Private m_Settings As FpLib.clsSettings
    ''' <summary>
    ''' Settings actually passed to BfsForecastExVb. SetTheModel and RunTheForecast modify it in
    ''' place.
    ''' </summary>
    Private m_SettingsEx As FpLib.clsSettingsEx
    Private m_Stdstat As FpLib.clsStdstat
    ''' <summary>
    ''' Created fresh on each RunTheForecast and read by BuildLog for level, trend and the count of
    ''' extended seasonal indexes.
    ''' </summary>
    Private Smstate As FpLib.clsSmstate
    Private m_arOutlierStat() As FpLib.strOutlierStat
    Private m_ForecastModel As ForecastModels
    Private m_SampleSize As Integer
    Private m_Horizon As Integer
    Private m_PeriodsPerYear As Integer
    Private m_PeriodsPerCycle As Integer
    Private m_UpperConfidenceLevel As Double
    Private m_LowerConfidenceLevel As Double
    ''' <summary>
    ''' Model objects the engine fills in. SetTheModel replaces all of them, and BuildLog reads Exsm
    ''' after a run.
    ''' </summary>
    Private Exsm As FpLib.clsExsm
    Private Boxj As FpLib.clsBoxj
    Private Smav As FpLib.clsSmav
    Private Dscd As FpLib.clsDscd
    Private CrostonStats As FpLib.clsCrostonStats
    Private CurveFit As FpLib.clsCF
    Private Expert As FpLib.clsExpert
    'Local arrays
    Private m_HistoryArray As Double() = Nothing
    ''' <summary>
    ''' Points, confidence bounds, events, weights and index cover SampleSize + Horizon slots,
    ''' history and corrected cover SampleSize, and safety stock covers Horizon; for the defaults
    ''' that is 48, 36 and 12.
    ''' </summary>
    Private m_PointsArray As Double() = Nothing
    Private m_UpperConfidenceArray As Double() = Nothing
    Private m_LowerConfidenceArray As Double() = Nothing
    Private m_SafetyStockArray As Double() = Nothing
    Private m_EventsArray As Double() = Nothing
    Private m_WeightsArray As Double() = Nothing
    Private m_IndexArray As Double() = Nothing
    Private m_CorrectedArray As Double() = Nothing
    ''' <summary>
    ''' Defaults give 36 history periods and a 12-period forecast with 12 periods per year and per
    ''' cycle, and the ExpertSelection family (code 0).
    ''' </summary>
    Public Sub New()
        m_Series = New FpLib.clsSeries
        m_Settings = New FpLib.clsSettings
        m_SettingsEx = New FpLib.clsSettingsEx
        m_ForecastModel = ForecastModels.ExpertSelection
        m_Settings.iModelFamily = 0
        m_SettingsEx.iModelFamily = 0
        m_SampleSize = 36
        m_Horizon = 12
        m_PeriodsPerYear = 12
        m_PeriodsPerCycle = 12
        ' The confidence levels must be assigned before the two Populate calls, because those copy
        ' them into both settings objects as the upper and lower percentiles.
        m_UpperConfidenceLevel = 97.5
        m_LowerConfidenceLevel = 2.5
        PopulateDefaultSettings(m_Settings)
        PopulateDefaultSettingsEx(m_SettingsEx)
        ' Registers a key with the library and queries the license state before any forecast can
        ' run; the returned code is not examined here.
        FpLib.clsFpLib.SetTrialKey("YOUR-TRIAL-KEY")
        Dim iRetVal As Integer = FpLib.clsFpLib.GetValidLicense()
    End Sub
    ''' <summary>
    ''' Translates between the public ForecastModels enum and the library's iModelFamily codes 0, 1,
    ''' 2, 4, 5, 6, 12 and 14.
    ''' </summary>
    Public Property ForecastModel() As ForecastModels
        Get
            ' Reads from m_Settings, not m_SettingsEx. The setter writes both, so they agree
            ' unless one object was replaced separately, for example by Reinitialize, which resets
            ' both to a fresh state.
            Select Case Me.m_Settings.iModelFamily
                Case 0
                    m_ForecastModel = ForecastModels.ExpertSelection
                    Return ForecastModels.ExpertSelection
                Case 1
                    m_ForecastModel = ForecastModels.ExponentialSmoothing
                    Return ForecastModels.ExponentialSmoothing
                Case 2
                    m_ForecastModel = ForecastModels.BoxJenkins
                    Return ForecastModels.BoxJenkins
                Case 4
                    m_ForecastModel = ForecastModels.SimpleMovingAverage
                    Return ForecastModels.SimpleMovingAverage
                Case 5
                    m_ForecastModel = ForecastModels.Discrete
                    Return ForecastModels.Discrete
                Case 6
                    m_ForecastModel = ForecastModels.CrostinIntermittent
                    Return ForecastModels.CrostinIntermittent
                Case 12
                    m_ForecastModel = ForecastModels.CurveFitting
                    Return ForecastModels.CurveFitting
                Case 14
                    m_ForecastModel = ForecastModels.VerySimpleModel
                    Return ForecastModels.VerySimpleModel
                ' Codes with no public equivalent, such as 3 or 13, are reported as
                ' ExpertSelection. The getter also overwrites m_ForecastModel as a side effect.
                Case Else
                    m_ForecastModel = ForecastModels.ExpertSelection
                    Return ForecastModels.ExpertSelection
            End Select
        End Get
        Set(ByVal value As ForecastModels)
            ' Both settings objects get the same code so that the getter, which reads m_Settings,
            ' matches what the run receives through m_SettingsEx.
            m_ForecastModel = value
            Select Case value
                Case ForecastModels.ExpertSelection
                    Me.m_Settings.iModelFamily = 0
                    Me.m_SettingsEx.iModelFamily = 0
                Case ForecastModels.ExponentialSmoothing
                    Me.m_Settings.iModelFamily = 1
                    Me.m_SettingsEx.iModelFamily = 1
                Case ForecastModels.BoxJenkins
                    Me.m_Settings.iModelFamily = 2
                    Me.m_SettingsEx.iModelFamily = 2
                Case ForecastModels.SimpleMovingAverage
                    Me.m_Settings.iModelFamily = 4
                    Me.m_SettingsEx.iModelFamily = 4
                Case ForecastModels.Discrete
                    Me.m_Settings.iModelFamily = 5
                    Me.m_SettingsEx.iModelFamily = 5
                Case ForecastModels.CrostinIntermittent
                    Me.m_Settings.iModelFamily = 6
                    Me.m_SettingsEx.iModelFamily = 6
                Case ForecastModels.CurveFitting
                    Me.m_Settings.iModelFamily = 12
                    Me.m_SettingsEx.iModelFamily = 12
                Case ForecastModels.VerySimpleModel
                    Me.m_Settings.iModelFamily = 14
                    Me.m_SettingsEx.iModelFamily = 14
                ' Reached only by an integer cast to ForecastModels outside the defined members;
                ' it falls back to expert selection with code 0.
                Case Else
                    Me.m_Settings.iModelFamily = 0
                    Me.m_SettingsEx.iModelFamily = 0
                    m_ForecastModel = ForecastModels.ExpertSelection
            End Select
        End Set
    End Property
    ''' <summary>
    ''' SampleSize and Horizon size every buffer and bound every copy loop. Change them before
    ''' InitializeArrays and leave them alone until results are read, or the loops and buffers no
    ''' longer line up.
    ''' </summary>
    Public Property SampleSize() As Integer
        Get
            Return Me.m_SampleSize
        End Get
        Set(ByVal value As Integer)
            Me.m_SampleSize = value
        End Set
    End Property
    Public Property Horizon() As Integer
        Get
            Return Me.m_Horizon
        End Get
        Set(ByVal value As Integer)
            Me.m_Horizon = value
        End Set
    End Property
    Public Property PeriodsPerYear() As Integer
        Get
            Return Me.m_PeriodsPerYear
        End Get
        Set(ByVal value As Integer)
            Me.m_PeriodsPerYear = value
        End Set
    End Property
    Public Property PeriodsPerCycle() As Integer
        Get
            Return Me.m_PeriodsPerCycle
        End Get
        Set(ByVal value As Integer)
            Me.m_PeriodsPerCycle = value
        End Set
    End Property
    ''' <summary>
    ''' Discards every setting change, including the model family and the exponential smoothing
    ''' letters, and rebuilds both objects from defaults. It reads m_Series, so it must not follow
    ''' Cleanup.
    ''' </summary>
    Public Sub Reinitialize()
        Me.m_Settings = New FpLib.clsSettings
        Me.m_SettingsEx = New FpLib.clsSettingsEx
        PopulateDefaultSettings(m_Settings)
        PopulateDefaultSettingsEx(m_SettingsEx)
    End Sub

    ''' <summary>
    ''' Sets the basic defaults. The percentiles come from the current confidence-level fields, and
    ''' szExsm is given the same three characters as in the Ex version.
    ''' </summary>
    Private Sub PopulateDefaultSettings(ByVal Settings As FpLib.clsSettings)
        Settings.dPow = 1
        Settings.dUpperPercentile = Me.m_UpperConfidenceLevel
        Settings.dLowerPercentile = Me.m_LowerConfidenceLevel
        Settings.bNegative = 0
        Settings.bConst = 0
        Settings.nSma = 0
        Settings.bQuick = System.Convert.ToBoolean(0)
        Settings.szExsm(0) = "*"c
        Settings.szExsm(1) = "*"c
        Settings.szExsm(2) = "\"c
    End Sub

    ''' <summary>
    ''' Same base defaults as PopulateDefaultSettings plus the extended fields for seasonal
    ''' handling, model mode, the very simple model flags and nFixedAfter.
    ''' </summary>
    Private Sub PopulateDefaultSettingsEx(ByVal SettingsEx As FpLib.clsSettingsEx)
        SettingsEx.dPow = 1
        SettingsEx.dUpperPercentile = Me.m_UpperConfidenceLevel
        SettingsEx.dLowerPercentile = Me.m_LowerConfidenceLevel
        SettingsEx.bNegative = 0
        SettingsEx.bConst = 0
        SettingsEx.nSma = 0
        SettingsEx.bQuick = System.Convert.ToBoolean(0)
        SettingsEx.szExsm(0) = "*"c
        SettingsEx.szExsm(1) = "*"c
        SettingsEx.szExsm(2) = "\"c
        SettingsEx.bManualTransform = 0
        SettingsEx.eDefaultXSeas = FpLib.EnumSeasonal.additive
        SettingsEx.eModelMode = FpLib.EnumModelMode.MODE_AUTO
        SettingsEx.eSeasSimp = FpLib.EnumModelMode.MODE_AUTO
        SettingsEx.nSeasSimpBucketSize = 1
        ' Takes nPpc from m_Series as it stands at this moment. In the constructor that is a
        ' freshly created series; in Reinitialize it is whatever the series then holds.
        SettingsEx.nSeasSimpPpc = m_Series.nPpc
        SettingsEx.bVSPercent = 1
        SettingsEx.bVSIncrement = 0
        SettingsEx.bVSDelta = 1
        SettingsEx.dVSValue = 484.505
        SettingsEx.nFixedAfter = -1
    End Sub

    ''' <summary>
    ''' Must run after SampleSize and Horizon are final and before any Set*Values call, each of
    ''' which throws if its buffer is still Nothing. Calling it again discards previously loaded
    ''' values.
    ''' </summary>
    Public Sub InitializeArrays()
        Me.m_HistoryArray = Nothing
        ' Array.CreateInstance yields exactly m_SampleSize elements, all 0.0; for example, 36
        ' gives indexes 0 to 35.
        Me.m_HistoryArray = CType(Array.CreateInstance(GetType(Double), Me.m_SampleSize), Double())
        Me.m_PointsArray = Nothing
        ' Points and both confidence arrays span history plus forecast, so forecast values sit at
        ' indexes SampleSize through SampleSize + Horizon - 1, that is 36 to 47 by default.
        Me.m_PointsArray = CType(Array.CreateInstance(GetType(Double), Me.m_SampleSize + Me.m_Horizon), Double())
        Me.m_UpperConfidenceArray = Nothing
        Me.m_UpperConfidenceArray = CType(Array.CreateInstance(GetType(Double), Me.m_SampleSize + Me.m_Horizon), Double())
        Me.m_LowerConfidenceArray = Nothing
        Me.m_LowerConfidenceArray = CType(Array.CreateInstance(GetType(Double), Me.m_SampleSize + Me.m_Horizon), Double())
        Me.m_SafetyStockArray = Nothing
        ' Safety stock covers only the forecast periods, so with Horizon 12 it has 12 slots.
        Me.m_SafetyStockArray = CType(Array.CreateInstance(GetType(Double), Me.m_Horizon), Double())
        Me.m_EventsArray = Nothing
        Me.m_EventsArray = CType(Array.CreateInstance(GetType(Double), Me.m_SampleSize + Me.m_Horizon), Double())
        ' The weights array is left as Nothing here, and the weight setters allocate it on first
        ' use. Until then, Nothing is what reaches m_Series.Initialize.
        Me.m_WeightsArray = Nothing
        Me.m_IndexArray = Nothing
        Me.m_IndexArray = CType(Array.CreateInstance(GetType(Double), Me.m_SampleSize + Me.m_Horizon), Double())
        Me.m_CorrectedArray = Nothing
        Me.m_CorrectedArray = CType(Array.CreateInstance(GetType(Double), Me.m_SampleSize), Double())
    End Sub
    ''' <summary>
    ''' Releases the buffers, the series, both settings objects and the statistics. Reinitialize,
    ''' BuildLog and a new run all need those objects again afterwards.
    ''' </summary>
    Public Sub Cleanup()
        Me.m_HistoryArray = Nothing
        Me.m_PointsArray = Nothing
        Me.m_UpperConfidenceArray = Nothing
        Me.m_LowerConfidenceArray = Nothing
        Me.m_SafetyStockArray = Nothing
        Me.m_EventsArray = Nothing
        Me.m_WeightsArray = Nothing
        Me.m_IndexArray = Nothing
        Me.m_CorrectedArray = Nothing
        Me.m_Series = Nothing
        m_Settings = Nothing
        m_SettingsEx = Nothing
        m_Stdstat = Nothing
    End Sub
    ''' <summary>
    ''' Only the parameters that match ModelType are used. For example, VSMSALYP matters only when
    ''' ModelType is VerySimpleModel and VSMType is SameAsLastYearPlusPercent.
    ''' </summary>
    Public Sub SetTheModel(ByVal ModelType As ForecastModels, ByVal ExsmType As ExponentialSmoothingTypes, ByVal VSMType As VerySimpleModelTypes, ByVal VSMSALYP As Decimal, ByVal VSMSALYI As Decimal, ByVal VSMFIXED As Decimal, ByVal CFITType As CurveFitTypes)
        'Setting up for the forecast call
        Exsm = Nothing
        Boxj = Nothing
        Smav = Nothing
        Dscd = Nothing
        CrostonStats = Nothing
        CurveFit = Nothing
        Expert = Nothing

        ' Every call creates fresh model objects, so values a previous run left in them, or an
        ' iCurve set for another family, do not carry over.
        Exsm = New FpLib.clsExsm
        Boxj = New FpLib.clsBoxj
        Smav = New FpLib.clsSmav
        Dscd = New FpLib.clsDscd
        CrostonStats = New FpLib.clsCrostonStats
        CurveFit = New FpLib.clsCF
        Expert = New FpLib.clsExpert
        ' Goes through the property setter so both settings objects receive the family code. The
        ' later If tests read it back through the getter.
        ForecastModel = ModelType
        ' Must reinit Exponential Smoothing type
        m_SettingsEx.szExsm(0) = CChar("*")
        m_SettingsEx.szExsm(1) = CChar("*")
        ' These letters and the model mode are set only for exponential smoothing; other families
        ' keep the "*" pair set just above.
        If (ForecastModel = ForecastModels.ExponentialSmoothing) Then
            Select Case ExsmType
                Case ExponentialSmoothingTypes.Automatic
                    Me.m_SettingsEx.szExsm(0) = CChar("*")
                    Me.m_SettingsEx.szExsm(1) = CChar("*")
                    Me.m_SettingsEx.eModelMode = FpLib.EnumModelMode.MODE_AUTO
                Case ExponentialSmoothingTypes.Simple
                    Me.m_SettingsEx.szExsm(0) = CChar("N")
                    Me.m_SettingsEx.szExsm(1) = CChar("N")
                    Me.m_SettingsEx.eModelMode = FpLib.EnumModelMode.MODE_SIMPLE
                Case ExponentialSmoothingTypes.Holt
                    Me.m_SettingsEx.szExsm(0) = CChar("L")
                    Me.m_SettingsEx.szExsm(1) = CChar("N")
                    Me.m_SettingsEx.eModelMode = FpLib.EnumModelMode.MODE_HOLT
                Case ExponentialSmoothingTypes.Winters
                    Me.m_SettingsEx.szExsm(0) = CChar("L")
                    Me.m_SettingsEx.szExsm(1) = CChar("M")
                    Me.m_SettingsEx.eModelMode = FpLib.EnumModelMode.MODE_WINTERS
                Case ExponentialSmoothingTypes.WintersAdditive
                    Me.m_SettingsEx.szExsm(0) = CChar("L")
                    Me.m_SettingsEx.szExsm(1) = CChar("A")
                    Me.m_SettingsEx.eModelMode = FpLib.EnumModelMode.MODE_AUTO
            End Select
        End If

        ' The very simple model fields change only here. Choosing another family leaves the bVS
        ' flags and dVSValue as they were last set, whether by defaults or by an earlier call.
        If (ForecastModel = ForecastModels.VerySimpleModel) Then
            Select Case VSMType
                Case VerySimpleModelTypes.SameAsLastYear
                    Me.m_SettingsEx.bVSPercent = -1
                    Me.m_SettingsEx.bVSIncrement = 0
                    Me.m_SettingsEx.bVSDelta = 0
                    Me.m_SettingsEx.dVSValue = 0
                Case VerySimpleModelTypes.SameAsLastYearPlusPercent
                    Me.m_SettingsEx.bVSPercent = -1
                    Me.m_SettingsEx.bVSIncrement = 0
                    Me.m_SettingsEx.bVSDelta = 0
                    ' The Decimal arguments are converted to Double because that is the type of
                    ' dVSValue; for SameAsLastYear the value is forced to 0 instead.
                    Me.m_SettingsEx.dVSValue = CDbl(VSMSALYP)
                Case VerySimpleModelTypes.SameAsLastYearPlusIncrement
                    Me.m_SettingsEx.bVSPercent = 0
                    Me.m_SettingsEx.bVSIncrement = -1
                    Me.m_SettingsEx.bVSDelta = 0
                    Me.m_SettingsEx.dVSValue = CDbl(VSMSALYI)
                Case VerySimpleModelTypes.FixedValue
                    Me.m_SettingsEx.bVSPercent = 0
                    Me.m_SettingsEx.bVSIncrement = 0
                    Me.m_SettingsEx.bVSDelta = 0
                    Me.m_SettingsEx.dVSValue = CDbl(VSMFIXED)
            End Select
        End If

        ' iCurve is written onto the CurveFit object created above, so for other families it stays
        ' at whatever a new clsCF holds.
        If (ForecastModel = ForecastModels.CurveFitting) Then
            Select Case CFITType
                Case CurveFitTypes.Automatic
                    CurveFit.iCurve = 0
                Case CurveFitTypes.Exponential
                    CurveFit.iCurve = 3
                Case CurveFitTypes.GrowthCurve
                    CurveFit.iCurve = 4
                Case CurveFitTypes.Quadratic
                    CurveFit.iCurve = 2
                Case CurveFitTypes.StraightLine
                    CurveFit.iCurve = 1
            End Select
        End If

    End Sub
    ''' <summary>
    ''' Zeroes each buffer in place without reallocating. Each array has its own Try, so an index
    ''' error in one loop ends only that array's clearing and the others are still cleared.
    ''' </summary>
    Public Sub ClearArrays()
        Dim i As Integer = 0
        Try
            If Not (Me.m_HistoryArray Is Nothing) Then
                For i = 0 To Me.m_SampleSize - 1
                    ' Assigning Nothing to a Double element stores 0.0.
                    Me.m_HistoryArray(i) = Nothing
                Next
            End If
        Catch ex As Exception
        End Try

        Try
            If Not (Me.m_PointsArray Is Nothing) Then
                ' The bounds come from the current SampleSize and Horizon. If those grew after
                ' InitializeArrays, the loop runs past the end, and the Catch stops this array
                ' partway through.
                For i = 0 To Me.m_SampleSize + Me.m_Horizon - 1
                    Me.m_PointsArray(i) = Nothing
                Next
            End If
        Catch ex As Exception
        End Try
        Try
            If Not (Me.m_UpperConfidenceArray Is Nothing) Then
                For i = 0 To Me.m_SampleSize + Me.m_Horizon - 1
                    Me.m_UpperConfidenceArray(i) = Nothing
                Next
            End If
        Catch ex As Exception
        End Try
        Try
            If Not (Me.m_LowerConfidenceArray Is Nothing) Then
                For i = 0 To Me.m_SampleSize + Me.m_Horizon - 1
                    Me.m_LowerConfidenceArray(i) = Nothing
                Next
            End If
        Catch ex As Exception
        End Try
        Try
            If Not (Me.m_SafetyStockArray Is Nothing) Then
                For i = 0 To Me.m_Horizon - 1
                    Me.m_SafetyStockArray(i) = Nothing
                Next
            End If
        Catch ex As Exception
        End Try
        Try
            If Not (Me.m_EventsArray Is Nothing) Then
                For i = 0 To Me.m_SampleSize + Me.m_Horizon - 1
                    Me.m_EventsArray(i) = Nothing
                Next
            End If
        Catch ex As Exception
        End Try
        Try
            If Not (Me.m_WeightsArray Is Nothing) Then
                For i = 0 To Me.m_SampleSize + Me.m_Horizon - 1
                    Me.m_WeightsArray(i) = Nothing
                Next
            End If
        Catch ex As Exception
        End Try
        Try
            If Not (Me.m_IndexArray Is Nothing) Then
                For i = 0 To Me.m_SampleSize + Me.m_Horizon - 1
                    Me.m_IndexArray(i) = Nothing
                Next
            End If
        Catch ex As Exception
        End Try
        Try
            If Not (Me.m_CorrectedArray Is Nothing) Then
                For i = 0 To Me.m_SampleSize - 1
                    Me.m_CorrectedArray(i) = Nothing
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Copies element by element into the existing buffer. A shorter Values array leaves the
    ''' remaining slots unchanged, an empty one (upper bound -1) copies nothing, and extra elements
    ''' beyond SampleSize are ignored.
    ''' </summary>
    Public Sub SetHistoryArrayValues(ByVal Values() As Double)
        If (Me.m_HistoryArray Is Nothing) Then
            Throw New Exception("History Array has not been initialized")
        End If
        Dim iLoopCounter As Integer
        For iLoopCounter = 0 To Me.m_SampleSize - 1
            ' With 30 values and SampleSize 36, indexes 0 to 29 are copied, and 30 to 35 keep
            ' their previous contents, which are 0.0 right after InitializeArrays.
            If Values.GetUpperBound(0) >= iLoopCounter Then
                Me.m_HistoryArray(iLoopCounter) = Values(iLoopCounter)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads events for history only and then zeroes every forecast slot, so no event is applied in
    ''' the horizon.
    ''' </summary>
    Public Sub SetEventArrayValuesHistoryOnly(ByVal Values() As Double)
        If (Me.m_EventsArray Is Nothing) Then
            Throw New Exception("Events Array has not been initialized")
        End If
        Dim iLoopCounter As Integer
        For iLoopCounter = 0 To Me.m_SampleSize - 1
            If Values.GetUpperBound(0) >= iLoopCounter Then
                Me.m_EventsArray(iLoopCounter) = Values(iLoopCounter)
            End If
        Next
        ' Covers indexes SampleSize to SampleSize + Horizon - 1, for example 36 to 47, whether or
        ' not Values was long enough to reach them.
        For iLoopCounter = Me.m_SampleSize To Me.m_SampleSize + Me.m_Horizon - 1
            Me.m_EventsArray(iLoopCounter) = 0
        Next
    End Sub
    ''' <summary>
    ''' Lets events extend into the forecast periods. Slots past the end of Values keep their
    ''' earlier contents instead of being zeroed.
    ''' </summary>
    Public Sub SetEventArrayValuesHistoryAndHorizon(ByVal Values() As Double)
        If (Me.m_EventsArray Is Nothing) Then
            Throw New Exception("Events Array has not been initialized")
        End If
        Dim iLoopCounter As Integer
        For iLoopCounter = 0 To Me.m_SampleSize + Me.m_Horizon - 1
            If Values.GetUpperBound(0) >= iLoopCounter Then
                Me.m_EventsArray(iLoopCounter) = Values(iLoopCounter)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same pattern as the history-only event setter, but applied to weights; the forecast slots
    ''' are set to 0.
    ''' </summary>
    Public Sub SetWeightArrayValuesHistoryOnly(ByVal Values() As Double)
        ' A non-Nothing events array signals that InitializeArrays has run, so the weights buffer
        ' is created here at the same SampleSize + Horizon length. Without that, the next check
        ' throws.
        If (Me.m_WeightsArray Is Nothing) AndAlso Not (Me.m_EventsArray Is Nothing) Then
            Me.m_WeightsArray = CType(Array.CreateInstance(GetType(Double), Me.m_SampleSize + Me.m_Horizon), Double())
        End If
        If (Me.m_WeightsArray Is Nothing) Then
            Throw New Exception("Weights Array has not been initialized")
        End If
        Dim iLoopCounter As Integer
        For iLoopCounter = 0 To Me.m_SampleSize - 1
            If Values.GetUpperBound(0) >= iLoopCounter Then
                Me.m_WeightsArray(iLoopCounter) = Values(iLoopCounter)
            End If
        Next
        For iLoopCounter = Me.m_SampleSize To Me.m_SampleSize + Me.m_Horizon - 1
            Me.m_WeightsArray(iLoopCounter) = 0
        Next
    End Sub
    ''' <summary>
    ''' Allocates lazily in the same way as the history-only version, then copies across the full
    ''' history plus horizon range without zeroing anything afterwards.
    ''' </summary>
    Public Sub SetWeightArrayValuesHistoryAndHorizon(ByVal Values() As Double)
        If (Me.m_WeightsArray Is Nothing) AndAlso Not (Me.m_EventsArray Is Nothing) Then
            Me.m_WeightsArray = CType(Array.CreateInstance(GetType(Double), Me.m_SampleSize + Me.m_Horizon), Double())
        End If
        If (Me.m_WeightsArray Is Nothing) Then
            Throw New Exception("Weights Array has not been initialized")
        End If
        Dim iLoopCounter As Integer
        For iLoopCounter = 0 To Me.m_SampleSize + Me.m_Horizon - 1
            If Values.GetUpperBound(0) >= iLoopCounter Then
                Me.m_WeightsArray(iLoopCounter) = Values(iLoopCounter)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Supplies the smoothing state with working buffers sized from m_Series. It therefore has to
    ''' run after m_Series.Initialize, as RunTheForecast does.
    ''' </summary>
    Private Sub PopulateSmstate(ByRef Smstate As FpLib.clsSmstate)

        Dim imodellen As Integer
        Dim arbuf, arseas, a, f As Double()

        ' Exercise the initialization function.
        imodellen = m_Series.nLen + m_Series.nHorizon

        ' arbuf holds one cycle (nPpc elements), and arseas spans the full model length of history
        ' plus horizon.
        arbuf = New Double(m_Series.nPpc - 1) {}
        arseas = New Double(imodellen - 1) {}

        ' VB's upper-bound syntax makes a and f one element longer than the model length; with
        ' nLen 36 and nHorizon 12 they hold 49 elements against 48 for arseas.
        a = New Double(imodellen) {}
        f = New Double(imodellen) {}
        Smstate.Initialize(m_Series.nPpc, imodellen, arbuf, arseas, a, f)
    End Sub
    ''' <summary>
    ''' Requires InitializeArrays and SetTheModel beforehand, since the buffers and model objects
    ''' passed on here are created there. The result code of the engine call is not checked.
    ''' </summary>
    Public Sub RunTheForecast()
        Dim iRetVal As Integer = 0

        ' Hands over the current SampleSize, Horizon and period settings together with every
        ' buffer; the weights may still be Nothing if no weight setter ran.
        m_Series.Initialize(Me.m_SampleSize, Me.m_Horizon, Me.m_PeriodsPerYear, Me.m_PeriodsPerCycle, Me.m_HistoryArray,
                          Me.m_EventsArray, Me.m_PointsArray, Me.m_UpperConfidenceArray, Me.m_LowerConfidenceArray,
                          Me.m_SafetyStockArray, Me.m_WeightsArray, Me.m_IndexArray, Me.m_CorrectedArray)

        ' A new smoothing state and a new statistics object are made on each run, so BuildLog
        ' always reports the latest run.
        Smstate = Nothing
        Smstate = New FpLib.clsSmstate
        PopulateSmstate(Smstate)
        m_Stdstat = New FpLib.clsStdstat
        ' The outlier settings are written on every run, after the defaults and SetTheModel, so
        ' they always take these values when the engine is called.
        m_SettingsEx.Outlier.eLogic = 2 '=ECBLEND_SIGAUTO
        m_SettingsEx.Outlier.nMaxIterations = 3  ' = Zero to disable TCD
        m_SettingsEx.Outlier.dSigmaThreshold = 2.5

        ' Fills the series outputs, m_Stdstat, Smstate and the model objects in place; one
        ' argument slot is passed as Nothing.
        Dim iResult As Integer = FpLib.clsFpLib.BfsForecastExVb(m_Series,
                                                 m_Stdstat,
                                                 m_SettingsEx,
                                                 Exsm,
                                                 Boxj,
                                                 Smav,
                                                 Dscd,
                                                 CrostonStats,
                                                 CurveFit,
                                                 Smstate,
                                                 Nothing,
                                                 Expert)


        iRetVal = 0
    End Sub
    ''' <summary>
    ''' Returns only the forecast part of the points. With SampleSize 36 and Horizon 12, series
    ''' indexes 36 to 47 become result indexes 0 to 11.
    ''' </summary>
    Public Function GetForecastedData() As Double()
        Dim aryToReturn() As Double = Nothing
        Dim iLoopCounter As Integer = 0
        Dim iLoopCounter2 As Integer = 0
        aryToReturn = CType(Array.CreateInstance(GetType(Double), Me.m_Horizon), Double())
        ' Uses the current SampleSize and Horizon, which must match the values used for the run,
        ' or the window shifts into history or past the end.
        For iLoopCounter = Me.m_SampleSize To Me.m_SampleSize + Me.m_Horizon - 1
            aryToReturn(iLoopCounter2) = Me.m_Series.GetPointDataElement(iLoopCounter)
            iLoopCounter2 = iLoopCounter2 + 1
        Next
        Return aryToReturn
    End Function
    ''' <summary>
    ''' Same window as GetForecastedData, but takes the upper-bound values produced by the run.
    ''' </summary>
    Public Function GetUpperForecastedData() As Double()
        Dim aryToReturn() As Double = Nothing
        Dim iLoopCounter As Integer = 0
        Dim iLoopCounter2 As Integer = 0
        aryToReturn = CType(Array.CreateInstance(GetType(Double), Me.m_Horizon), Double())
        For iLoopCounter = Me.m_SampleSize To Me.m_SampleSize + Me.m_Horizon - 1
            aryToReturn(iLoopCounter2) = Me.m_Series.GetUpperDataElement(iLoopCounter)
            iLoopCounter2 = iLoopCounter2 + 1
        Next
        Return aryToReturn
    End Function
    ''' <summary>
    ''' Same window again, for the lower-bound values.
    ''' </summary>
    Public Function GetLowerForecastedData() As Double()
        Dim aryToReturn() As Double = Nothing
        Dim iLoopCounter As Integer = 0
        Dim iLoopCounter2 As Integer = 0
        aryToReturn = CType(Array.CreateInstance(GetType(Double), Me.m_Horizon), Double())
        For iLoopCounter = Me.m_SampleSize To Me.m_SampleSize + Me.m_Horizon - 1
            aryToReturn(iLoopCounter2) = Me.m_Series.GetLowerDataElement(iLoopCounter)
            iLoopCounter2 = iLoopCounter2 + 1
        Next
        Return aryToReturn
    End Function
    ''' <summary>
    ''' Builds a readable report of the run. If any step throws, for example because Smstate or
    ''' m_Stdstat is still Nothing before the first run or after Cleanup, the Catch returns the
    ''' empty string assigned at the start.
    ''' </summary>
    Public Function BuildLog() As String
        Dim sbStringBuilder As New System.Text.StringBuilder
        BuildLog = ""
        Try
            sbStringBuilder.Append("Model Implemented" + vbCrLf)
            sbStringBuilder.Append("------------------------------------" + vbCrLf)
            ' Branches on the family code in m_SettingsEx. Expert selection (code 0) matches no
            ' branch, so no model name is written.
            If (m_SettingsEx.iModelFamily = 1) Then
                sbStringBuilder.Append("Exponential Smoothing" + vbCrLf)
                If (Not Exsm Is Nothing) Then
                    ' The mode label is inferred from the seasonal and trend values Exsm holds
                    ' after the run, not from the ExponentialSmoothingTypes choice given to
                    ' SetTheModel.
                    If (Exsm.seasonal = FpLib.EnumSeasonal.nonseasonal And Exsm.trend = FpLib.EnumTrend.untrended) Then
                        sbStringBuilder.Append("   Mode: SIMPLE  (Untrended and Nonseasonal)" + vbCrLf)
                    ElseIf (Exsm.seasonal = FpLib.EnumSeasonal.nonseasonal And Exsm.trend <> FpLib.EnumTrend.untrended) Then
                        sbStringBuilder.Append("   Mode: HOLT  (Trended but Nonseasonal)" + vbCrLf)
                    ElseIf (Exsm.seasonal <> FpLib.EnumSeasonal.nonseasonal And Exsm.trend <> FpLib.EnumTrend.untrended) Then
                        sbStringBuilder.Append("   Mode: WINTERS  (Trended and Seasonal)" + vbCrLf)
                    ElseIf (Exsm.seasonal = FpLib.EnumSeasonal.additive And Exsm.trend = FpLib.EnumTrend.untrended) Then
                        sbStringBuilder.Append("   Mode: WINTERS  (Additive)" + vbCrLf)
                    Else
                        sbStringBuilder.Append("   Mode: CUSTOM" + vbCrLf)
                    End If

                    sbStringBuilder.Append("   Seasonality: " + Exsm.seasonal.ToString + vbCrLf)
                    sbStringBuilder.Append("   Trend:       " + Exsm.trend.ToString + vbCrLf)
                    sbStringBuilder.Append("   Event Model: " + Exsm.xseasonal.ToString + vbCrLf)
                End If
            ElseIf (m_SettingsEx.iModelFamily = 2) Then
                sbStringBuilder.Append("Box Jenkins" + vbCrLf)
            ElseIf (m_SettingsEx.iModelFamily = 13) Then
                sbStringBuilder.Append("Custom Box Jenkins" + vbCrLf)
            ElseIf (m_SettingsEx.iModelFamily = 6) Then
                sbStringBuilder.Append("Croston" + vbCrLf)
            ElseIf (m_SettingsEx.iModelFamily = 5) Then
                sbStringBuilder.Append("Discrete" + vbCrLf)
            ElseIf (m_SettingsEx.iModelFamily = 4) Then
                sbStringBuilder.Append("Simple" + vbCrLf)
            ElseIf (m_SettingsEx.iModelFamily = 14) Then
                sbStringBuilder.Append("Very Simple" + vbCrLf)
            ElseIf (m_SettingsEx.iModelFamily = 11) Then
                sbStringBuilder.Append("Fixed Smoothing Model" + vbCrLf)
            ElseIf (m_SettingsEx.iModelFamily = 12) Then
                sbStringBuilder.Append("Curve Fitting" + vbCrLf)
            End If
            sbStringBuilder.Append(vbCrLf)

            ' These percentiles come from m_Settings. The Exsm letters come from m_SettingsEx,
            ' which SetTheModel changes and the run uses.
            sbStringBuilder.Append("Optimistic %  = " + Me.m_Settings.dUpperPercentile.ToString + vbCrLf)
            ' The same percentile values were also written into m_SettingsEx by the Populate
            ' methods.
            sbStringBuilder.Append("Pessimistic % = " + Me.m_Settings.dLowerPercentile.ToString + vbCrLf)
            sbStringBuilder.Append("Smoothing Parameters (Exsm) = " + Me.m_SettingsEx.szExsm(0).ToString + Me.m_SettingsEx.szExsm(1).ToString + vbCrLf)
            sbStringBuilder.Append(vbCrLf)

            ' Level, trend and nXsi come from the Smstate created in the most recent
            ' RunTheForecast.
            sbStringBuilder.Append("Smoothing Results" + vbCrLf)
            sbStringBuilder.Append("------------------------------------" + vbCrLf)
            sbStringBuilder.Append("Level = " + Me.Smstate.level.ToString + vbCrLf)
            sbStringBuilder.Append("Trend = " + Me.Smstate.trend.ToString + vbCrLf)
            sbStringBuilder.Append("Num Ext Sea Ind = " + Me.Smstate.nXsi.ToString + vbCrLf)
            sbStringBuilder.Append(vbCrLf)

            ' These statistics come from the m_Stdstat object created in the most recent run.
            sbStringBuilder.Append("Standard Statistics" + vbCrLf)
            sbStringBuilder.Append("------------------------------------" + vbCrLf)
            sbStringBuilder.Append("n      = " + Me.m_Stdstat.n.ToString + vbCrLf)
            sbStringBuilder.Append("ymean  = " + Me.m_Stdstat.ymean.ToString + vbCrLf)
            sbStringBuilder.Append("ysdev  = " + Me.m_Stdstat.ysdev.ToString + vbCrLf)
            sbStringBuilder.Append("bic    = " + Me.m_Stdstat.bic.ToString + vbCrLf)
            sbStringBuilder.Append("mape   = " + Me.m_Stdstat.mape.ToString + vbCrLf)
            sbStringBuilder.Append("rmserr = " + Me.m_Stdstat.rmserr.ToString + vbCrLf)
            sbStringBuilder.Append("rsq    = " + Me.m_Stdstat.rsq.ToString + vbCrLf)
            sbStringBuilder.Append(vbCrLf)
            ' The function result is assigned only here, after every Append has succeeded, so the
            ' caller gets either the whole report or an empty string.
            BuildLog = sbStringBuilder.ToString
        Catch ex As Exception

        End Try
    End Function
End Class
