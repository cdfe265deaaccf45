' Builds and formats the trend chart on the forecast document's chart panel, and handles the price
' list and customer pickers that drive data reloads. BuildYearOverYearChartDataTable takes a
' clicked pivot cell, gathers the matching rows of m_DataTable, and sums them by date bucket and
' data type into dtForecast. That table has three columns: a date label, a series label and a
' value. The chart toolbar handlers change the view type, palette, transparency and panel
' visibility, and store each choice on Def or its default view so that the next load can restore
' it. The price list handlers share m_PriceList and use the m_IsLoadPriceList flag, so that
' refilling the combo does not start a rescan of the grid rows.
Imports DevExpress.Data
Imports BrasaZa
Imports RSIUIControls
Imports DevExpress.XtraPivotGrid
Imports NorteVo
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraCharts
Imports DevExpress.XtraBars

Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Initialize / Form Loading "

#End Region

#Region " Loading Chart Data "

    ''' <summary>
    ''' Returns the chart table for the clicked cell. The ByRef ChartMessage is passed on to
    ''' BuildGridGroupKey, and the result table is shaped in one of two ways. With a single
    ''' date/type group, the table holds one raw row. With several groups, the history, optimistic
    ''' and pessimistic rows are kept as they are. All other data types are rolled into one
    ''' "ForecastTotal" per date bucket, labelled by year, and filtered by the three show
    ''' checkboxes.
    ''' </summary>
    Private Function BuildYearOverYearChartDataTable(ByVal ea As PivotCellEventArgs, ByRef ChartMessage As String) As DataTable
        Dim dcol As DataColumn = Nothing
        Dim dr As DataRow = Nothing
        Dim rDollars As Decimal = 0
        Dim rCost As Decimal = 0

        Dim ds As PivotDrillDownDataSource = Nothing
        Dim rw As DataRow = Nothing
        Dim DateCode As Integer = 0
        Dim ColHeaderVal As String = ""
        Dim RowHeaderVal As String = ""
        Dim CellKey As String = ""
        Dim CurrentDateBucket As Date = Nothing
        Dim CurrentDataType As String = ""
        Dim CurrentUnits As Decimal = Nothing

        Dim ChartItem As TrendedChartDataElement = Nothing

        Dim FirstRecord As Boolean = True
        Dim CurrentDataElementKey As String = ""

        ' Keyed by the bucket's Julian code followed by the data type, so rows of the same bucket
        ' and type fold into one element, and iteration follows key order.
        Dim ChartItemSortedList As New SortedList
        Dim ForecastTotalList As New ArrayList

        ' Running state for the per-bucket forecast total. Decimal Nothing is 0, so the first
        ' bucket's sums start from zero.
        Dim LastDateBucket As Date = Nothing
        Dim LastForecast As Decimal = Nothing
        Dim LastMarginDollars As Decimal = Nothing
        Dim LastMarginCost As Decimal = Nothing

        Try
            Call ClearChartDataTables()
            ds = ea.CreateDrillDownDataSource()

            ' If there is no drill-down source, the form's current dtForecast is returned without
            ' building a new table.
            If ds Is Nothing Then Return dtForecast

            dtForecast = New DataTable("ForecastChart")
            dcol = New DataColumn("DateCode", GetType(System.String))
            dtForecast.Columns.Add(dcol)

            dcol = New DataColumn("ValueType", GetType(System.String))
            dtForecast.Columns.Add(dcol)

            dcol = New DataColumn("Value", GetType(System.Decimal))
            dtForecast.Columns.Add(dcol)

            'find the group key for the clicked cell
            ColHeaderVal = BuildGridGroupKey(ea, ChartMessage)
            ' Scans the whole form table rather than the drill-down rows. A row counts only when
            ' its own group key matches the clicked cell's key. Deleted rows are skipped because
            ' their fields cannot be read.
            For Each dr In Me.m_DataTable.Rows
                If dr.RowState <> DataRowState.Deleted Then
                    Dim ClickedDataElementKey As String = ""
                    ClickedDataElementKey = BuildDataRowGroupKey(dr, ea)

                    'only use the values for the data rows from the clicked cell
                    If ClickedDataElementKey = ColHeaderVal Then
                        ' These values are reset for every row, so a null column leaves a zero or
                        ' empty value rather than the previous row's value.
                        CurrentDataType = ""
                        CurrentDateBucket = Nothing
                        CurrentUnits = Nothing
                        rDollars = 0
                        rCost = 0

                        If Not IsDBNull(dr("DATEBUCKET")) Then CurrentDateBucket = CDate(dr("DATEBUCKET"))
                        If Not IsDBNull(dr("DATATYPE")) Then CurrentDataType = CStr(dr("DATATYPE"))

                        ' Picks the plotted measure from the chart measure combo. Margin $ is
                        ' DOLLARS minus COST, so 120 dollars and 90 cost give 30. For Margin % the
                        ' generic value stays 0, and only Dollars and Cost are carried; the
                        ' percent is read later through GetMarginPercent on the summed element.
                        Select Case cboChartMeasure.Text.ToUpper()
                            Case "UNITS"
                                If Not (IsDBNull(dr("UNITS"))) Then CurrentUnits = CDec(dr("UNITS"))
                            Case "DOLLARS"
                                If Not (IsDBNull(dr("DOLLARS"))) Then CurrentUnits = CDec(dr("DOLLARS"))
                            Case "MARGIN $"
                                If Not (IsDBNull(dr("DOLLARS"))) Then rDollars = CDec(dr("DOLLARS"))
                                If Not (IsDBNull(dr("COST"))) Then rCost = CDec(dr("COST"))
                                CurrentUnits = rDollars - rCost
                            Case "MARGIN %"
                                If Not (IsDBNull(dr("DOLLARS"))) Then rDollars = CDec(dr("DOLLARS"))
                                If Not (IsDBNull(dr("COST"))) Then rCost = CDec(dr("COST"))
                                CurrentUnits = 0
                        End Select

                        ChartItem = New TrendedChartDataElement
                        ChartItem.DataType = CurrentDataType
                        ChartItem.DateBucket = CurrentDateBucket
                        ChartItem.GenericValue = CurrentUnits
                        ChartItem.Dollars = rDollars
                        ChartItem.Cost = rCost

                        ' Duplicate keys are merged by adding GenericValue, Dollars and Cost onto
                        ' the stored element. Because of this, Margin % is later taken from summed
                        ' dollars and cost, not from an average of per-row percents.
                        CurrentDataElementKey = DateTimeToJulian(CurrentDateBucket) & CurrentDataType
                        If ChartItemSortedList(CurrentDataElementKey) IsNot Nothing Then
                            CType(ChartItemSortedList(CurrentDataElementKey), TrendedChartDataElement).GenericValue += ChartItem.GenericValue
                            CType(ChartItemSortedList(CurrentDataElementKey), TrendedChartDataElement).Dollars += ChartItem.Dollars
                            CType(ChartItemSortedList(CurrentDataElementKey), TrendedChartDataElement).Cost += ChartItem.Cost
                        Else
                            ChartItemSortedList.Add(DateTimeToJulian(CurrentDateBucket) & CurrentDataType, ChartItem)
                        End If
                    End If
                End If
            Next

            'insert the forecast data
            If ChartItemSortedList.Count = 1 Then
                For Each c As TrendedChartDataElement In ChartItemSortedList.Values
                    rw = Me.dtForecast.NewRow()
                    rw("DateCode") = c.DateBucket
                    rw("ValueType") = c.DataType
                    If cboChartMeasure.Text.ToUpper = "MARGIN %" Then
                        rw("Value") = c.GetMarginPercent()
                    Else
                        rw("Value") = c.GenericValue
                    End If

                    Me.dtForecast.Rows.Add(rw)
                Next
            End If

            If ChartItemSortedList.Count > 1 Then
                FirstRecord = True
                For Each c As TrendedChartDataElement In ChartItemSortedList.Values
                    ' History, optimistic and pessimistic elements pass straight through. Every
                    ' other data type counts as forecast and is summed into one total per date
                    ' bucket.
                    If c.DataType.ToUpper = fgen.HistoryName.ToUpper Or c.DataType.ToUpper = fgen.OptimisticName.ToUpper Or c.DataType.ToUpper = fgen.PessimisticName.ToUpper Then
                        ForecastTotalList.Add(c)
                    Else
                        ' LastDateBucket starts as an empty Date. Seeding it from the first forecast
                        ' entry keeps that entry from storing an empty total.
                        If FirstRecord Then
                            FirstRecord = False
                            LastDateBucket = c.DateBucket
                        End If
                        ' A change of bucket closes the previous total and starts a new one. For
                        ' example, A-Jan 10 and B-Jan 5 give a running total of 15. Then A-Feb 7
                        ' pushes a January total of 15 and restarts at 7, and the step after the
                        ' loop pushes the February total of 7. This relies on key order placing a
                        ' bucket's forecast entries next to each other.
                        If LastDateBucket <> c.DateBucket Then
                            Dim FCT As New TrendedChartDataElement
                            FCT.DateBucket = LastDateBucket
                            FCT.DataType = "ForecastTotal"
                            FCT.GenericValue = LastForecast
                            FCT.Dollars = LastMarginDollars
                            FCT.Cost = LastMarginCost

                            ForecastTotalList.Add(FCT)

                            LastForecast = c.GenericValue
                            LastMarginDollars = c.Dollars
                            LastMarginCost = c.Cost
                        Else
                            LastForecast += c.GenericValue
                            LastMarginDollars += c.Dollars
                            LastMarginCost += c.Cost
                        End If
                        ' Set for forecast entries only, so the bucket comparison above always uses
                        ' the forecast entry just before.
                        LastDateBucket = c.DateBucket
                    End If
                Next

                ' Adds the running total still open after the loop. This is skipped only when no
                ' forecast entry was seen.
                If Not FirstRecord Then
                    Dim FCT As New TrendedChartDataElement
                    FCT.DateBucket = LastDateBucket
                    FCT.DataType = "ForecastTotal"
                    FCT.GenericValue = LastForecast
                    FCT.Dollars = LastMarginDollars
                    FCT.Cost = LastMarginCost

                    ForecastTotalList.Add(FCT)
                End If

                'insert forecast and forecast totals depending whether their checked or not
                For Each c As TrendedChartDataElement In ForecastTotalList
                    rw = Me.dtForecast.NewRow()
                    Select Case Def.GroupedIntoType
                        Case ForecastDefinition.GroupedIntoTypes.DailyBuckets
                            rw("DateCode") = Format(c.DateBucket, "MMM, dd")
                        Case ForecastDefinition.GroupedIntoTypes.WeeklyBuckets
                            rw("DateCode") = Format(c.DateBucket, "MMM, dd")
                        Case ForecastDefinition.GroupedIntoTypes.MonthlyBuckets
                            rw("DateCode") = Format(c.DateBucket, "MMMM")
                        Case ForecastDefinition.GroupedIntoTypes.QuarterlyBuckets
                            rw("DateCode") = Format(c.DateBucket, "MMMM")
                        Case ForecastDefinition.GroupedIntoTypes.YearlyBuckets
                            rw("DateCode") = c.DateBucket
                    End Select

                    If c.DataType.ToUpper = fgen.HistoryName.ToUpper Or c.DataType.ToUpper = fgen.OptimisticName.ToUpper Or c.DataType.ToUpper = fgen.PessimisticName.ToUpper Then
                        rw("ValueType") = Format(c.DateBucket, "yyyy") + " | " + c.DataType
                    ElseIf c.DataType.ToUpper = "FORECASTTOTAL" Then
                        rw("ValueType") = Format(c.DateBucket, "yyyy") + " | " + "Forecast"
                    End If

                    ' The row is built first and added only if its series' checkbox is ticked.
                    ' Rows of any other data type are built but never added.
                    If cboChartMeasure.Text = "Margin %" Then
                        rw("Value") = c.GetMarginPercent
                    Else
                        rw("Value") = c.GenericValue
                    End If

                    If c.DataType.ToUpper = fgen.HistoryName.ToUpper Then
                        If chkShowHistory.Checked Then
                            Me.dtForecast.Rows.Add(rw)
                        End If
                    ElseIf c.DataType.ToUpper = fgen.OptimisticName.ToUpper Or c.DataType.ToUpper = fgen.PessimisticName.ToUpper Then
                        If chkShowOptimisticPessimistic.Checked Then
                            Me.dtForecast.Rows.Add(rw)
                        End If
                    ElseIf c.DataType.ToUpper = "FORECASTTOTAL" Then
                        If chkShowForecast.Checked Then
                            Me.dtForecast.Rows.Add(rw)
                        End If
                    End If
                Next
            End If
            Return dtForecast
        Catch ex As Exception
            ' On error the message is shown, and whatever dtForecast holds so far is returned.
            bsMessageBox(ex.Message)
        Finally
            dcol = Nothing

            ' The drill-down source is disposed on every path, including the early return and the
            ' error path.
            If ds IsNot Nothing Then
                ds.Dispose()
                ds = Nothing
            End If
        End Try
        Return dtForecast
    End Function

#End Region

#Region " Chart Formatting "

    ''' <summary>
    ''' Each chart toolbar button maps one-to-one to a DevExpress ViewType, and all of them go
    ''' through ChangeChartType, so the choice is recorded the same way.
    ''' </summary>
    Private Sub btnBar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnBar.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Bar)
    End Sub

    Private Sub btnStackedBar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnStackedBar.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.StackedBar)
    End Sub

    Private Sub btnFullStackedBar_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnFullStackedBar.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.FullStackedBar)
    End Sub

    Private Sub btnPie_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPie.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Pie)
    End Sub

    Private Sub btnDoughnut_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDoughnut.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Doughnut)
    End Sub

    Private Sub btnPoint_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPoint.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Point)
    End Sub

    Private Sub btnLine_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnLine.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Line)
    End Sub

    Private Sub btnStepLine_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnStepLine.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.StepLine)
    End Sub

    Private Sub btnSpline_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSpline.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Spline)
    End Sub

    Private Sub btnArea_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnArea.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Area)
    End Sub

    Private Sub btnSplineArea_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSplineArea.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.SplineArea)
    End Sub

    Private Sub btnPie3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnPie3D.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Pie3D)
    End Sub

    Private Sub btnDoughnut3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnDoughnut3D.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Doughnut3D)
    End Sub

    Private Sub btnLine3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnLine3D.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Line3D)
    End Sub

    Private Sub btnStepLine3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnStepLine3D.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.StepLine3D)
    End Sub

    Private Sub btnArea3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnArea3D.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Area3D)
    End Sub

    Private Sub btnSpline3D_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSpline3D.ItemClick
        ChangeChartType(DevExpress.XtraCharts.ViewType.Spline3D)
    End Sub

    ''' <summary>
    ''' Changes the series template view. If the document's default view exists, it records the type
    ''' name as LastChartType and reapplies that view's stored line marker and transparency to the
    ''' new view. Any 3D diagram gets zoom and scroll but no mouse rotation.
    ''' </summary>
    Public Sub ChangeChartType(ByVal ViewType As DevExpress.XtraCharts.ViewType)
        Me.Chart.SeriesTemplate.ChangeView(ViewType)
        Dim xd As Documents.BlueSkyOlapReportView = Def.Views.ItemData(DefaultViewName)

        If xd IsNot Nothing Then
            Def.Views.ItemData(DefaultViewName).LastChartType = ViewType.ToString()
            Me.SetChartLineMarker(xd)
            Me.SetChartTransparency(DefaultViewName)
        End If

        If TypeOf Me.Chart.Diagram Is DevExpress.XtraCharts.Diagram3D Then
            Dim diagram3D As DevExpress.XtraCharts.Diagram3D = CType(Me.Chart.Diagram, DevExpress.XtraCharts.Diagram3D)
            diagram3D.RuntimeRotation = False
            diagram3D.RuntimeZooming = True
            diagram3D.RuntimeScrolling = True
        End If
    End Sub

    ''' <summary>
    ''' Delegates to ChartViewOptions, so the line marker settings come from the given view rather
    ''' than from the default view.
    ''' </summary>
    Public Sub SetChartLineMarker(ByVal v As Documents.BlueSkyOlapReportView)
        ChartViewOptions.ApplyLineMarker(Me.Chart, v)
    End Sub

    ''' <summary>
    ''' Applies the transparency stored on the named view to the chart and shows it on the
    ''' transparency slider. An unknown view name changes nothing.
    ''' </summary>
    Public Sub SetChartTransparency(ByVal ViewName As String)
        Dim v As Documents.BlueSkyOlapReportView = Def.Views.ItemData(ViewName)
        If v Is Nothing Then Exit Sub
        ChartViewOptions.ApplyTransparency(Me.Chart, v.LastChartTransparency)
        tbChartTransparency.EditValue = v.LastChartTransparency
    End Sub

    ''' <summary>
    ''' The transparency slider: the new value is kept on the default view, the one this document
    ''' shows, and applied to the chart at once.
    ''' </summary>
    Private Sub RepositoryItemTrackBar1_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles RepositoryItemTrackBar1.EditValueChanging
        Dim v As Documents.BlueSkyOlapReportView = Def.Views.ItemData(DefaultViewName)
        If v Is Nothing Then Exit Sub
        ' The value is stored on the view before it is applied, so a later SetChartTransparency
        ' call for this view restores the same setting.
        v.LastChartTransparency = CInt(e.NewValue)
        ChartViewOptions.ApplyTransparency(Me.Chart, v.LastChartTransparency)
    End Sub

    ''' <summary>
    ''' Image indexes of the hide/show chart button. The button's current image also serves as its
    ''' toggle state.
    ''' </summary>
    Public Const HideChartImage As Integer = 25
    Public Const ShowChartImage As Integer = 26

    Private Sub btnHideChart_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnHideChart.ItemClick
        Dim TopPanelHeight As Integer = 0

        Dim xd As Documents.BlueSkyOlapReportView = Def.Views.ItemData(DefaultViewName)
        ' The panel is restored at 30% of the form's current height, so an 800-pixel form gives a
        ' 240-pixel chart panel. A splitter height set by the user earlier is not kept.
        TopPanelHeight = CInt(Me.Height * 0.3)

        ' Hiding only disables the splitter and hides the panel. Showing re-enables both and calls
        ' UpdateChart, so the chart is refreshed when it becomes visible.
        If btnHideChart.ImageIndex = HideChartImage Then
            'hide the chart
            btnHideChart.ImageIndex = ShowChartImage
            Me.pnlTop.Visible = False
            Me.SplitterControl1.Enabled = False
        Else
            btnHideChart.ImageIndex = HideChartImage
            Me.SplitterControl1.Enabled = True
            Me.pnlTop.Visible = True
            Me.pnlTop.Height = TopPanelHeight
            UpdateChart()
        End If
    End Sub

    ''' <summary>
    ''' Adds one check item per palette name to the palette menu and wires each item to
    ''' miPaletteName_Click. It then applies the palette stored on Def, which defaults to
    ''' "Chameleon" when it is missing or blank. If the stored name is not found, current stays 0
    ''' and the first palette is applied.
    ''' </summary>
    Private Sub CreatePalettesMenu()
        Dim PaletteNames() As String = Chart.GetPaletteNames()
        Dim current As Integer = 0
        Dim i As Integer = 0
        Dim chip As BarCheckItem

        If Def.LastChartPaletteName Is Nothing Then Def.LastChartPaletteName = "Chameleon"
        If Def.LastChartPaletteName.Trim = "" Then Def.LastChartPaletteName = "Chameleon"

        While i < PaletteNames.Length
            chip = New BarCheckItem(Me.BarManager1)
            chip.Caption = PaletteNames(i)
            If PaletteNames(i) = Def.LastChartPaletteName Then current = i
            AddHandler chip.ItemClick, AddressOf miPaletteName_Click
            Me.BarMenuChartPalette.ItemLinks.Add(chip)
            i += 1
        End While

        If PaletteNames.Length > 0 Then
            Dim ChoseChip As BarCheckItem
            ' The index found in the name array is used on ItemLinks. This assumes the menu holds
            ' only these palette items, in the same order.
            ChoseChip = TryCast(Me.BarMenuChartPalette.ItemLinks(current).Item, BarCheckItem)
            If Me.BarMenuChartPalette IsNot Nothing Then
                ' Calls the click handler directly, so the chart palette, the check marks and
                ' Def.LastChartPaletteName are all set by the same path a user click takes.
                miPaletteName_Click(Me.BarManager1, New ItemClickEventArgs(ChoseChip, Nothing))
                ChoseChip.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Makes the palette menu single-select: every item is unchecked, and then the clicked one is
    ''' checked. The caption is both the chart palette name and the value kept on Def.
    ''' </summary>
    Private Sub miPaletteName_Click(ByVal sender As Object, ByVal e As ItemClickEventArgs)
        Dim item As BarCheckItem = CType(e.Item, BarCheckItem)
        If item Is Nothing Then Return

        Chart.PaletteName = item.Caption
        For Each ch As BarCheckItemLink In Me.BarMenuChartPalette.ItemLinks
            CType(ch.Item, BarCheckItem).Checked = False
        Next
        item.Checked = True
        Def.LastChartPaletteName = item.Caption
    End Sub

    ''' <summary>
    ''' Reselects the stored palette without rebuilding the menu. It expects CreatePalettesMenu to
    ''' have already filled BarMenuChartPalette, because it indexes the existing item links.
    ''' </summary>
    Public Sub InitChartPalette()
        Dim PaletteNames() As String = Chart.GetPaletteNames()
        Dim current As Integer = 0
        Dim i As Integer = 0

        If Def.LastChartPaletteName Is Nothing Then Def.LastChartPaletteName = "Chameleon"
        If Def.LastChartPaletteName.Trim = "" Then Def.LastChartPaletteName = "Chameleon"

        While i < PaletteNames.Length
            If PaletteNames(i) = Def.LastChartPaletteName Then current = i
            i += 1
        End While

        If PaletteNames.Length > 0 Then
            Dim ChoseChip As BarCheckItem
            ChoseChip = TryCast(Me.BarMenuChartPalette.ItemLinks(current).Item, BarCheckItem)
            If Me.BarMenuChartPalette IsNot Nothing Then
                miPaletteName_Click(Me.BarManager1, New ItemClickEventArgs(ChoseChip, Nothing))
                ChoseChip.Checked = True
            End If
        End If
    End Sub
#End Region

#Region " Price List "

    Public Sub LoadPriceList()
        If Def IsNot Nothing Then
            ' A missing or blank price list on the definition is normalised to "None". This gives
            ' the combo and the lookup call a real value.
            If Def.PriceList Is Nothing Then Def.PriceList = "None"
            If Def.PriceList.Trim = "" Then Def.PriceList = "None"
        End If

        m_PriceListId = Def.PriceList
        UpdateStatus("Loading Price List...", 90)

        ' Any existing price list object is cleaned up and replaced on each load, so a reload
        ' always starts from a fresh connection with its progress events forwarded to
        ' RaiseUpdateMainProgress.
        If m_PriceList IsNot Nothing Then
            m_PriceList.Cleanup()
            m_PriceList = Nothing
            m_PriceList = New PriceListFunctions(m_ConnObject)
            AddHandler m_PriceList.UpdateStatus, AddressOf RaiseUpdateMainProgress
            m_PriceList.Connect()
        Else
            m_PriceList = New PriceListFunctions(m_ConnObject)
            AddHandler m_PriceList.UpdateStatus, AddressOf RaiseUpdateMainProgress
            m_PriceList.Connect()
        End If

        ' The lookup table is loaded and the combo filled only when the connection succeeded.
        ' Otherwise the combo keeps its previous contents.
        If m_PriceList.IsConnected Then
            m_PriceList.LoadLookupTable(m_PriceListId)
            FillPriceList(m_PriceListId)
        End If
    End Sub

    ''' <summary>
    ''' Refills the price list combo from the distinct names in the price list source, with "None"
    ''' always first. Then it selects the given id, or "None" when the id is blank. It connects
    ''' first if needed.
    ''' </summary>
    Public Sub FillPriceList(ByVal PriceListId As String)
        Dim au As ArrayList
        Dim uname As String = ""
        Try
            ' The flag is set before the items and EditValue change, so
            ' repPriceLists_SelectedIndexChanged returns early instead of rescanning rows. It is
            ' cleared in Finally so that a failure cannot leave the combo silenced.
            m_IsLoadPriceList = True
            If m_PriceList Is Nothing Then
                m_PriceList = New PriceListFunctions(m_ConnObject)
                m_PriceList.Connect()
            Else
                If m_PriceList.IsConnected = False Then
                    m_PriceList.Connect()
                End If
            End If
            au = m_PriceList.GetUniquePriceListNames()

            ' If no name list comes back, the combo is left untouched.
            If au IsNot Nothing Then
                ' first, clear whatever's in the combo 
                Me.repPriceLists.Items.Clear()
                Me.repPriceLists.Items.Add("None")

                For Each uname In au
                    ' add the price list names into the combo 
                    Me.repPriceLists.Items.Add(uname)
                Next

                If PriceListId.Trim = "" Then
                    Me.cboPriceLists.EditValue = "None"
                Else
                    Me.cboPriceLists.EditValue = PriceListId
                End If
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message)
        Finally
            m_IsLoadPriceList = False
        End Try
    End Sub

    Private Sub repPriceLists_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles repPriceLists.SelectedIndexChanged
        Try
            ' BeginUpdate is called before the early return, so the EndUpdate in Finally always
            ' balances it, including when the flag suppresses the handler.
            Me.grd.BeginUpdate()
            If m_IsLoadPriceList Then Return
            If m_PriceList Is Nothing Then
                m_PriceList = New PriceListFunctions(m_ConnObject)
                m_PriceList.Connect()
            End If
            ' A disconnected price list object is replaced with a newly connected one, not
            ' reconnected in place.
            If m_PriceList.IsConnected = False Then
                m_PriceList = Nothing
                m_PriceList = New PriceListFunctions(m_ConnObject)
                m_PriceList.Connect()
            End If

            Dim PriceListName As String = CType(sender, DevExpress.XtraEditors.ComboBoxEdit).Text

            If PriceListName Is Nothing Then PriceListName = "None"
            ' The selected name is stored on the definition even when it is "None". Only a real
            ' price list loads its lookup table and rescans the grid rows; choosing "None" only
            ' stores the name.
            Def.PriceList = PriceListName

            If PriceListName.Trim <> "" And PriceListName.Trim.ToUpper <> "NONE" Then
                m_PriceList.LoadLookupTable(PriceListName)

                UpdateStatus("", 0)
                ScanRowsLogic(True, False, False, True)
                UpdateStatus("", 0)

                ' Clears the main progress display after the rescan by raising the
                ' UpdateMainProgress event with an empty message and 0.
                RaiseEvent UpdateMainProgress("", 0)
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message)
        Finally
            Me.grd.EndUpdate()
            Me.grd.RefreshData()
        End Try
    End Sub

#End Region

#Region " Customers "

    ''' <summary>
    ''' Runs before the customer combo commits a new value. With unsaved changes, Yes saves and
    ''' continues, No continues without saving, and Cancel sets e.Cancel so the combo keeps the old
    ''' customer and nothing reloads.
    ''' </summary>
    Private Sub repCustomers_EditValueChanging(ByVal sender As Object, ByVal e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles repCustomers.EditValueChanging
        Dim ClickedCustomerID As String = ""
        Dim rs As NorteVo.bsMsgBox.ReturnValues = Nothing

        ClickedCustomerID = CStr(e.NewValue)

        If IsSaveNecessary() Then
            rs = bsMessageBox("Save changes before switching to " & ClickedCustomerID & "?", _
                              NorteVo.bsMsgBox.Buttons.vbbYesNoCancel, _
                              NorteVo.bsMsgBox.MsgBoxStyle.vbbQuestion, "Save?")

            If rs = bsMsgBox.ReturnValues.vbbYes Then SaveData()
            If rs = bsMsgBox.ReturnValues.vbbCancel Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' A null or blank choice means "All". Choosing one customer clears any filter values on
        ' the CUSTOMERID pivot field, so an earlier field filter cannot hide that customer's rows.
        If ClickedCustomerID Is Nothing Then ClickedCustomerID = "All"
        If ClickedCustomerID.Trim = "" Then ClickedCustomerID = "All"
        If ClickedCustomerID <> "All" Then
            If Not grd.Fields("CUSTOMERID") Is Nothing Then grd.Fields("CUSTOMERID").FilterValues.Clear()
        End If
        ' The choice is stored on the definition and set on the combo before ReloadData runs, so
        ' the reload sees the new customer.
        Def.LastCustomerSelected = ClickedCustomerID
        cboCustomers.EditValue = ClickedCustomerID
        ReloadData(False, False)
    End Sub

    Private Sub PostLoadTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PostLoadTimer.Tick
        ' The timer is disabled first, so Initialize runs once per enable. DoEvents lets pending
        ' window messages be handled before initialisation starts.
        PostLoadTimer.Enabled = False
        Application.DoEvents()
        Initialize()
    End Sub
#End Region

End Class
