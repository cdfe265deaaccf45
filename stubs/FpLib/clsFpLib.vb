' Stand-in for the FpLib forecasting engine (an outside engine that no registry serves): clsFpLib fits the model
' family the settings name to the history it is given and forecasts the horizon. Exponential smoothing (simple, Holt,
' Winters additive and multiplicative, weights searched on a grid), Box-Jenkins (AR(p) by least squares on the
' series, its first or its seasonal differences), simple moving average, curve fitting (line, quadratic,
' exponential, power growth curve), Croston's method, a discrete distribution (Poisson, negative binomial or
' binomial by the history's mean and variance), the very simple last-year models, and expert selection of the
' family with the lowest BIC of its one-step errors on the history. Event periods get an additive or multiplicative
' index per event code; outliers are detected and corrected by their residual's distance in standard deviations.
' The licence calls refuse: no key is kept and no licence is ever valid. The forecast does not ask for one: the
' callers ignore GetValidLicense's answer, as the first commit has it.
Imports System.Collections.Generic

Namespace FpLib
    Public Class clsFpLib
        ''' <summary>No key is kept: nothing unlocks the engine.</summary>
        Public Shared Sub SetTrialKey(ByVal key As String)
        End Sub

        ''' <summary>Always 0: no valid licence.</summary>
        Public Shared Function GetValidLicense() As Integer
            Return 0
        End Function

        ''' <summary>
        ''' Fits settings.iModelFamily to series' history and writes the fitted values and forecasts, their bounds at the
        ''' settings' percentiles, the safety stock, seasonal indices and corrected history into series' arrays, the
        ''' statistics into stdstat, the state into smstate and the smoothing model into exsm. Returns 0, 1 for a
        ''' series without history, 2 for an unknown family. arOutlierStat gets one entry for each outlier found.
        ''' </summary>
        Public Shared Function BfsForecastExVb(ByVal series As clsSeries, ByVal stdstat As clsStdstat, ByVal settings As clsSettingsEx,
                                               ByVal exsm As clsExsm, ByVal boxj As clsBoxj, ByVal smav As clsSmav, ByVal dscd As clsDscd,
                                               ByVal crostonStats As clsCrostonStats, ByVal cf As clsCF, ByVal smstate As clsSmstate,
                                               ByRef arOutlierStat As strOutlierStat(), ByVal expert As clsExpert) As Integer
            If series Is Nothing OrElse settings Is Nothing OrElse series.nLen < 1 OrElse series.History Is Nothing Then Return 1
            Dim n As Integer = series.nLen, h As Integer = Math.Max(0, series.nHorizon)
            Dim m As Integer = If(series.nPpc > 1, series.nPpc, 1)
            Dim y(n - 1) As Double
            Array.Copy(series.History, y, Math.Min(n, series.History.Length))
            Dim ev(n + h - 1) As Double
            If series.Events IsNot Nothing Then Array.Copy(series.Events, ev, Math.Min(ev.Length, series.Events.Length))
            Dim curve As Integer = If(cf Is Nothing, 0, cf.iCurve)
            Dim e As New Engine With {.M = m, .Ppy = If(series.nPpy > 0, series.nPpy, m), .H = h, .S = settings, .Curve = curve}

            ' Events: the history is first fitted with each event period replaced by the mean of its nearest periods
            ' without an event; each event code's index is the mean residual (or ratio) of its periods against that
            ' fit. The history without the events' effect is then fitted.
            Dim masked As Double() = CType(y.Clone(), Double())
            For t As Integer = 0 To n - 1
                If ev(t) <> 0 Then
                    Dim b As Integer = t - 1, a As Integer = t + 1
                    While b >= 0 AndAlso ev(b) <> 0
                        b -= 1
                    End While
                    While a < n AndAlso ev(a) <> 0
                        a += 1
                    End While
                    If b >= 0 OrElse a < n Then masked(t) = If(b < 0, y(a), If(a >= n, y(b), (y(a) + y(b)) / 2))
                End If
            Next
            Dim fit As Fit = e.FitFamily(settings.iModelFamily, masked)
            If fit Is Nothing Then Return 2
            Dim mult As Boolean = settings.eDefaultXSeas = EnumSeasonal.multiplicative
            Dim xsi As New Dictionary(Of Double, Double)
            For t As Integer = 0 To n - 1
                If ev(t) <> 0 AndAlso Not xsi.ContainsKey(ev(t)) Then
                    Dim sum As Double = 0, cnt As Integer = 0
                    For u As Integer = t To n - 1
                        If ev(u) = ev(t) AndAlso (Not mult OrElse fit.Fitted(u) > 0) Then
                            sum += If(mult, y(u) / fit.Fitted(u), y(u) - fit.Fitted(u))
                            cnt += 1
                        End If
                    Next
                    xsi(ev(t)) = If(cnt > 0, sum / cnt, If(mult, 1, 0))
                End If
            Next
            Dim effect As Func(Of Double, Integer, Boolean, Double) =
                Function(v As Double, t As Integer, add As Boolean) As Double
                    Dim x As Double
                    If ev(t) = 0 OrElse Not xsi.TryGetValue(ev(t), x) Then Return v
                    If mult Then Return If(add, v * x, If(x <> 0, v / x, v))
                    Return If(add, v + x, v - x)
                End Function
            If xsi.Count > 0 Then
                For t As Integer = 0 To n - 1
                    y(t) = effect(y(t), t, False)
                Next
                fit = e.FitFamily(settings.iModelFamily, y)
            End If

            ' Outliers: a residual further from the residuals' mean than dSigmaThreshold standard deviations.
            ' Detection records them; correction replaces them by the fitted value and fits again. An intermittent
            ' history has none: each of its demands stands far from the zeros around it.
            Dim found As New List(Of strOutlierStat)
            If settings.Outlier.eLogic <> EnumOutlierLogic.OUTLIER_LOGIC_NONE AndAlso Not Engine.Intermittent(y) Then
                For it As Integer = 1 To settings.Outlier.nMaxIterations
                    Dim mean As Double = 0, sd As Double = 0
                    For t As Integer = 0 To n - 1
                        mean += (y(t) - fit.Fitted(t)) / n
                    Next
                    For t As Integer = 0 To n - 1
                        sd += (y(t) - fit.Fitted(t) - mean) ^ 2 / n
                    Next
                    sd = Math.Sqrt(sd)
                    Dim any As Boolean = False
                    For t As Integer = 0 To n - 1
                        If sd > 0 AndAlso Math.Abs(y(t) - fit.Fitted(t) - mean) > settings.Outlier.dSigmaThreshold * sd Then
                            found.Add(New strOutlierStat With {.nOffset = t, .nIteration = it, .dErrorMean = mean, .dErrorStdDev = sd,
                                                               .dValue = effect(y(t), t, True), .dCorrected = effect(fit.Fitted(t), t, True)})
                            If settings.Outlier.eLogic = EnumOutlierLogic.OUTLIER_LOGIC_CORRECT Then y(t) = fit.Fitted(t)
                            any = True
                        End If
                    Next
                    If Not any OrElse settings.Outlier.eLogic <> EnumOutlierLogic.OUTLIER_LOGIC_CORRECT Then Exit For
                    fit = e.FitFamily(settings.iModelFamily, y)
                Next
            End If
            arOutlierStat = found.ToArray()

            ' Back to the caller's terms: events put back into the corrected history, the fit and the forecast.
            Dim yc(n - 1) As Double, pts(n + h - 1) As Double
            For t As Integer = 0 To n + h - 1
                If t < n Then
                    yc(t) = effect(y(t), t, True)
                    pts(t) = effect(fit.Fitted(t), t, True)
                Else
                    pts(t) = effect(fit.Fc(t - n), t, True)
                End If
            Next
            Dim st As clsStdstat = Engine.Score(yc, pts, fit.K + xsi.Count)
            If stdstat IsNot Nothing Then
                stdstat.n = st.n : stdstat.ymean = st.ymean : stdstat.ysdev = st.ysdev : stdstat.bic = st.bic
                stdstat.mape = st.mape : stdstat.rmserr = st.rmserr : stdstat.rsq = st.rsq
            End If

            Dim zu As Double = Engine.NormInv(settings.dUpperPercentile / 100), zl As Double = Engine.NormInv(settings.dLowerPercentile / 100)
            Dim floor As Double = If(settings.bNegative = 0, 0, Double.NegativeInfinity)
            Dim spread As Double = 1
            For t As Integer = 0 To n + h - 1
                If t > n Then spread += If(fit.Psi IsNot Nothing AndAlso t - n - 1 < fit.Psi.Length, fit.Psi(t - n - 1) ^ 2, 0)
                Dim up As Double, lo As Double
                If fit.Upper IsNot Nothing Then
                    up = effect(fit.Upper(t), t, True) : lo = effect(fit.Lower(t), t, True)
                Else
                    up = pts(t) + zu * st.rmserr * Math.Sqrt(spread) : lo = pts(t) + zl * st.rmserr * Math.Sqrt(spread)
                End If
                Put(series.Points, t, Math.Max(floor, pts(t)))
                Put(series.Upper, t, Math.Max(floor, up))
                Put(series.Lower, t, Math.Max(floor, lo))
                If t >= n Then Put(series.Safety, t - n, Math.Max(0, up - pts(t)))
                If fit.Seas IsNot Nothing Then Put(series.Index, t, fit.Seas(t))
                If t < n Then Put(series.Corrected, t, yc(t))
                If smstate IsNot Nothing Then
                    Put(smstate.F, t, Math.Max(floor, pts(t)))
                    If fit.Seas IsNot Nothing Then Put(smstate.Seas, t, fit.Seas(t))
                    If fit.LevelPath IsNot Nothing AndAlso t < n Then Put(smstate.A, t, fit.LevelPath(t))
                End If
            Next

            If smstate IsNot Nothing Then
                If fit.LevelPath IsNot Nothing Then
                    smstate.level = fit.Level : smstate.trend = fit.Trend
                Else
                    smstate.level = If(h > 0, fit.Fc(0), fit.Fitted(n - 1))
                    smstate.trend = If(h > 1, fit.Fc(1) - fit.Fc(0), 0)
                End If
                smstate.nXsi = xsi.Count
                If fit.Seas IsNot Nothing Then
                    For i As Integer = 0 To m - 1
                        If n - m + i >= 0 Then Put(smstate.Buf, i, fit.Seas(n - m + i))
                    Next
                End If
            End If
            If exsm IsNot Nothing Then
                exsm.trend = fit.TrendType
                exsm.seasonal = fit.SeasType
                exsm.xseasonal = If(xsi.Count > 0, settings.eDefaultXSeas, EnumSeasonal.nonseasonal)
            End If
            Return 0
        End Function

        Private Shared Sub Put(ByVal target As Double(), ByVal i As Integer, ByVal v As Double)
            If target IsNot Nothing AndAlso i >= 0 AndAlso i < target.Length Then target(i) = v
        End Sub
    End Class

    ''' <summary>One fitted model: one-step fitted values of the history, the forecast of the horizon, and what the
    ''' bounds and statistics need.</summary>
    Friend Class Fit
        Friend Fitted As Double()
        Friend Fc As Double()
        ''' <summary>Weights of the future shocks after the first: step k's error variance is sigma^2 (1 + Psi(0)^2 +
        ''' ... + Psi(k-2)^2). Nothing: the error does not grow with the step.</summary>
        Friend Psi As Double()
        Friend K As Integer
        Friend Bic As Double
        Friend Seas As Double()
        Friend LevelPath As Double()
        Friend Level, Trend As Double
        Friend TrendType As EnumTrend = EnumTrend.untrended
        Friend SeasType As EnumSeasonal = EnumSeasonal.nonseasonal
        ''' <summary>Bounds the model gives itself, every period (the discrete distributions).</summary>
        Friend Upper, Lower As Double()
    End Class

    Friend Class Engine
        Friend M, Ppy, H, Curve As Integer
        Friend S As clsSettingsEx

        Friend Function FitFamily(ByVal family As Integer, ByVal y As Double()) As Fit
            Select Case family
                Case 0 : Return Expert(y)
                Case 1
                    Dim tr As Char = S.szExsm(0), se As Char = S.szExsm(1)
                    Select Case S.eModelMode
                        Case EnumModelMode.MODE_SIMPLE : tr = "N"c : se = "N"c
                        Case EnumModelMode.MODE_HOLT : tr = "L"c : se = "N"c
                        Case EnumModelMode.MODE_WINTERS : tr = "L"c : se = "M"c
                    End Select
                    Return Smoothing(y, tr, se)
                Case 2 : Return BoxJenkins(y)
                Case 4 : Return MovingAverage(y)
                Case 5 : Return Discrete(y)
                Case 6 : Return Croston(y)
                Case 12 : Return CurveFit(y, Curve)
                Case 14 : Return VerySimple(y)
            End Select
            Return Nothing
        End Function

        ''' <summary>At least 30 percent of the periods without demand, and some demand.</summary>
        Friend Shared Function Intermittent(ByVal y As Double()) As Boolean
            Dim zeros As Integer = Array.FindAll(y, Function(v) v = 0).Length
            Return zeros >= 0.3 * y.Length AndAlso zeros < y.Length
        End Function

        ''' <summary>Every family that needs no settings of its own: Croston only for an intermittent history, the
        ''' discrete distributions only for counts. The lowest BIC wins.</summary>
        Private Function Expert(ByVal y As Double()) As Fit
            Dim all As New List(Of Fit) From {Smoothing(y, "*"c, "*"c), BoxJenkins(y), MovingAverage(y), CurveFit(y, 0)}
            If Intermittent(y) Then all.Add(Croston(y))
            If Array.TrueForAll(y, Function(v) v >= 0 AndAlso v = Math.Floor(v)) Then all.Add(Discrete(y))
            Return Best(all)
        End Function

        Private Shared Function Best(ByVal fits As IEnumerable(Of Fit)) As Fit
            Dim b As Fit = Nothing
            For Each f As Fit In fits
                If f IsNot Nothing AndAlso (b Is Nothing OrElse f.Bic < b.Bic) Then b = f
            Next
            Return b
        End Function

        Private Function Finish(ByVal y As Double(), ByVal f As Fit) As Fit
            f.Bic = Score(y, f.Fitted, f.K).bic
            Return f
        End Function

        Private Function Grid() As List(Of Double)
            Dim g As New List(Of Double), stp As Double = If(S.bQuick, 0.1, 0.05)
            Dim a As Double = stp
            While a < 0.96
                g.Add(Math.Round(a, 2))
                a += stp
            End While
            Return g
        End Function

        ''' <summary>Exponential smoothing: every trend and season the letters allow that the data support, each with the
        ''' weights of least squared one-step error; the lowest BIC wins.</summary>
        Private Function Smoothing(ByVal y As Double(), ByVal trendLetter As Char, ByVal seasLetter As Char) As Fit
            Dim n As Integer = y.Length
            Dim positive As Boolean = True
            For Each v As Double In y
                If v <= 0 Then positive = False
            Next
            Dim trends As New List(Of Boolean), seasons As New List(Of Char)
            If trendLetter <> "N"c Then trends.Add(True)
            If trendLetter = "N"c OrElse trendLetter = "*"c Then trends.Add(False)
            Dim canSeason As Boolean = M > 1 AndAlso n >= 2 * M
            For Each c As Char In If(seasLetter = "*"c, "NAM", CStr(seasLetter))
                If c = "N"c OrElse (canSeason AndAlso (c = "A"c OrElse (c = "M"c AndAlso positive))) Then seasons.Add(c)
            Next
            If seasons.Count = 0 Then seasons.Add(If(canSeason AndAlso seasLetter = "M"c, "A"c, "N"c))
            Dim g As List(Of Double) = Grid()
            Dim fits As New List(Of Fit)
            For Each tr As Boolean In trends
                For Each se As Char In seasons
                    Dim bestF As Fit = Nothing, bestSse As Double = Double.MaxValue
                    For Each a As Double In g
                        For Each b As Double In If(tr, g, New List(Of Double) From {0})
                            For Each c As Double In If(se <> "N"c, g, New List(Of Double) From {0})
                                Dim f As Fit = Winters(y, tr, se, a, b, c)
                                Dim sse As Double = 0
                                For t As Integer = 0 To n - 1
                                    sse += (y(t) - f.Fitted(t)) ^ 2
                                Next
                                If sse < bestSse Then bestSse = sse : bestF = f
                            Next
                        Next
                    Next
                    fits.Add(Finish(y, bestF))
                Next
            Next
            Return Best(fits)
        End Function

        ''' <summary>One smoothing pass with weights a (level), b (trend), c (season). The start: the first cycle's mean
        ''' and the slope between the first two cycles, season indices from the cycles' detrended values.</summary>
        Private Function Winters(ByVal y As Double(), ByVal trended As Boolean, ByVal se As Char, ByVal a As Double, ByVal b As Double, ByVal c As Double) As Fit
            Dim n As Integer = y.Length, mm As Integer = If(se = "N"c, 1, M)
            Dim mult As Boolean = se = "M"c
            Dim idx(mm - 1) As Double
            Dim lev As Double, tr As Double = 0
            If se = "N"c Then
                If trended AndAlso n > 1 Then tr = (y(Math.Min(n - 1, 3)) - y(0)) / Math.Min(n - 1, 3)
                lev = y(0) - tr
            Else
                Dim c0 As Double = 0, c1 As Double = 0
                For i As Integer = 0 To M - 1
                    c0 += y(i) / M : c1 += y(M + i) / M
                Next
                If trended Then tr = (c1 - c0) / M
                Dim cycles As Integer = n \ M
                For k As Integer = 0 To cycles - 1
                    Dim cm As Double = 0
                    For i As Integer = 0 To M - 1
                        cm += y(k * M + i) / M
                    Next
                    For i As Integer = 0 To M - 1
                        Dim base As Double = cm + tr * (i - (M - 1) / 2.0)
                        idx(i) += If(mult, If(base <> 0, y(k * M + i) / base, 1), y(k * M + i) - base) / cycles
                    Next
                Next
                lev = c0 - tr * (M + 1) / 2.0
            End If
            If se = "N"c Then idx(0) = If(mult, 1, 0)
            Dim f As New Fit With {.Fitted = New Double(n - 1) {}, .Fc = New Double(H - 1) {}, .Seas = New Double(n + H - 1) {},
                                   .LevelPath = New Double(n - 1) {}, .Psi = New Double(Math.Max(0, H - 1)) {},
                                   .TrendType = If(trended, EnumTrend.linear, EnumTrend.untrended),
                                   .SeasType = If(se = "A"c, EnumSeasonal.additive, If(mult, EnumSeasonal.multiplicative, EnumSeasonal.nonseasonal)),
                                   .K = 2 + If(trended, 2, 0) + If(se = "N"c, 0, M)}
            For t As Integer = 0 To n - 1
                Dim si As Double = idx(t Mod mm)
                f.Seas(t) = si
                f.Fitted(t) = If(mult, (lev + tr) * si, lev + tr + si)
                Dim newLev As Double = a * If(mult, If(si <> 0, y(t) / si, y(t)), y(t) - si) + (1 - a) * (lev + tr)
                tr = If(trended, b * (newLev - lev) + (1 - b) * tr, 0)
                lev = newLev
                If se <> "N"c Then idx(t Mod mm) = c * If(mult, If(lev <> 0, y(t) / lev, si), y(t) - lev) + (1 - c) * si
                f.LevelPath(t) = lev
            Next
            For k As Integer = 1 To H
                Dim si As Double = idx((n - 1 + k) Mod mm)
                f.Seas(n + k - 1) = si
                f.Fc(k - 1) = If(mult, (lev + k * tr) * si, lev + k * tr + si)
            Next
            For j As Integer = 1 To f.Psi.Length
                f.Psi(j - 1) = a * (1 + j * b) + If(se <> "N"c AndAlso j Mod M = 0, c * (1 - a), 0)
            Next
            f.Level = lev : f.Trend = tr
            Return f
        End Function

        ''' <summary>Box-Jenkins: AR(p), p up to 3, fitted by least squares to the series, its first differences or its
        ''' seasonal differences; the lowest BIC wins. The series' mean, or a drift where bConst asks for one, is the
        ''' constant.</summary>
        Private Function BoxJenkins(ByVal y As Double()) As Fit
            Dim n As Integer = y.Length
            Dim fits As New List(Of Fit)
            Dim lags As New List(Of Integer) From {0, 1}
            If M > 1 AndAlso n >= 2 * M + 4 Then lags.Add(M)
            For Each d As Integer In lags
                If n - d < 2 Then Continue For
                Dim w(n - d - 1) As Double
                For t As Integer = 0 To w.Length - 1
                    w(t) = y(t + d) - If(d > 0, y(t), 0)
                Next
                Dim useC As Boolean = d = 0 OrElse S.bConst <> 0
                For p As Integer = 0 To Math.Min(3, w.Length \ 4)
                    Dim cols As Integer = p + If(useC, 1, 0), rows As Integer = w.Length - p
                    If rows <= cols Then Continue For
                    Dim x(rows - 1, Math.Max(cols, 1) - 1) As Double, r(rows - 1) As Double
                    For t As Integer = p To w.Length - 1
                        For j As Integer = 1 To p
                            x(t - p, j - 1) = w(t - j)
                        Next
                        If useC Then x(t - p, p) = 1
                        r(t - p) = w(t)
                    Next
                    Dim coef As Double() = If(cols > 0, LeastSquares(x, r, cols), New Double() {})
                    If coef Is Nothing Then Continue For
                    ' The level form y(t) = c + sum phi*(i) y(t - i): (1 - sum phi(j) B^j)(1 - B^d).
                    Dim phi(p + d) As Double
                    For j As Integer = 1 To p
                        phi(j) += coef(j - 1)
                        If d > 0 Then phi(j + d) -= coef(j - 1)
                    Next
                    If d > 0 Then phi(d) += 1
                    Dim cst As Double = If(useC, coef(p), 0)
                    Dim ext(n + H - 1) As Double, f As New Fit With {.Fitted = New Double(n - 1) {}, .Fc = New Double(H - 1) {}, .K = cols}
                    Array.Copy(y, ext, n)
                    For t As Integer = 0 To n + H - 1
                        Dim v As Double
                        If t < p + d Then
                            v = If(t > 0, y(t - 1), y(0))
                        Else
                            v = cst
                            For i As Integer = 1 To p + d
                                v += phi(i) * ext(t - i)
                            Next
                        End If
                        If t < n Then f.Fitted(t) = v Else ext(t) = v : f.Fc(t - n) = v
                    Next
                    f.Psi = New Double(Math.Max(0, H - 1)) {}
                    Dim psi(H) As Double
                    psi(0) = 1
                    For j As Integer = 1 To H - 1
                        For i As Integer = 1 To Math.Min(j, p + d)
                            psi(j) += phi(i) * psi(j - i)
                        Next
                        f.Psi(j - 1) = psi(j)
                    Next
                    fits.Add(Finish(y, f))
                Next
            Next
            Return Best(fits)
        End Function

        ''' <summary>Simple moving average of nSma terms, or of the number of terms (up to 24) with the lowest BIC.</summary>
        Private Function MovingAverage(ByVal y As Double()) As Fit
            Dim n As Integer = y.Length
            Dim fits As New List(Of Fit)
            Dim lo As Integer = If(S.nSma > 0, S.nSma, 1), hi As Integer = If(S.nSma > 0, S.nSma, Math.Max(1, Math.Min(n - 1, 24)))
            For nn As Integer = lo To hi
                Dim f As New Fit With {.Fitted = New Double(n - 1) {}, .Fc = New Double(H - 1) {}, .K = 1}
                For t As Integer = 0 To n
                    Dim sum As Double = 0, cnt As Integer = 0
                    For i As Integer = Math.Max(0, t - nn) To t - 1
                        sum += y(i) : cnt += 1
                    Next
                    Dim v As Double = If(cnt > 0, sum / cnt, y(0))
                    If t < n Then
                        f.Fitted(t) = v
                    Else
                        For k As Integer = 0 To H - 1
                            f.Fc(k) = v
                        Next
                    End If
                Next
                fits.Add(Finish(y, f))
            Next
            Return Best(fits)
        End Function

        ''' <summary>Curve fitting by least squares over t = 1..n: 1 line, 2 quadratic, 3 exponential (in logs), 4 power
        ''' growth curve (in logs of both); 0 takes the lowest BIC of those the data allow.</summary>
        Private Function CurveFit(ByVal y As Double(), ByVal curve As Integer) As Fit
            Dim n As Integer = y.Length
            Dim positive As Boolean = True
            For Each v As Double In y
                If v <= 0 Then positive = False
            Next
            Dim fits As New List(Of Fit)
            For kind As Integer = 1 To 4
                If curve <> 0 AndAlso kind <> curve Then Continue For
                Dim cols As Integer = If(kind = 2, 3, 2)
                If n <= cols OrElse (kind >= 3 AndAlso Not positive) Then Continue For
                Dim x(n - 1, cols - 1) As Double, r(n - 1) As Double
                For t As Integer = 1 To n
                    x(t - 1, 0) = 1
                    x(t - 1, 1) = If(kind = 4, Math.Log(t), t)
                    If kind = 2 Then x(t - 1, 2) = CDbl(t) * t
                    r(t - 1) = If(kind >= 3, Math.Log(y(t - 1)), y(t - 1))
                Next
                Dim c As Double() = LeastSquares(x, r, cols)
                If c Is Nothing Then Continue For
                Dim f As New Fit With {.Fitted = New Double(n - 1) {}, .Fc = New Double(H - 1) {}, .K = cols}
                For t As Integer = 1 To n + H
                    Dim v As Double
                    Select Case kind
                        Case 1 : v = c(0) + c(1) * t
                        Case 2 : v = c(0) + c(1) * t + c(2) * t * t
                        Case 3 : v = Math.Exp(c(0) + c(1) * t)
                        Case Else : v = Math.Exp(c(0) + c(1) * Math.Log(t))
                    End Select
                    If t <= n Then f.Fitted(t - 1) = v Else f.Fc(t - n - 1) = v
                Next
                fits.Add(Finish(y, f))
            Next
            If fits.Count = 0 Then fits.Add(Finish(y, Flat(y, y(n - 1), 1)))
            Return Best(fits)
        End Function

        Private Function Flat(ByVal y As Double(), ByVal v As Double, ByVal k As Integer) As Fit
            Dim f As New Fit With {.Fitted = New Double(y.Length - 1) {}, .Fc = New Double(H - 1) {}, .K = k}
            For t As Integer = 0 To y.Length - 1
                f.Fitted(t) = v
            Next
            For t As Integer = 0 To H - 1
                f.Fc(t) = v
            Next
            Return f
        End Function

        ''' <summary>Croston's method: demand sizes and the intervals between demands smoothed apart (weight with the
        ''' lowest squared one-step error, 0.05 to 0.5); the forecast is size / interval, the mean demand per period.</summary>
        Private Function Croston(ByVal y As Double()) As Fit
            Dim n As Integer = y.Length, first As Integer = Array.FindIndex(y, Function(v) v <> 0)
            If first < 0 Then Return Finish(y, Flat(y, 0, 1))
            Dim bestF As Fit = Nothing, bestSse As Double = Double.MaxValue
            For Each a As Double In New Double() {0.05, 0.1, 0.15, 0.2, 0.25, 0.3, 0.35, 0.4, 0.45, 0.5}
                Dim z As Double = y(first), q As Double = first + 1, gap As Integer = 1
                Dim f As New Fit With {.Fitted = New Double(n - 1) {}, .Fc = New Double(H - 1) {}, .K = 3, .Psi = New Double(Math.Max(0, H - 1)) {}}
                Dim sse As Double = 0
                For t As Integer = 0 To n - 1
                    f.Fitted(t) = z / q
                    sse += (y(t) - f.Fitted(t)) ^ 2
                    If y(t) <> 0 Then
                        z += a * (y(t) - z) : q += a * (gap - q) : gap = 1
                    Else
                        gap += 1
                    End If
                Next
                For k As Integer = 0 To H - 1
                    f.Fc(k) = z / q
                Next
                For k As Integer = 0 To f.Psi.Length - 1
                    f.Psi(k) = a
                Next
                If sse < bestSse Then bestSse = sse : bestF = f
            Next
            Return Finish(y, bestF)
        End Function

        ''' <summary>Discrete: the history's mean as the forecast; the bounds are the percentiles of a Poisson
        ''' distribution, a negative binomial where the variance is larger, a binomial where it is smaller.</summary>
        Private Function Discrete(ByVal y As Double()) As Fit
            Dim n As Integer = y.Length, mean As Double = 0, var As Double = 0
            For Each v As Double In y
                mean += v / n
            Next
            For Each v As Double In y
                var += (v - mean) ^ 2 / n
            Next
            Dim dist As EnumDiscreteDists = EnumDiscreteDists.poisson
            If var > mean * 1.05 Then dist = EnumDiscreteDists.negative_binomial
            If var < mean * 0.95 AndAlso var > 0 Then dist = EnumDiscreteDists.binomial
            Dim f As Fit = Flat(y, mean, If(dist = EnumDiscreteDists.poisson, 1, 2))
            Dim up As Double = Quantile(dist, mean, var, S.dUpperPercentile / 100), lo As Double = Quantile(dist, mean, var, S.dLowerPercentile / 100)
            f.Upper = New Double(n + H - 1) {} : f.Lower = New Double(n + H - 1) {}
            For t As Integer = 0 To n + H - 1
                f.Upper(t) = up : f.Lower(t) = lo
            Next
            Return Finish(y, f)
        End Function

        ''' <summary>The smallest count whose cumulative probability reaches p.</summary>
        Private Shared Function Quantile(ByVal dist As EnumDiscreteDists, ByVal mean As Double, ByVal var As Double, ByVal p As Double) As Double
            If mean <= 0 Then Return 0
            Dim pr As Double, cum As Double, ratio As Func(Of Integer, Double)
            Select Case dist
                Case EnumDiscreteDists.negative_binomial
                    Dim r As Double = mean * mean / (var - mean), q As Double = r / (r + mean)
                    pr = q ^ r : ratio = Function(k) (k - 1 + r) / k * (1 - q)
                Case EnumDiscreteDists.binomial
                    Dim trials As Integer = Math.Max(1, CInt(Math.Round(mean * mean / (mean - var)))), q As Double = Math.Min(1, mean / trials)
                    If q >= 1 Then Return trials
                    pr = (1 - q) ^ trials : ratio = Function(k) If(k > trials, 0, (trials - k + 1) / k * q / (1 - q))
                Case Else
                    pr = Math.Exp(-mean) : ratio = Function(k) mean / k
            End Select
            cum = pr
            Dim kk As Integer = 0
            While cum < p AndAlso kk < 100000 AndAlso (pr > 0 OrElse kk < mean)
                kk += 1
                pr *= ratio(kk)
                cum += pr
            End While
            Return kk
        End Function

        ''' <summary>Very simple models: each period is the same period a year (Ppy periods) before, plus dVSValue percent
        ''' or plus dVSValue, or the fixed value dVSValue.</summary>
        Private Function VerySimple(ByVal y As Double()) As Fit
            Dim n As Integer = y.Length, lag As Integer = Math.Max(1, Ppy)
            Dim fixedValue As Boolean = S.bVSPercent = 0 AndAlso S.bVSIncrement = 0
            Dim rule As Func(Of Double, Double) =
                Function(b As Double) If(S.bVSPercent <> 0, b * (1 + S.dVSValue / 100), If(S.bVSIncrement <> 0, b + S.dVSValue, S.dVSValue))
            Dim ext(n + H - 1) As Double
            Array.Copy(y, ext, n)
            Dim f As New Fit With {.Fitted = New Double(n - 1) {}, .Fc = New Double(H - 1) {}, .K = 1, .Psi = New Double(Math.Max(0, H - 1)) {}}
            For t As Integer = 0 To n + H - 1
                Dim b As Double = If(t >= lag, ext(t - lag), If(t < n, If(t > 0, y(t - 1), y(0)), y(n - 1)))
                If t < n Then f.Fitted(t) = rule(b) Else ext(t) = rule(b) : f.Fc(t - n) = ext(t)
            Next
            For j As Integer = 1 To f.Psi.Length
                f.Psi(j - 1) = If(Not fixedValue AndAlso j Mod lag = 0, 1, 0)
            Next
            Return Finish(y, f)
        End Function

        ''' <summary>Least squares by the normal equations; Nothing where they are singular.</summary>
        Private Shared Function LeastSquares(ByVal x As Double(,), ByVal r As Double(), ByVal cols As Integer) As Double()
            Dim a(cols - 1, cols) As Double
            For i As Integer = 0 To r.Length - 1
                For j As Integer = 0 To cols - 1
                    For k As Integer = 0 To cols - 1
                        a(j, k) += x(i, j) * x(i, k)
                    Next
                    a(j, cols) += x(i, j) * r(i)
                Next
            Next
            For c As Integer = 0 To cols - 1
                Dim piv As Integer = c
                For i As Integer = c + 1 To cols - 1
                    If Math.Abs(a(i, c)) > Math.Abs(a(piv, c)) Then piv = i
                Next
                If Math.Abs(a(piv, c)) < 0.000000000001 Then Return Nothing
                For k As Integer = 0 To cols
                    Dim tmp As Double = a(c, k) : a(c, k) = a(piv, k) : a(piv, k) = tmp
                Next
                For i As Integer = 0 To cols - 1
                    If i <> c Then
                        Dim fac As Double = a(i, c) / a(c, c)
                        For k As Integer = c To cols
                            a(i, k) -= fac * a(c, k)
                        Next
                    End If
                Next
            Next
            Dim sol(cols - 1) As Double
            For c As Integer = 0 To cols - 1
                sol(c) = a(c, cols) / a(c, c)
            Next
            Return sol
        End Function

        ''' <summary>Statistics of the fitted values against the history; bic = n ln(SSE / n) + k ln(n).</summary>
        Friend Shared Function Score(ByVal y As Double(), ByVal fitted As Double(), ByVal k As Integer) As clsStdstat
            Dim n As Integer = y.Length, st As New clsStdstat With {.n = n}
            Dim sse As Double = 0, sst As Double = 0, ape As Double = 0, nape As Integer = 0
            For t As Integer = 0 To n - 1
                st.ymean += y(t) / n
            Next
            For t As Integer = 0 To n - 1
                sse += (y(t) - fitted(t)) ^ 2
                sst += (y(t) - st.ymean) ^ 2
                If y(t) <> 0 Then ape += Math.Abs((y(t) - fitted(t)) / y(t)) : nape += 1
            Next
            st.ysdev = If(n > 1, Math.Sqrt(sst / (n - 1)), 0)
            st.rmserr = Math.Sqrt(sse / n)
            st.mape = If(nape > 0, 100 * ape / nape, 0)
            st.rsq = If(sst > 0, 1 - sse / sst, 0)
            st.bic = n * Math.Log(Math.Max(sse / n, 0.0000000001)) + k * Math.Log(n)
            Return st
        End Function

        ''' <summary>The standard normal quantile of p (Abramowitz and Stegun 26.2.23, error below 4.5e-4).</summary>
        Friend Shared Function NormInv(ByVal p As Double) As Double
            p = Math.Min(Math.Max(p, 0.000001), 0.999999)
            Dim q As Double = If(p < 0.5, p, 1 - p)
            Dim t As Double = Math.Sqrt(-2 * Math.Log(q))
            Dim z As Double = t - (2.515517 + 0.802853 * t + 0.010328 * t * t) / (1 + 1.432788 * t + 0.189269 * t * t + 0.001308 * t * t * t)
            Return If(p < 0.5, -z, z)
        End Function
    End Class
End Namespace
