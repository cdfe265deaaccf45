' Builds the data table behind the trend chart for one clicked pivot cell.
' BuildTrendChartDataTable collects the rows of m_DataTable whose group key equals the cell's key
' and sums them per date and data type. It then rolls every type other than history and the
' optimistic and pessimistic goals into one forecast total per date. History and goal series pass
' through unchanged and are filtered by the show checkboxes, while cboChartMeasure decides which
' columns are summed. The result is kept in the form-level dtForecast, and the drill-down source
' taken from the cell is disposed whenever it was created.
Imports DevExpress.Utils
Imports DevExpress.XtraBars
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports BrasaZa
Imports RSIUIControls
Imports NorteVo
Imports PelreTo
Imports PBLib
Imports CyroVia
Imports VisNetLib
Imports BeldeTia
Imports System.Data.SQLite
Imports DevExpress.XtraPivotGrid
Imports FrameWork.FrameworkManager.FrameworkManager
Imports System.Data.OleDb
Imports DevExpress.XtraCharts

Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Private Members "

#End Region

    ''' <summary>
    ''' Returns the three-column chart table (DateCode, ValueType, Value) for the cell in ea.
    ''' ChartMessage is passed by reference to BuildGridGroupKey, so whatever that call writes
    ''' reaches the caller. On an exception the message is shown and the rows added before the
    ''' failure are returned.
    ''' </summary>
    Private Function BuildTrendChartDataTable(ByVal ea As PivotCellEventArgs, ByRef ChartMessage As String) As DataTable
        Dim ds As PivotDrillDownDataSource = Nothing
        Dim dr As PivotDrillDownDataRow = Nothing
        Dim col As DataColumn = Nothing
        Dim TrendDataRow As DataRow = Nothing
        Dim row As DataRow
        Dim tDataElement As TrendedChartDataElement
        Dim dec1 As Decimal
        Dim dec2 As Decimal
        Dim dec3 As Decimal
        Dim dec4 As Decimal
        Dim dec5 As Decimal
        Dim dec6 As Decimal
        Dim IsFirst As Boolean = True
        Dim tGroupKey As String = ""
        Dim Item As String = ""
        Dim SkipSpot As Integer = 0
        Dim gValue As Date = Nothing
        Dim tDate As Date = Nothing
        Dim KeyValue As String = ""
        Dim gKey As String = ""
        Dim ChartHier As String = ""
        ' Keyed by the Julian date text followed by the data type, so rows that share a date and
        ' type merge into one element, and the values come back in key order.
        Dim TrendDataElements As New SortedList
        Dim TrendDataList As New ArrayList

        Try
            ClearChartDataTables()
            ds = ea.CreateDrillDownDataSource
            If ds Is Nothing Then
                ' With no drill-down source the method returns dtForecast before it is rebuilt
                ' here.
                Return dtForecast
            End If

            dtForecast = New DataTable("ForecastChart")
            col = New DataColumn("DateCode", GetType(Date)) : dtForecast.Columns.Add(col)
            col = New DataColumn("ValueType", GetType(String)) : dtForecast.Columns.Add(col)
            col = New DataColumn("Value", GetType(Decimal)) : dtForecast.Columns.Add(col)

            'DETERMINE THE GROUP NAME AND HEIRARCHY VALUE OF THIS ROW
            tGroupKey = BuildGridGroupKey(ea, ChartMessage)
            'Gather the existing chart data for this point into an array of elements
            For Each row In m_DataTable.Rows
                ' Deleted rows are skipped because reading their current field values would throw.
                If row.RowState <> DataRowState.Deleted Then
                    Dim tPivotKey As String = ""
                    ' Only rows whose own group key matches the cell's key contribute, so the
                    ' chart shows just the slice under the clicked cell.
                    tPivotKey = BuildDataRowGroupKey(row, ea)
                    If tPivotKey = tGroupKey Then
                        ChartHier = ""
                        tDate = Nothing
                        ' dec1 to dec3 are reset for each row, and Nothing becomes zero for
                        ' Decimal, so values from the previous row never leak into a measure that
                        ' does not set them. For Units and Dollars, the Dollars and Cost fields of
                        ' the element stay zero.
                        dec1 = Nothing
                        dec2 = Nothing
                        dec3 = Nothing
                        If Not IsDBNull(row("DATEBUCKET")) Then tDate = CDate(row("DATEBUCKET"))
                        If Not IsDBNull(row("DATATYPE")) Then ChartHier = CStr(row("DATATYPE"))
                        Select Case Me.cboChartMeasure.Text.ToUpper
                            Case "UNITS"
                                If Not IsDBNull(row("UNITS")) Then dec1 = CDec(row("UNITS"))
                            Case "DOLLARS"
                                If Not IsDBNull(row("DOLLARS")) Then dec1 = CDec(row("DOLLARS"))
                            Case "MARGIN $"
                                If Not IsDBNull(row("DOLLARS")) Then dec2 = CDec(row("DOLLARS"))
                                If Not IsDBNull(row("COST")) Then dec3 = CDec(row("COST"))
                                dec1 = dec2 - dec3
                            Case "MARGIN %"
                                If Not IsDBNull(row("DOLLARS")) Then dec2 = CDec(row("DOLLARS"))
                                If Not IsDBNull(row("COST")) Then dec3 = CDec(row("COST"))
                                ' For Margin % only Dollars and Cost are kept, so the ratio is
                                ' later taken by GetMarginPercent from the summed totals rather
                                ' than from each row.
                                dec1 = 0 'DO THIS LAST
                        End Select
                        tDataElement = New TrendedChartDataElement
                        tDataElement.DataType = ChartHier
                        tDataElement.DateBucket = tDate
                        tDataElement.GenericValue = dec1
                        tDataElement.Dollars = dec2
                        tDataElement.Cost = dec3
                        ' Example: two matching rows with the same date and type and units 4 and 6
                        ' end up as one element with GenericValue 10. A row with a null DATEBUCKET
                        ' keys on the default Date.
                        KeyValue = DateTimeToJulian(tDate) & ChartHier
                        If Not (TrendDataElements(KeyValue) Is Nothing) Then
                            DirectCast(TrendDataElements(KeyValue), TrendedChartDataElement).GenericValue += tDataElement.GenericValue
                            DirectCast(TrendDataElements(KeyValue), TrendedChartDataElement).Dollars += tDataElement.Dollars
                            DirectCast(TrendDataElements(KeyValue), TrendedChartDataElement).Cost += tDataElement.Cost
                        Else
                            TrendDataElements.Add(DateTimeToJulian(tDate) & ChartHier, tDataElement)
                        End If
                    End If
                End If
            Next
            'now build the chart datatable
            If TrendDataElements.Count = 1 Then
                ' A single element has nothing to group, so it is written under its own data type
                ' and the show checkboxes are not consulted.
                For Each dE As TrendedChartDataElement In TrendDataElements.Values
                    TrendDataRow = dtForecast.NewRow
                    TrendDataRow("DateCode") = dE.DateBucket
                    TrendDataRow("ValueType") = dE.DataType
                    If Me.cboChartMeasure.Text.ToUpper = "MARGIN %" Then
                        TrendDataRow("Value") = dE.GetMarginPercent
                    Else
                        TrendDataRow("Value") = dE.GenericValue
                    End If
                    dtForecast.Rows.Add(TrendDataRow)
                Next
            End If

            If TrendDataElements.Count > 1 Then
                IsFirst = True
                For Each dE As TrendedChartDataElement In TrendDataElements.Values
                    ' The comparison ignores case. Every type that is not history or a goal is
                    ' treated as a forecast component and summed per date below.
                    If dE.DataType.ToUpper = Me.fgen.HistoryName.ToUpper Or dE.DataType.ToUpper = Me.fgen.OptimisticName.ToUpper Or dE.DataType.ToUpper = Me.fgen.PessimisticName.ToUpper Then
                        TrendDataList.Add(dE)
                    Else
                        'GROUP BY THE MONTH, NSI, ONSI, WNSI
                        If IsFirst Then
                            IsFirst = False
                            ' Seeding gValue with the first forecast date means the first forecast
                            ' element starts a group instead of closing an empty one.
                            gValue = dE.DateBucket
                        End If
                        ' A change of date closes the running group. This relies on forecast
                        ' elements with equal dates arriving consecutively in the list's key
                        ' order; a date that reappears after another would get a second total.
                        ' Example: components D1=10, D1=5, D2=7 give totals D1=15 and D2=7, since
                        ' dec4 starts at zero.
                        If gValue <> dE.DateBucket Then
                            'THIS RECORD BELONGS IN THE NEXT GROUP - ADD THE PREVIOUS TO THE LIST
                            'AND INSERT A TOTAL RECORD
                            tDataElement = New TrendedChartDataElement
                            tDataElement.DateBucket = gValue
                            tDataElement.DataType = "ForecastTotal"
                            tDataElement.GenericValue = dec4
                            tDataElement.Dollars = dec5
                            tDataElement.Cost = dec6
                            TrendDataList.Add(tDataElement)
                            'AND RESET THE VALUE FOR THE FIRST OF THE NEW GROUP
                            dec4 = dE.GenericValue
                            dec5 = dE.Dollars
                            dec6 = dE.Cost
                        Else
                            dec4 += dE.GenericValue
                            dec5 += dE.Dollars
                            dec6 += dE.Cost
                        End If
                        ' gValue takes only forecast elements' dates, so the check above compares
                        ' against the last forecast element.
                        gValue = dE.DateBucket
                    End If
                Next
                ' The last group is still open after the loop, so its total is added here once any
                ' forecast element was seen.
                If Not IsFirst Then 'ADD TOTAL FOR LAST GROUP
                    tDataElement = New TrendedChartDataElement
                    tDataElement.DateBucket = gValue
                    tDataElement.DataType = "ForecastTotal"
                    tDataElement.GenericValue = dec4
                    tDataElement.Dollars = dec5
                    tDataElement.Cost = dec6
                    TrendDataList.Add(tDataElement)
                End If
                'NOW ADD HISTORY AND GOALS TO THE CHART'S TABLE
                For Each dE As TrendedChartDataElement In TrendDataList
                    ' Rows are appended in TrendDataList order, so history, goal points and
                    ' forecast totals enter the table in the order they were collected.
                    If dE.DataType.ToUpper = Me.fgen.HistoryName.ToUpper Then
                        If chkShowHistory.Checked Then  'ONLY IF THEY WANT TO SEE THE HISTORY
                            TrendDataRow = dtForecast.NewRow
                            TrendDataRow("DateCode") = dE.DateBucket
                            TrendDataRow("ValueType") = dE.DataType
                            If Me.cboChartMeasure.Text = "Margin %" Then
                                TrendDataRow("Value") = dE.GetMarginPercent
                            Else
                                TrendDataRow("Value") = dE.GenericValue
                            End If
                            dtForecast.Rows.Add(TrendDataRow)
                        End If
                    ElseIf dE.DataType.ToUpper = Me.fgen.OptimisticName.ToUpper Or dE.DataType.ToUpper = Me.fgen.PessimisticName.ToUpper Then
                        If chkShowOptimisticPessimistic.Checked Then 'ONLY IF THEY WANT TO SEE GOALS
                            TrendDataRow = dtForecast.NewRow
                            TrendDataRow("DateCode") = dE.DateBucket
                            TrendDataRow("ValueType") = dE.DataType
                            If Me.cboChartMeasure.Text = "Margin %" Then
                                TrendDataRow("Value") = dE.GetMarginPercent
                            Else
                                TrendDataRow("Value") = dE.GenericValue
                            End If
                            dtForecast.Rows.Add(TrendDataRow)
                        End If
                    ElseIf dE.DataType.ToUpper = "FORECASTTOTAL" Then
                        If chkShowForecast.Checked Then
                            TrendDataRow = dtForecast.NewRow
                            TrendDataRow("DateCode") = dE.DateBucket
                            ' All component types collapse into one series named Forecast, giving
                            ' a single forecast point per date rather than one per component.
                            TrendDataRow("ValueType") = "Forecast"
                            If Me.cboChartMeasure.Text = "Margin %" Then
                                TrendDataRow("Value") = dE.GetMarginPercent
                            Else
                                TrendDataRow("Value") = dE.GenericValue
                            End If
                            dtForecast.Rows.Add(TrendDataRow)
                        End If
                    End If
                Next
            End If

        Catch ex As Exception
            ' Errors are reported to the user, not rethrown, and execution continues to the Return
            ' below with the partly built table.
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            col = Nothing
            row = Nothing
            ' Disposing here releases the drill-down source on both the normal path and the error
            ' path.
            If Not (ds Is Nothing) Then
                ds.Dispose()
                ds = Nothing
            End If
            dr = Nothing
        End Try

        ' The table also stays in the form-level dtForecast after this call returns.
        Return dtForecast
    End Function
End Class
