' Holds the forecasting part of the grid report form: it merges edited forecast rows into the
' report's result data, copies model log entries, and draws a line chart for the selected grid
' row. ApplyForecastChanges matches change rows to result rows by RECORD_ID and reports progress
' through the UpdateMainStatus event. UpdateChart asks BuildChartDataTable for a long-form table
' of dates, series names and values. That table is built from the row's HISTORY, OPTIMISTIC
' FORECAST and PESSIMISTIC FORECAST child views and from the row's own columns, with SafeDate
' moving history dates between years. UpdateChart then sets the chart's axes, labels and markers
' from the current view's settings before binding the table.
Imports System.Data.SqlClient
Imports System.Windows.Forms

Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views.Grid

Imports NorteVo
Imports BrasaZa

Imports QueryDesigner.Documents

Namespace QueryDesignObjects
Partial Public Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Windows Form Designer generated code "

#End Region
    'value is 0 if the model is not allowed to be run or a 1 if it can be run

    'forecast events - 7/8/08


#Region " Forecasting "
    ''' <summary>
    ''' For each change row, scans the same-named table in m_Report.DatasetResultsDS for the row
    ''' with the equal RECORD_ID and copies every other column value into it, so the cost grows with
    ''' changes times results. A change row whose RECORD_ID is null is skipped but still counts
    ''' toward progress.
    ''' </summary>
    Public Sub ApplyForecastChanges(ByVal ChangesDS As DataSet, ByVal DataSetTableName As String)

        Dim drChange As DataRow
        Dim drData As DataRow
        Dim dcColumn As DataColumn

        Dim rowCount As Integer
        ' Holds the progress percentage passed to UpdateMainStatus, not a dimension id.
        Dim intDimId As Integer = 0

        Dim intMax As Integer
        Dim intSet As Integer = 0

        Dim strCrLf As String = ControlChars.CrLf

        Try

            ' The Finally block restores the cursor, including when the Exit Sub below leaves
            ' early.
            Me.Cursor = Cursors.WaitCursor

            'not dimension data
            If TheGrid.DataSource Is Nothing Then Exit Sub

            ' Used only as the progress denominator. An empty changes table never enters the loop,
            ' so it is never divided by zero.
            intMax = ChangesDS.Tables(DataSetTableName).Rows.Count
            intSet = 0
            For Each drChange In ChangesDS.Tables(DataSetTableName).Rows
                ' Reset for each change row so a null RECORD_ID leaves -1 and the row is not
                ' matched.
                rowCount = -1
                If Not IsDBNull(drChange("RECORD_ID")) Then
                    ' Implicit conversion to Integer; a value that cannot convert throws to the
                    ' outer Catch, and the remaining change rows are not applied.
                    rowCount = drChange("RECORD_ID")
                End If
                If rowCount <> -1 Then
                    'find which number row this is in the resultsds	
                    Dim row As Integer = -1
                    Dim count As Integer = 0
                    ' Result rows with a null RECORD_ID get -1 and can never match a change row.
                    For Each drData In m_Report.DatasetResultsDS.Tables(DataSetTableName).Rows
                        Dim rowid As Integer = -1
                        If Not IsDBNull(drData("RECORD_ID")) Then
                            rowid = drData("RECORD_ID")
                        End If
                        If rowid <> -1 Then
                            If rowCount = rowid Then
                                'update changed cells	
                                For Each dcColumn In ChangesDS.Tables(DataSetTableName).Columns
                                    ' Each column is copied under its own Try, so a column missing
                                    ' from the results table, or a value it rejects, skips only
                                    ' that column.
                                    Try
                                        If dcColumn.ColumnName <> "RECORD_ID" Then
                                            ' RECORD_ID is left out because it is the match key
                                            ' and is already equal.
                                            drData(dcColumn.ColumnName) = drChange(dcColumn.ColumnName)
                                        End If
                                    Catch ex As Exception
                                        'column exception
                                    End Try
                                Next
                                row = count
                                ' Stops at the first match, so a later result row with a duplicate
                                ' RECORD_ID is not updated.
                                Exit For
                            End If
                        End If
                        count += 1
                    Next
                End If
                Try
                    intSet += 1
                    ' The "/" operator divides as floating point before CInt rounds. For example,
                    ' 3 of 4 rows gives 75, and 1 of 3 gives 33.33, which rounds to 33. The raise
                    ' is wrapped so a failing status handler does not stop the merge.
                    intDimId = CInt((intSet / intMax) * 100)
                    RaiseEvent UpdateMainStatus("Applying Changes", intDimId)
                Catch ex As Exception

                End Try
            Next

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            ' Rows already changed before the error stay changed; the message names this method.
            bsMessageBox(ex.Message + strCrLf + "in [GridReport:ApplyForecastChanges]", bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            Me.Cursor = Cursors.Default
            ' Clears the status text and resets progress to 0 after success or failure.
            RaiseEvent UpdateMainStatus("", 0)
        End Try

    End Sub

    ''' <summary>
    ''' Copies values from LogHash into m_ModelLogHash only for keys that m_ModelLogHash already
    ''' holds, so new keys are ignored. Keys are first copied into a list, so the second loop does
    ''' not enumerate LogHash while entries are being written. Keys must convert to Integer; any
    ''' failure is swallowed and leaves the update partly done.
    ''' </summary>
    Public Sub UpdateModelLogHash(ByVal LogHash As Hashtable)
        Dim li As Integer
        Dim alIntegers As New ArrayList
        Try
            For Each li In LogHash.Keys
                alIntegers.Add(li)
            Next
            For Each li In alIntegers
                ' Item returns Nothing both for a missing key and for a key stored with Nothing,
                ' so both cases are skipped.
                If m_ModelLogHash.Item(li) Is Nothing Then
                Else
                    m_ModelLogHash.Item(li) = LogHash.Item(li)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

#End Region



    ''' <summary>
    ''' Rebuilds the chart for the grid row at rowHandle. SeriesDataMember "ValueType" makes one
    ''' line series per distinct ValueType value (History, Optimistic Forecast, Pessimistic
    ''' Forecast, Forecast). Each point takes its argument from DateCode and its value from Value,
    ''' matching the three columns that BuildChartDataTable creates. Display options come from the
    ''' report view named by GetCurrentViewName.
    ''' </summary>
    Public Sub UpdateChart(ByVal rowHandle As Integer)
        Dim ChartMessage As String = ""
        Try
            Dim view As BlueSkyOlapReportView = m_Report.Views.ItemData(GetCurrentViewName)

            ' ChartMessage is filled ByRef with the row's group field summary and becomes the X
            ' axis title.
            Dim dt As DataTable = BuildChartDataTable(rowHandle, ChartMessage)
            Dim valueFields() As String = {"Value"}

            Chart.Legend.Visible = view.cChartShowLegend

            Chart.Legend.Font = New Font("Arial", 8, FontStyle.Regular)

            ' Existing series are cleared because the series are regenerated from SeriesTemplate
            ' when the data is bound.
            Chart.Series.Clear()
            Chart.SeriesDataMember = "ValueType"
            Chart.SeriesTemplate.ArgumentDataMember = "DateCode"
            Chart.SeriesTemplate.ArgumentScaleType = DevExpress.XtraCharts.ScaleType.DateTime
            Chart.SeriesTemplate.ValueDataMembers.AddRange(valueFields)
            If Not Chart.Diagram Is Nothing AndAlso TypeOf Chart.Diagram Is DevExpress.XtraCharts.XYDiagram Then
                If Not CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX Is Nothing Then
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Label.Staggered = view.cChartXAxisStaggered
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Label.Angle = view.cChartXAxisAngle
                    ' The title is shown only for a non-blank message; Nothing and whitespace both
                    ' hide it.
                    If ChartMessage Is Nothing Then
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Text = ""
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Visible = False
                    ElseIf ChartMessage.Trim <> "" Then
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Text = ChartMessage
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Visible = True
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Antialiasing = True
                        ' Keeps the current title font family but takes its size from the view
                        ' setting.
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Font = New Font(CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Font.FontFamily, view.cChartXAxisTitleSize, FontStyle.Regular)
                    Else
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Text = ""
                        CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Title.Visible = False
                    End If
                    ' The measurement picks the axis unit, label format and fixed spacing. Daily
                    ' and Weekly use month/day/year labels with spacing 7, Monthly uses month,year
                    ' labels with spacing 6, and Quarterly and Yearly use month,year labels with
                    ' spacing 1. Any other value leaves the previous axis settings in place.
                    Select Case m_ChartDateMeasurement
                        Case ChartDateMeasurements.Daily
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Day
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.FormatString = "MM/dd/yyyy"
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.GridSpacing = 7
                        Case ChartDateMeasurements.Weekly
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Week
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.FormatString = "MM/dd/yyyy"
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.GridSpacing = 7
                        Case ChartDateMeasurements.Monthly
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Month
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.FormatString = "MMM,yyyy"
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.GridSpacing = 6
                        Case ChartDateMeasurements.Quarterly
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Quarter
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.FormatString = "MMM,yyyy"
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.GridSpacing = 1
                        Case ChartDateMeasurements.Yearly
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeMeasureUnit = DevExpress.XtraCharts.DateTimeMeasurementUnit.Year
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.Format = DevExpress.XtraCharts.DateTimeFormat.Custom
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.DateTimeOptions.FormatString = "MMM,yyyy"
                            CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.GridSpacing = 1
                    End Select

                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.Label.Antialiasing = True
                    ' Turning off automatic spacing makes the chart use the GridSpacing chosen
                    ' above.
                    CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisX.GridSpacingAuto = False
                End If
                If Not CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY Is Nothing Then
                    ' The Y axis format is changed only in demand-planning mode when a measure has
                    ' been selected; otherwise the previous format stays. Units shows plain
                    ' numbers, Dollars currency, Margin % percent, and any other measure uses the
                    ' general format, all with zero decimals.
                    If m_ConfigureForDemandPlanning AndAlso m_ForecastDefinition IsNot Nothing AndAlso Not m_ForecastDefinition.LastMeasureSelected Is Nothing Then
                        Select Case m_ForecastDefinition.LastMeasureSelected
                            Case "Units"
                                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Number
                                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Precision = 0
                            Case "Dollars"
                                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Currency
                                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Precision = 0
                            Case "Margin %"
                                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.Percent
                                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Precision = 0
                            Case Else
                                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Format = DevExpress.XtraCharts.NumericFormat.General
                                CType(Chart.Diagram, DevExpress.XtraCharts.XYDiagram).AxisY.NumericOptions.Precision = 0
                        End Select

                    End If
                End If

            End If
            ' A fresh LineSeriesView is assigned, so the casts below to LineSeriesView always
            ' hold.
            Chart.SeriesTemplate.View = New DevExpress.XtraCharts.LineSeriesView
            Chart.SeriesTemplate.Label.Visible = view.cChartShowLabels
            Chart.SeriesTemplate.Label.Border.Visible = view.cChartShowLabelBorders

            ' Markers are shown for any marker setting except "none", compared without regard to
            ' case.
            If view.cChartLineMarker.ToUpper() <> "NONE" Then
                CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = True

            Else
                CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = False
            End If


            SetLastChartType(GetCurrentViewName)

            ' The data is bound last, after the template is fully configured, so the generated
            ' series take these settings.
            Chart.DataSource = dt
        Catch ex As Exception
            ' Any failure is shown to the user, and the chart may be left partly configured.
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OKOnly, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
    End Sub
    ''' <summary>
    ''' Returns a table with one row per chart point (DateCode, ValueType, Value) for the grid row.
    ''' In each source table, every column after the year column is a period whose name is parsed as
    ''' a date by YYYYMMDDToDate, and null cells become 0. Returns Nothing when the handle gives no
    ''' DataRowView. Any exception is swallowed, so a partly built table can be returned.
    ''' </summary>
    Private Function BuildChartDataTable(ByVal rowHandle As Integer, ByRef ChartMessage As String) As DataTable
        Dim FirstDate As DateTime
        Dim dc As DataColumn = Nothing
        Dim dr As DataRow = Nothing
        Dim rv As DataRowView = Nothing
        Dim dt As DataTable = Nothing
        Dim dtChart As DataTable = Nothing
        Dim dtHistory As DataTable = Nothing
        Dim dtOptimistic As DataTable = Nothing
        Dim dtPessimistic As DataTable = Nothing
        Dim viewHistory As System.Data.DataView = Nothing
        Dim ii As Integer = 0
        Dim YearCount As Integer = 0
        Dim GroupIndex As Integer
        Dim rowId As Integer = 0
        Dim c_ColumnCaption As DataColumn = Nothing
        Dim ccdr As DataRow = Nothing
        Dim bFirst As Boolean = True
        Dim g As String
        Dim ss As String = ""
        Dim vspace As String = ""
        Dim ChartDate As DateTime
        Dim h As HistoryBucket
        Dim sortedhistory As SortedList
        Dim hmbrate As Decimal
        Dim htbldate As DateTime
        Try
            ' GetRow may return something other than a DataRowView for the handle; TryCast then
            ' yields Nothing and no table is built.
            rv = TryCast(Me.GridView1.GetRow(rowHandle), DataRowView)
            If Not rv Is Nothing Then
                dt = rv.Row.Table
                'Prime the table
                dtChart = New DataTable("ForecastChart")
                dc = New DataColumn("DateCode", GetType(DateTime))
                dtChart.Columns.Add(dc)
                dc = New DataColumn("ValueType", GetType(String))
                dtChart.Columns.Add(dc)
                dc = New DataColumn("Value", GetType(Decimal))
                dtChart.Columns.Add(dc)
                If Not dt Is Nothing Then
                    'Get the Historical
                    viewHistory = Nothing
                    ' Reads the history rows related to this grid row through the HISTORY relation
                    ' as a separate table.
                    viewHistory = rv.CreateChildView("HISTORY")
                    If Not viewHistory Is Nothing Then
                        dtHistory = viewHistory.ToTable
                    End If
                    If Not dtHistory Is Nothing Then
                        ' The ordinal of ForecastYear in the main table; the forecast columns read
                        ' at the end start after it.
                        GroupIndex = dt.Columns("ForecastYear").Ordinal
                        Dim HistoryYearIndex As Integer = dtHistory.Columns("HistoryYear").Ordinal
                        sortedhistory = New SortedList
                        For Each dr In dtHistory.Rows
                            bFirst = True
                            rowId = 0
                            YearCount = CInt(dr("HistoryYear"))
                            For ii = HistoryYearIndex + 1 To dtHistory.Columns.Count - 1
                                htbldate = YYYYMMDDToDate(dtHistory.Columns(ii).ColumnName)
                                ' History dates come from HistoryDates when a bucket exists for
                                ' this year and column index. Otherwise year 1 acts as a marker
                                ' that the date must be derived from the column name.
                                h = m_ForecastDefinition.HistoryDates.ItemData(YearCount.ToString, ii)
                                If Not h Is Nothing Then
                                    ChartDate = h.DateCode
                                Else
                                    ChartDate = New DateTime(1, 1, 1)
                                End If
                                If Not IsDBNull(dr(ii)) Then
                                    hmbrate = dr(ii)
                                Else
                                    hmbrate = 0
                                End If
                                'chart date is adjusted for this year in case the selected period is something like 6/07 to 6/09 and the based year is 2009 
                                'so this is 6/2008 to 6/09 or a different period than what is asked for, weird but okay
                                If bFirst Then
                                    bFirst = False
                                    ' Taken from the first period column of each history row and
                                    ' used as the start month when placing later columns in a
                                    ' year.
                                    FirstDate = SafeDate(YearCount, htbldate.Month, htbldate.Day)
                                End If
                                ccdr = dtChart.NewRow
                                If ChartDate.Year <> 1 Then
                                    htbldate = ChartDate
                                    ccdr("DateCode") = htbldate
                                Else
                                    ChartDate = SafeDate(YearCount, htbldate.Month, htbldate.Day)
                                    ' Fallback year placement, for example with HistoryYear 2009
                                    ' and a first column in June: June to December columns go to
                                    ' 2008, and January to May columns stay in 2009. When the
                                    ' first column is January, a January column stays in
                                    ' HistoryYear.
                                    If ChartDate.Month = FirstDate.Month And ChartDate.Month = 1 Then
                                        htbldate = SafeDate(YearCount, htbldate.Month, htbldate.Day)
                                        ccdr("DateCode") = htbldate
                                    ElseIf ChartDate.Month >= FirstDate.Month Then
                                        htbldate = SafeDate(YearCount - 1, htbldate.Month, htbldate.Day)
                                        ccdr("DateCode") = htbldate
                                    Else
                                        htbldate = SafeDate(YearCount, htbldate.Month, htbldate.Day)
                                        ccdr("DateCode") = htbldate
                                    End If
                                End If
                                ccdr("ValueType") = "History"
                                ccdr("Value") = hmbrate
                                ' The SortedList keyed by date puts history points in time order.
                                ' A repeated date is moved back one day, and if that day is also
                                ' taken, Add throws and the point is dropped.
                                If sortedhistory(htbldate) Is Nothing Then
                                    sortedhistory.Add(htbldate, ccdr)
                                Else
                                    Try
                                        sortedhistory.Add(DateAdd(DateInterval.Day, -1, htbldate), ccdr)
                                    Catch ex As Exception
                                        'this could happen if trending is enabled and it causes something to occur on 2/29 giving 2 entries to 2/28 while sorting twice and it contains 02-28 and 3-1.
                                    End Try

                                End If
                            Next
                        Next
                        ' History rows are added to the chart table only after sorting, so they
                        ' appear in date order.
                        For Each ccdr In sortedhistory.Values
                            dtChart.Rows.Add(ccdr)
                        Next
                    End If
                    'add the optimistic forecast
                    viewHistory = Nothing
                    ' Optimistic forecast columns are placed on the dates in their column names,
                    ' with no year adjustment, and RECORD_ID is skipped.
                    viewHistory = rv.CreateChildView("OPTIMISTIC FORECAST")
                    If Not viewHistory Is Nothing Then
                        dtOptimistic = viewHistory.ToTable
                    End If
                    Dim optimisticYear As Integer = 0
                    If Not dtOptimistic Is Nothing Then
                        GroupIndex = dt.Columns("ForecastYear").Ordinal
                        optimisticYear = dtOptimistic.Columns("ForecastYear").Ordinal
                        For Each dr In dtOptimistic.Rows
                            bFirst = True
                            rowId = 0
                            YearCount = CInt(dr("ForecastYear"))
                            For ii = optimisticYear + 1 To dtOptimistic.Columns.Count - 1
                                If Not dtOptimistic.Columns(ii).ColumnName.ToUpper = "RECORD_ID" Then
                                    htbldate = YYYYMMDDToDate(dtOptimistic.Columns(ii).ColumnName)
                                    If Not IsDBNull(dr(ii)) Then
                                        hmbrate = dr(ii)
                                    Else
                                        hmbrate = 0
                                    End If
                                    ccdr = dtChart.NewRow
                                    ccdr("DateCode") = htbldate
                                    ccdr("ValueType") = "Optimistic Forecast"
                                    ccdr("Value") = hmbrate
                                    dtChart.Rows.Add(ccdr)
                                End If
                            Next
                        Next
                    End If
                    'add the pessimistic
                    viewHistory = Nothing
                    ' Same handling as the optimistic forecast, labelled as the pessimistic
                    ' series.
                    viewHistory = rv.CreateChildView("PESSIMISTIC FORECAST")
                    If Not viewHistory Is Nothing Then
                        dtPessimistic = viewHistory.ToTable
                    End If
                    Dim pessimisticYear As Integer = 0
                    If Not dtPessimistic Is Nothing Then
                        GroupIndex = dt.Columns("ForecastYear").Ordinal
                        pessimisticYear = dtPessimistic.Columns("ForecastYear").Ordinal
                        For Each dr In dtPessimistic.Rows
                            bFirst = True
                            rowId = 0
                            YearCount = CInt(dr("ForecastYear"))
                            For ii = pessimisticYear + 1 To dtPessimistic.Columns.Count - 1
                                If Not dtPessimistic.Columns(ii).ColumnName.ToUpper = "RECORD_ID" Then
                                    htbldate = YYYYMMDDToDate(dtPessimistic.Columns(ii).ColumnName)
                                    If Not IsDBNull(dr(ii)) Then
                                        hmbrate = dr(ii)
                                    Else
                                        hmbrate = 0
                                    End If
                                    ccdr = dtChart.NewRow
                                    ccdr("DateCode") = htbldate
                                    ccdr("ValueType") = "Pessimistic Forecast"
                                    ccdr("Value") = hmbrate
                                    dtChart.Rows.Add(ccdr)
                                End If
                            Next
                        Next
                    End If


                    YearCount = CInt(rv.Row("ForecastYear"))
                    ' The row's own values after the ForecastYear column become the Forecast
                    ' series, and RECORD_ID is skipped.
                    For ii = GroupIndex + 1 To dt.Columns.Count - 1
                        If Not dt.Columns(ii).ColumnName.ToUpper = "RECORD_ID" Then
                            htbldate = YYYYMMDDToDate(dt.Columns(ii).ColumnName)

                            If Not IsDBNull(rv.Row(ii)) Then
                                hmbrate = rv.Row(ii)
                            Else
                                hmbrate = 0
                            End If

                            ccdr = dtChart.NewRow
                            ccdr("DateCode") = htbldate
                            ccdr("ValueType") = "Forecast"
                            ccdr("Value") = hmbrate
                            dtChart.Rows.Add(ccdr)
                        End If
                    Next

                    bFirst = True
                    ' Builds the axis title from the group fields and skips null values. For
                    ' example, fields A and B with values 1 and 2 give "A: 1, B: 2".
                    For Each g In m_ForecastDefinition.GroupFields
                        If bFirst Then
                            bFirst = False
                            vspace = ""
                        Else
                            vspace = ", "
                        End If

                        If Not IsDBNull(rv(g)) Then
                            ss = ss + vspace + g + ": " + rv(g).ToString
                        End If
                    Next

                    ChartMessage = ss
                End If
            End If
        Catch ex As Exception

        Finally
            ' Only locals are cleared here; dtChart is still returned.
            dc = Nothing
            c_ColumnCaption = Nothing
            dr = Nothing
            ccdr = Nothing
            rv = Nothing
            dt = Nothing
            dtHistory = Nothing
            dtOptimistic = Nothing
            dtPessimistic = Nothing
            viewHistory = Nothing
            h = Nothing
        End Try
        Return dtChart
    End Function

    ''' <summary>
    ''' Caps the day at the month's length so a date can move to another year. For example, (2009,
    ''' 2, 29) gives 28 Feb 2009, while (2008, 2, 29) stays the 29th. An out-of-range month still
    ''' throws.
    ''' </summary>
    Private Function SafeDate(ByVal year As Integer, ByVal month As Integer, ByVal day As Integer) As DateTime
        Return New DateTime(year, month, Math.Min(day, DateTime.DaysInMonth(year, month)))
    End Function
#Region "toolbar"
    Private Sub btnForecastWizard_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnForecastWizard.ItemClick
        ' The button only raises RunForecastWizard with this form; the handlers do the work.
        RaiseEvent RunForecastWizard(Me)
    End Sub

#End Region

End Class
End Namespace
