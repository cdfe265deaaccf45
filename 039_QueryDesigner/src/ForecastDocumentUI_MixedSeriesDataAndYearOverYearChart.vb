' Builds the tables behind the form's trend charts from the underlying data rows that match the
' pivot cell the user clicked. The mixed-series builder picks rows whose group key equals the
' cell's key. It sums their chosen measure per date bucket and value type, then splits the result
' into history, forecast, optimistic and pessimistic tables. All four tables share one schema of
' DateCode, ValueType and Value. The year-over-year chart fills its data through a separate
' builder and applies the saved view's display settings. It then binds the form-level forecast
' table, whose ValueType column splits the lines. Both methods catch any exception and show its
' message in a box instead of passing it to the caller.
Imports BrasaZa
Imports DevExpress.Utils
Imports DevExpress.Utils.Menu
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.PivotGrid
Imports DevExpress.XtraPivotGrid
Imports CommonFunctionsRw
Imports System.Collections.Generic
Imports System.XML
Imports DevExpress.XtraCharts
Imports QueryDesigner.Documents
Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Local Variables"

    'Chart tables

#End Region

#Region "Constants"
#End Region

#Region "Chart Handlers"

    ''' <summary>
    ''' ChartMessage is passed by reference into BuildGridGroupKey, so anything that call writes
    ''' there reaches this method's caller. The four chart tables are form-level fields, rebuilt on
    ''' every call after ClearChartDataTables runs.
    ''' </summary>
    Private Sub BuildMixedSeriesChartDataTable(ByVal ea As PivotCellEventArgs, ByRef ChartMessage As String)

        Dim dc As DataColumn = Nothing
        Dim dr As DataRow = Nothing
        Dim qEnum As PivotDrillDownDataSource = Nothing
        Dim ExpandedRow As PivotDrillDownDataRow = Nothing

        'Chart Data Element Series List
        Dim SL As New SortedList
        ' The key joins the Julian form of the date bucket with the value type. For example, a
        ' bucket and "Forecast" give "<julian>Forecast". Rows sharing both parts fold into one
        ' element, and the SortedList orders elements by this string.
        Dim SLKey As String = ""

        ''Criteria Variables
        Dim dKey As String = ""

        ''Copy Variables
        Dim dc_Epoch As Date
        ' This holds the measure for one matching row and is reset before each row, so a null
        ' column contributes 0 rather than a value left over from the previous row.
        Dim mValueTotal As Decimal = 0

        ''Leg Break Detection
        Dim ArgumentFieldList As New ArrayList
        Dim TrendedTE As TrendedChartDataElement
        Dim fTotalTE As TrendedChartDataElement
        ' This stays True until the first non-history, non-optimistic, non-pessimistic element is
        ' met in the multi-series pass. The final flush also tests it, so no empty ForecastTotal
        ' is added when no such element exists.
        Dim bEpochBreakOk As Boolean = True
        Dim dc_Epoch_Leg_Break As Date
        Dim mValueTotal_Leg_Break As Decimal = 0
        Dim mDollars_Leg_Break As Decimal = 0
        Dim mCost_Leg_Break As Decimal = 0

        Dim mDollars As Decimal = 0
        Dim mCost As Decimal = 0
        Dim dc_ValueType As String = ""

        Dim DataRowKey As String = ""

        Dim mHistoricalValueTotal As Decimal
        Dim mForecastValueTotal As Decimal

        Dim ColName As String = ""
        Dim RowName As String = ""

        Dim ListIndex As Integer = 0
        Dim TempDataRow As DataRow = Nothing

        Try

            ' The tables are cleared before anything else. If the method exits early below, the
            ' chart is left with emptied tables rather than stale series from an earlier cell.
            ClearChartDataTables()  'Clear out the chart tables.

            'The heading cell requested a drill down operation, so retrieve the drill down.
            qEnum = ea.CreateDrillDownDataSource

            ' Exit Sub here sits inside the Try, so the Finally block still runs. There is nothing
            ' to dispose, and the four tables are not recreated.
            If qEnum Is Nothing Then
                Exit Sub
            End If

            ' Each new table replaces the field's previous instance, so anything still bound to
            ' the old instance does not see these rows.
            dtForecast = New DataTable("Forecast")
            dc = New DataColumn("DateCode", GetType(System.DateTime))
            dtForecast.Columns.Add(dc)
            dc = New DataColumn("ValueType", GetType(System.String))
            dtForecast.Columns.Add(dc)
            dc = New DataColumn("Value", GetType(System.Decimal))
            dtForecast.Columns.Add(dc)

            dtHistory = New DataTable("History")
            dc = New DataColumn("DateCode", GetType(System.DateTime))
            dtHistory.Columns.Add(dc)
            dc = New DataColumn("ValueType", GetType(System.String))
            dtHistory.Columns.Add(dc)
            dc = New DataColumn("Value", GetType(System.Decimal))
            dtHistory.Columns.Add(dc)


            'New Wavelength Forecast Optimistic
            dtOptiForecast = New DataTable("Optimistic")
            dc = New DataColumn("DateCode", GetType(System.DateTime))
            dtOptiForecast.Columns.Add(dc)
            dc = New DataColumn("ValueType", GetType(System.String))
            dtOptiForecast.Columns.Add(dc)
            dc = New DataColumn("Value", GetType(System.Decimal))
            dtOptiForecast.Columns.Add(dc)

            'New Wavelength Forecast Pessimistic
            dtPessForecast = New DataTable("Pessimistic")
            dc = New DataColumn("DateCode", GetType(System.DateTime))
            dtPessForecast.Columns.Add(dc)
            dc = New DataColumn("ValueType", GetType(System.String))
            dtPessForecast.Columns.Add(dc)
            dc = New DataColumn("Value", GetType(System.Decimal))
            dtPessForecast.Columns.Add(dc)

            'Create the data row key for the selected cell. Then pick qualifying drilldow records by matching up the
            'key value for each row in the drilldown.

            dKey = BuildGridGroupKey(ea, ChartMessage)


            ' Each row of the form's matrix table is tested against the clicked cell's key. Only
            ' rows whose group key matches, built by BuildDataRowGroupKey with the same event
            ' args, feed the series.
            For Each dr In m_DataTable.Rows

                'If the data row has been soft deleted, then skip it since we do not want to process drill down data for this row.

                If dr.RowState <> DataRowState.Deleted Then

                    'Get the data row key for this row.
                    DataRowKey = "" 'Make sure to clear it before accumulating the key again.
                    DataRowKey = BuildDataRowGroupKey(dr, ea)

                    'Does this matrix data row match the row selected by the user ?
                    If DataRowKey = dKey Then

                        'Then it qualifies for series data processing.
                        dc_ValueType = ""
                        ' Assigning Nothing to a Date gives Date.MinValue. A row with a null
                        ' DATEBUCKET is therefore bucketed and keyed under that minimum date
                        ' rather than skipped.
                        dc_Epoch = Nothing
                        mValueTotal = 0
                        mDollars = 0
                        mCost = 0

                        If Not IsDBNull(dr("DATEBUCKET")) Then
                            dc_Epoch = dr("DATEBUCKET")
                        End If

                        If Not IsDBNull(dr("DATATYPE")) Then
                            dc_ValueType = dr("DATATYPE")
                        End If


                        ' The measure name is upper-cased here, so the combo text matches in any
                        ' letter case. Any other text leaves the value at 0.
                        Select Case cboChartMeasure.Text.ToUpper
                            Case "UNITS"
                                If Not IsDBNull(dr("UNITS")) Then
                                    mValueTotal = dr("UNITS")
                                End If
                            Case "DOLLARS"
                                If Not IsDBNull(dr("DOLLARS")) Then
                                    mValueTotal = dr("DOLLARS")
                                End If
                            ' Margin $ is dollars minus cost for the row. For example, DOLLARS 120
                            ' and COST 80 give 40, with a null column counted as 0.
                            Case "MARGIN $"
                                If Not IsDBNull(dr("DOLLARS")) Then
                                    mDollars = dr("DOLLARS")
                                End If
                                If Not IsDBNull(dr("COST")) Then
                                    mCost = dr("COST")
                                End If
                                mValueTotal = mDollars - mCost
                            ' For Margin %, GenericValue stays 0 and only Dollars and Cost are
                            ' kept. The charted figure comes from GetMarginPercent on the summed
                            ' element at output time, not from summing per-row percentages.
                            Case "MARGIN %"
                                If Not IsDBNull(dr("DOLLARS")) Then
                                    mDollars = dr("DOLLARS")
                                End If
                                If Not IsDBNull(dr("COST")) Then
                                    mCost = dr("COST")
                                End If
                                mValueTotal = 0
                        End Select

                        TrendedTE = New TrendedChartDataElement
                        TrendedTE.DataType = dc_ValueType
                        TrendedTE.DateBucket = dc_Epoch
                        TrendedTE.GenericValue = mValueTotal
                        TrendedTE.Dollars = mDollars
                        TrendedTE.Cost = mCost

                        SLKey = DateTimeToJulian(dc_Epoch) & dc_ValueType

                        ' When the key already exists, the new row's GenericValue, Dollars and
                        ' Cost are added into the stored element, and the new element is dropped.
                        ' For example, two Forecast rows in one bucket with 30 and 12 units become
                        ' a single element of 42.
                        If SL(SLKey) IsNot Nothing Then
                            CType(SL(SLKey), TrendedChartDataElement).GenericValue = CType(SL(SLKey), TrendedChartDataElement).GenericValue + TrendedTE.GenericValue
                            CType(SL(SLKey), TrendedChartDataElement).Dollars = CType(SL(SLKey), TrendedChartDataElement).Dollars + TrendedTE.Dollars
                            CType(SL(SLKey), TrendedChartDataElement).Cost = CType(SL(SLKey), TrendedChartDataElement).Cost + TrendedTE.Cost
                        Else
                            SL.Add(DateTimeToJulian(dc_Epoch) & dc_ValueType, TrendedTE)
                        End If

                    End If

                End If

            Next

            ' With exactly one element, it is written to the table matching its DataType, whatever
            ' the show-history, show-forecast or optimistic/pessimistic checkboxes say. Any
            ' unrecognised type falls through to the forecast table.
            If SL.Count = 1 Then

                For Each TrendedTE In SL.Values

                    Select Case TrendedTE.DataType
                        Case Is = fgen.HistoryName

                            dr = dtHistory.NewRow
                            dr("DateCode") = TrendedTE.DateBucket
                            dr("ValueType") = TrendedTE.DataType

                            ' This output test compares the combo text to "Margin %" exactly,
                            ' unlike the upper-cased measure Select above. A differently cased
                            ' entry would chart GenericValue, which is 0 for this measure.
                            If cboChartMeasure.Text = "Margin %" Then
                                dr("Value") = TrendedTE.GetMarginPercent
                            Else
                                dr("Value") = TrendedTE.GenericValue
                            End If

                            dtHistory.Rows.Add(dr)
                        Case Is = fgen.ForecastName

                            dr = dtForecast.NewRow
                            dr("DateCode") = TrendedTE.DateBucket
                            dr("ValueType") = TrendedTE.DataType

                            If cboChartMeasure.Text = "Margin %" Then
                                dr("Value") = TrendedTE.GetMarginPercent
                            Else
                                dr("Value") = TrendedTE.GenericValue
                            End If

                            dtForecast.Rows.Add(dr)
                        Case Is = fgen.OptimisticName

                            dr = dtOptiForecast.NewRow
                            dr("DateCode") = TrendedTE.DateBucket
                            dr("ValueType") = TrendedTE.DataType

                            If cboChartMeasure.Text = "Margin %" Then
                                dr("Value") = TrendedTE.GetMarginPercent
                            Else
                                dr("Value") = TrendedTE.GenericValue
                            End If

                            dtOptiForecast.Rows.Add(dr)
                        Case Is = fgen.PessimisticName

                            dr = dtPessForecast.NewRow
                            dr("DateCode") = TrendedTE.DateBucket
                            dr("ValueType") = TrendedTE.DataType

                            If cboChartMeasure.Text = "Margin %" Then
                                dr("Value") = TrendedTE.GetMarginPercent
                            Else
                                dr("Value") = TrendedTE.GenericValue
                            End If

                            dtPessForecast.Rows.Add(dr)
                        Case Else

                            dr = dtForecast.NewRow
                            dr("DateCode") = TrendedTE.DateBucket
                            dr("ValueType") = TrendedTE.DataType

                            If cboChartMeasure.Text = "Margin %" Then
                                dr("Value") = TrendedTE.GetMarginPercent
                            Else
                                dr("Value") = TrendedTE.GenericValue
                            End If

                            dtForecast.Rows.Add(dr)
                    End Select
                Next

            End If


            ' With several elements, history, optimistic and pessimistic elements pass through
            ' unchanged. Every other type is rolled up into one ForecastTotal element per date
            ' bucket, and the list is then written out subject to the checkboxes.
            If SL.Count > 1 Then

                bEpochBreakOk = True

                ''Populate the forecast total table
                For Each TrendedTE In SL.Values

                    ' These type names are matched case-insensitively here. The Select Case that
                    ' writes the rows below compares the stored DataType directly.
                    If TrendedTE.DataType.ToUpper = fgen.HistoryName.ToUpper Or _
                        TrendedTE.DataType.ToUpper = fgen.OptimisticName.ToUpper Or _
                        TrendedTE.DataType.ToUpper = fgen.PessimisticName.ToUpper Then

                        ArgumentFieldList.Add(TrendedTE)

                    Else

                        ' The first forecast entry seeds the break date, so it is added to the
                        ' running total instead of flushing an empty total.
                        If bEpochBreakOk Then

                            bEpochBreakOk = False 'First time through flag

                            dc_Epoch_Leg_Break = TrendedTE.DateBucket

                        End If

                        ' A running total is only flushed when the date changes between successive
                        ' forecast-type elements. It relies on the SortedList order, whose key
                        ' starts with the date, to keep same-date entries next to each other.
                        If dc_Epoch_Leg_Break <> TrendedTE.DateBucket Then

                            ' The finished total for the previous date is appended. The running
                            ' sums then restart from the current element, which already belongs to
                            ' the new date.
                            fTotalTE = New TrendedChartDataElement
                            fTotalTE.DateBucket = dc_Epoch_Leg_Break
                            fTotalTE.DataType = "ForecastTotal"
                            fTotalTE.GenericValue = mValueTotal_Leg_Break
                            fTotalTE.Dollars = mDollars_Leg_Break
                            fTotalTE.Cost = mCost_Leg_Break
                            ArgumentFieldList.Add(fTotalTE)

                            mValueTotal_Leg_Break = TrendedTE.GenericValue
                            mDollars_Leg_Break = TrendedTE.Dollars
                            mCost_Leg_Break = TrendedTE.Cost

                        Else

                            ' Same-date elements accumulate here. For example, Jan Forecast 10,
                            ' Jan other-type 5 and Feb Forecast 7 give ForecastTotal Jan 15, with
                            ' Feb 7 flushed after the loop.
                            mValueTotal_Leg_Break = mValueTotal_Leg_Break + TrendedTE.GenericValue
                            mDollars_Leg_Break = mDollars_Leg_Break + TrendedTE.Dollars
                            mCost_Leg_Break = mCost_Leg_Break + TrendedTE.Cost

                        End If

                        ' The break date tracks the last forecast entry seen.
                        dc_Epoch_Leg_Break = TrendedTE.DateBucket

                    End If

                Next

                ' Adds the total for the last date, once any forecast entry has been seen.
                If Not bEpochBreakOk Then
                    fTotalTE = New TrendedChartDataElement
                    fTotalTE.DateBucket = dc_Epoch_Leg_Break
                    fTotalTE.DataType = "ForecastTotal"
                    fTotalTE.GenericValue = mValueTotal_Leg_Break
                    fTotalTE.Dollars = mDollars_Leg_Break
                    fTotalTE.Cost = mCost_Leg_Break
                    ArgumentFieldList.Add(fTotalTE)
                End If

                ' ArgumentFieldList keeps the sorted order, with history, optimistic and
                ' pessimistic entries interleaved with the ForecastTotal entries. Rows therefore
                ' enter each table in key order.
                For Each TrendedTE In ArgumentFieldList

                    Select Case TrendedTE.DataType

                        Case Is = fgen.HistoryName

                            If chkShowHistory.Checked Then

                                dr = dtHistory.NewRow
                                dr("DateCode") = TrendedTE.DateBucket
                                dr("ValueType") = TrendedTE.DataType

                                If cboChartMeasure.Text = "Margin %" Then
                                    dr("Value") = TrendedTE.GetMarginPercent
                                Else
                                    dr("Value") = TrendedTE.GenericValue
                                End If

                                dtHistory.Rows.Add(dr)
                            End If

                        ' Individual forecast-type elements never reach this loop. Only their
                        ' per-date totals are charted under the ValueType "ForecastTotal", and
                        ' only when chkShowForecast is checked.
                        Case Is = "ForecastTotal"

                            If chkShowForecast.Checked Then

                                dr = dtForecast.NewRow
                                dr("DateCode") = TrendedTE.DateBucket
                                dr("ValueType") = TrendedTE.DataType

                                If cboChartMeasure.Text = "Margin %" Then
                                    dr("Value") = TrendedTE.GetMarginPercent
                                Else
                                    dr("Value") = TrendedTE.GenericValue
                                End If

                                dtForecast.Rows.Add(dr)

                            End If

                        Case Is = fgen.OptimisticName

                            ' Optimistic and pessimistic rows share one checkbox, so they are
                            ' shown or hidden together.
                            If chkShowOptimisticPessimistic.Checked Then

                                dr = dtOptiForecast.NewRow
                                dr("DateCode") = TrendedTE.DateBucket
                                dr("ValueType") = TrendedTE.DataType

                                If cboChartMeasure.Text = "Margin %" Then
                                    dr("Value") = TrendedTE.GetMarginPercent
                                Else
                                    dr("Value") = TrendedTE.GenericValue
                                End If

                                dtOptiForecast.Rows.Add(dr)

                            End If

                        Case Is = fgen.PessimisticName

                            If chkShowOptimisticPessimistic.Checked Then

                                dr = dtPessForecast.NewRow
                                dr("DateCode") = TrendedTE.DateBucket
                                dr("ValueType") = TrendedTE.DataType

                                If cboChartMeasure.Text = "Margin %" Then
                                    dr("Value") = TrendedTE.GetMarginPercent
                                Else
                                    dr("Value") = TrendedTE.GenericValue
                                End If

                                dtPessForecast.Rows.Add(dr)

                            End If

                        ' Only elements whose DataType matched neither history, optimistic nor
                        ' pessimistic exactly in the Select above can land here. They join the
                        ' forecast table under their own ValueType.
                        Case Else

                            If chkShowForecast.Checked Then

                                dr = dtForecast.NewRow
                                dr("DateCode") = TrendedTE.DateBucket
                                dr("ValueType") = TrendedTE.DataType

                                If cboChartMeasure.Text = "Margin %" Then
                                    dr("Value") = TrendedTE.GetMarginPercent
                                Else
                                    dr("Value") = TrendedTE.GenericValue
                                End If

                                dtForecast.Rows.Add(dr)

                            End If
                    End Select
                Next
            End If

        Catch ex As Exception
            ' The error is shown and swallowed. The tables keep whatever rows were added before
            ' the failure, and the caller gets no signal beyond the message box.
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            'Free up the enumerator
            If qEnum IsNot Nothing Then
                ' The drill-down source is disposed whether the method finished, exited early or
                ' failed.
                qEnum.Dispose()
                qEnum = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' This redraws the shared Chart as a line chart with one series per ValueType and DateCode on
    ''' the X axis. It uses axis, label and legend settings from the default view in Def.
    ''' </summary>
    Private Sub BuildYearOverYearChart(ByVal ea As PivotCellEventArgs)

        Dim mLabel As String = ""
        Dim mView As BlueSkyOlapReportView

        Dim ChartValueMembers() As String = Nothing

        Try

            ' When the top panel is hidden, nothing is rebuilt, and the chart keeps its previous
            ' data and settings.
            If Me.pnlTop.Visible = False Then
                Exit Sub
            End If

            mView = Me.Def.Views.ItemData(DefaultViewName)

            ' mLabel is handed to BuildYearOverYearChartDataTable and then used as the X-axis
            ' title below. That call fills the data this chart binds at the end.
            BuildYearOverYearChartDataTable(ea, mLabel)

            ChartValueMembers = {"Value"}

            Chart.Legend.Visible = mView.cChartShowLegend
            Chart.Legend.Font = New System.Drawing.Font("Arial", 8, FontStyle.Regular)

            ' The old series and data source are removed before the template's members are reset.
            ' Binding happens once at the end, against the fully configured template.
            Chart.Series.Clear()
            Chart.DataSource = Nothing
            Chart.SeriesTemplate.ArgumentDataMember = ""
            Chart.SeriesTemplate.ValueDataMembers.Clear()
            ' SeriesDataMember makes the chart create one series for each distinct ValueType value
            ' in the bound table.
            Chart.SeriesDataMember = "ValueType"
            Chart.SeriesTemplate.ArgumentDataMember = "DateCode"
            ' A qualitative argument scale treats each distinct DateCode as its own category, so
            ' points are spaced evenly rather than placed on a time axis.
            Chart.SeriesTemplate.ArgumentScaleType = ScaleType.Qualitative
            Chart.SeriesTemplate.ValueDataMembers.AddRange(ChartValueMembers)

            ' Axis settings apply only when the current diagram exists and is an XYDiagram.
            ' Otherwise this step is skipped, and only the series template and data are updated.
            If Chart.Diagram IsNot Nothing Then
                If TypeOf Chart.Diagram Is XYDiagram Then
                    If CType(Chart.Diagram, XYDiagram).AxisX IsNot Nothing Then

                        DirectCast(Chart.Diagram, XYDiagram).AxisX.Label.Staggered = mView.cChartXAxisStaggered
                        DirectCast(Chart.Diagram, XYDiagram).AxisX.Label.Angle = mView.cChartXAxisAngle

                        ' A Nothing or blank label hides the X-axis title and clears its text, so
                        ' a title from an earlier chart does not linger. A non-blank label is
                        ' shown in the axis title's current font family at the view's title size.
                        If mLabel IsNot Nothing Then
                            If mLabel.Trim <> "" Then
                                CType(Chart.Diagram, XYDiagram).AxisX.Title.Text = mLabel
                                CType(Chart.Diagram, XYDiagram).AxisX.Title.Visible = True
                                CType(Chart.Diagram, XYDiagram).AxisX.Title.Antialiasing = True
                                CType(Chart.Diagram, XYDiagram).AxisX.Title.Font = _
                                    New System.Drawing.Font(CType(Chart.Diagram, XYDiagram).AxisX.Title.Font.FontFamily, _
                                    mView.cChartXAxisTitleSize, FontStyle.Regular)
                            Else
                                CType(Chart.Diagram, XYDiagram).AxisX.Title.Text = ""
                                CType(Chart.Diagram, XYDiagram).AxisX.Title.Visible = False
                            End If
                        Else
                            CType(Chart.Diagram, XYDiagram).AxisX.Title.Text = ""
                            CType(Chart.Diagram, XYDiagram).AxisX.Title.Visible = False
                        End If

                        CType(Chart.Diagram, XYDiagram).AxisX.Label.Antialiasing = True
                        CType(Chart.Diagram, XYDiagram).AxisX.GridSpacingAuto = True

                    End If

                    If CType(Chart.Diagram, XYDiagram).AxisY IsNot Nothing Then

                        ' The Y-axis format follows Def.LastMeasureSelected, not the chart combo.
                        ' All cases use zero decimal places, and an unknown measure name gets the
                        ' general format.
                        Select Case Def.LastMeasureSelected

                            Case "Units"
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.Number
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0

                            Case "Dollars"
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.Currency
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0

                            Case "Margin $"
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.Currency
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0

                            Case "Margin %"
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.Percent
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0

                            Case Else
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Format = NumericFormat.General
                                CType(Chart.Diagram, XYDiagram).AxisY.NumericOptions.Precision = 0
                        End Select
                    End If
                End If
            End If

            ' A new LineSeriesView replaces any earlier view on the template, so the cast to
            ' LineSeriesView for the marker settings below always succeeds.
            Chart.SeriesTemplate.View = New LineSeriesView

            'General series properties
            Chart.SeriesTemplate.Label.Visible = mView.cChartShowLabels
            Chart.SeriesTemplate.Label.Border.Visible = mView.cChartShowLabelBorders

            ' Markers are shown for any setting other than "NONE", compared case-insensitively.
            If mView.cChartLineMarker.ToUpper() <> "NONE" Then
                CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = True
            Else
                CType(Chart.SeriesTemplate.View, LineSeriesView).LineMarkerOptions.Visible = False
            End If

            ' Only dtForecast is bound. Every line must come from its rows, with ValueType telling
            ' the series apart.
            Chart.DataSource = dtForecast

        Catch ex As Exception

            ' As in the table builder, the failure is only reported in a message box. The chart
            ' may be left partly configured or unbound.
            NorteVo.Globals.bsMessageBox(ex.Message, NorteVo.bsMsgBox.Buttons.OK, NorteVo.bsMsgBox.MsgBoxStyle.Information, "Error")

        End Try

    End Sub

#End Region

End Class
