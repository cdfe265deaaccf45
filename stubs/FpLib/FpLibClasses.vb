' Stand-in for the FpLib forecasting engine (an outside engine that no registry serves): the series, settings,
' statistics and model objects that 039's ForecastLogic hands to clsFpLib.BfsForecastExVb. 038_FpLib holds the
' engine's enums and structs. Only the members the callers use are here.

Namespace FpLib
    ''' <summary>
    ''' The series of one run. The arrays stay the caller's: the engine writes the fitted and forecast values, the bounds,
    ''' the safety stock, the seasonal indices and the corrected history into them.
    ''' </summary>
    Public Class clsSeries
        Public nLen As Integer
        Public nHorizon As Integer
        Public nPpc As Integer
        Friend nPpy As Integer
        Friend History, Events, Points, Upper, Lower, Safety, Weights, Index, Corrected As Double()

        ''' <summary>nLen history periods and nHorizon forecast periods; nPpy periods make a year, nPpc a season's cycle.
        ''' Points, Upper, Lower, Events and Index cover nLen + nHorizon periods, Safety the horizon, Corrected the
        ''' history. Weights and Events may be Nothing; the fits weigh every period alike.</summary>
        Public Sub Initialize(ByVal nLen As Integer, ByVal nHorizon As Integer, ByVal nPpy As Integer, ByVal nPpc As Integer,
                              ByVal history As Double(), ByVal events As Double(), ByVal points As Double(),
                              ByVal upper As Double(), ByVal lower As Double(), ByVal safety As Double(),
                              ByVal weights As Double(), ByVal index As Double(), ByVal corrected As Double())
            Me.nLen = nLen
            Me.nHorizon = nHorizon
            Me.nPpy = nPpy
            Me.nPpc = nPpc
            Me.History = history
            Me.Events = events
            Me.Points = points
            Me.Upper = upper
            Me.Lower = lower
            Me.Safety = safety
            Me.Weights = weights
            Me.Index = index
            Me.Corrected = corrected
        End Sub

        Public Function GetPointDataElement(ByVal i As Integer) As Double
            Return Points(i)
        End Function

        Public Function GetUpperDataElement(ByVal i As Integer) As Double
            Return Upper(i)
        End Function

        Public Function GetLowerDataElement(ByVal i As Integer) As Double
            Return Lower(i)
        End Function
    End Class

    ''' <summary>
    ''' The settings of a run. iModelFamily: 0 expert selection, 1 exponential smoothing, 2 Box-Jenkins, 4 simple moving
    ''' average, 5 discrete, 6 Croston, 12 curve fitting, 14 very simple models. szExsm holds the smoothing letters:
    ''' (0) trend N none, L linear, * choose; (1) season N none, A additive, M multiplicative, * choose.
    ''' dPow, bManualTransform, eSeasSimp, nSeasSimpBucketSize, nSeasSimpPpc, nFixedAfter and bVSDelta are kept but
    ''' change nothing here: the callers set them to their neutral values.
    ''' </summary>
    Public Class clsSettings
        Public iModelFamily As Integer
        Public szExsm As Char() = New Char() {"*"c, "*"c, "\"c}
        ''' <summary>The bounds' percentiles, e.g. 97.5 and 2.5.</summary>
        Public dUpperPercentile As Double = 97.5
        Public dLowerPercentile As Double = 2.5
        ''' <summary>Non-zero: a differenced Box-Jenkins model keeps its constant (a drift).</summary>
        Public bConst As Integer
        ''' <summary>Zero: no value the engine writes is below zero.</summary>
        Public bNegative As Integer
        ''' <summary>True: the smoothing weights are searched on a coarser grid.</summary>
        Public bQuick As Boolean
        Public dPow As Double = 1
        ''' <summary>Terms of the moving average; 0 lets the fit choose.</summary>
        Public nSma As Integer
    End Class

    ''' <summary>The outlier settings: the logic, how many passes, and how many standard deviations make an outlier.</summary>
    Public Structure strOutlierSettings
        Public eLogic As EnumOutlierLogic
        Public nMaxIterations As Integer
        Public dSigmaThreshold As Double
    End Structure

    Public Class clsSettingsEx
        Inherits clsSettings
        ''' <summary>Smoothing mode: MODE_SIMPLE, MODE_HOLT and MODE_WINTERS fix the model; any other mode follows szExsm.</summary>
        Public eModelMode As EnumModelMode = EnumModelMode.MODE_AUTO
        ''' <summary>How event periods act: multiplicative scales the level, any other value adds to it.</summary>
        Public eDefaultXSeas As EnumSeasonal = EnumSeasonal.additive
        Public eSeasSimp As EnumModelMode = EnumModelMode.MODE_AUTO
        Public Outlier As strOutlierSettings
        ''' <summary>Very simple models: non-zero bVSPercent gives last year plus dVSValue percent, else non-zero
        ''' bVSIncrement gives last year plus dVSValue, else the forecast is dVSValue itself.</summary>
        Public bVSPercent As Integer
        Public bVSIncrement As Integer
        Public bVSDelta As Integer
        Public dVSValue As Double
        Public bManualTransform As Integer
        Public nFixedAfter As Integer = -1
        Public nSeasSimpBucketSize As Integer = 1
        Public nSeasSimpPpc As Integer
    End Class

    ''' <summary>Fit statistics of the run, over the history: one-step errors of the chosen model.</summary>
    Public Class clsStdstat
        Public n As Integer
        Public ymean As Double
        Public ysdev As Double
        Public bic As Double
        Public mape As Double
        Public rmserr As Double
        Public rsq As Double
    End Class

    ''' <summary>The model's state at the end of the history, and the buffers the engine fills: arbuf the last cycle's
    ''' seasonal indices, arseas each period's seasonal index, a each period's level, f each period's fitted or
    ''' forecast value.</summary>
    Public Class clsSmstate
        Public level As Double
        Public trend As Double
        ''' <summary>How many event (extra seasonal) indices the run estimated.</summary>
        Public nXsi As Integer
        Friend Buf, Seas, A, F As Double()

        Public Sub Initialize(ByVal nPpc As Integer, ByVal nModelLen As Integer, ByVal arbuf As Double(), ByVal arseas As Double(),
                              ByVal a As Double(), ByVal f As Double())
            Buf = arbuf
            Seas = arseas
            Me.A = a
            Me.F = f
        End Sub
    End Class

    ''' <summary>The exponential smoothing model that was fitted: trend, season, and how events act.</summary>
    Public Class clsExsm
        Public trend As EnumTrend
        Public seasonal As EnumSeasonal
        Public xseasonal As EnumSeasonal
    End Class

    ''' <summary>Curve fitting: iCurve 0 chooses by fit, 1 straight line, 2 quadratic, 3 exponential, 4 growth curve
    ''' (a power curve a * t ^ b).</summary>
    Public Class clsCF
        Public iCurve As Integer
    End Class

    ''' <summary>Handed in by the caller for the Box-Jenkins model; the caller reads nothing back.</summary>
    Public Class clsBoxj
    End Class

    ''' <summary>Handed in by the caller for the moving average; the caller reads nothing back.</summary>
    Public Class clsSmav
    End Class

    ''' <summary>Handed in by the caller for the discrete model; the caller reads nothing back.</summary>
    Public Class clsDscd
    End Class

    ''' <summary>Handed in by the caller for Croston's method; the caller reads nothing back.</summary>
    Public Class clsCrostonStats
    End Class

    ''' <summary>Handed in by the caller for expert selection; the caller reads nothing back.</summary>
    Public Class clsExpert
    End Class
End Namespace
