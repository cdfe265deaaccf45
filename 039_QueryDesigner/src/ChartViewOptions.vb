Imports System.Drawing

''' <summary>
''' Chart and selection settings that the grid report, the pivot report and the forecast document
''' share: the line markers and the transparency of a report view's chart, and the fitting of a
''' view's saved cell selection to the grid as it now stands.
''' </summary>
Public Module ChartViewOptions

    '...used to configure a chart based on the view
    Public Sub ApplyLineMarker(ByVal Chart As DevExpress.XtraCharts.ChartControl, ByVal v As QueryDesigner.Documents.BlueSkyOlapReportView)

        Try

            '...if no setting established, default it to circle per client request Nov4,2014
            If v.cChartLineMarker Is Nothing Then
                v.cChartLineMarker = "Circle"
            End If
            If v.cChartLineMarker = "" Then
                v.cChartLineMarker = "Circle"
            End If

            Dim cVisible As Boolean

            Dim kind As DevExpress.XtraCharts.MarkerKind

            ' There is no Case Else, so an unrecognised name leaves kind at the enum's zero value
            ' and cVisible False, which hides the markers.
            Select Case v.cChartLineMarker

                Case "None"
                    ' The kind is still set here, but with cVisible False the marker is not drawn.
                    kind = DevExpress.XtraCharts.MarkerKind.Triangle
                    cVisible = False

                Case "Circle"
                    kind = DevExpress.XtraCharts.MarkerKind.Circle
                    cVisible = True

                Case "Cross"
                    kind = DevExpress.XtraCharts.MarkerKind.Cross
                    cVisible = True

                Case "Diamond"
                    kind = DevExpress.XtraCharts.MarkerKind.Diamond
                    cVisible = True

                Case "Hexagon"
                    kind = DevExpress.XtraCharts.MarkerKind.Hexagon
                    cVisible = True

                Case "InvertedTriangle"
                    kind = DevExpress.XtraCharts.MarkerKind.InvertedTriangle
                    cVisible = True

                Case "Pentagon"
                    kind = DevExpress.XtraCharts.MarkerKind.Pentagon
                    cVisible = True

                Case "Plus"
                    kind = DevExpress.XtraCharts.MarkerKind.Plus
                    cVisible = True

                Case "Square"
                    kind = DevExpress.XtraCharts.MarkerKind.Square
                    cVisible = True

                Case "Star"
                    kind = DevExpress.XtraCharts.MarkerKind.Star
                    cVisible = True

                Case "Triangle"
                    kind = DevExpress.XtraCharts.MarkerKind.Triangle
                    cVisible = True

            End Select

            '...if the current chart is a line, spline or step
            '...adjust it as well
            If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.LineSeriesView Then
                CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Visible = cVisible
                CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.LineSeriesView).LineMarkerOptions.Kind = kind
            End If
            If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.SplineSeriesView Then
                CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.SplineSeriesView).LineMarkerOptions.Visible = cVisible
                CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.SplineSeriesView).LineMarkerOptions.Kind = kind
            End If
            If TypeOf Chart.SeriesTemplate.View Is DevExpress.XtraCharts.StepLineSeriesView Then
                CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.StepLineSeriesView).LineMarkerOptions.Visible = cVisible
                CType(Chart.SeriesTemplate.View, DevExpress.XtraCharts.StepLineSeriesView).LineMarkerOptions.Kind = kind
            End If

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Transparency runs from 0 (opaque) to 255 (transparent), as the slider sets it, and is given to
    ''' the series template and every series whose view supports it (area, bar, bubble and 3D views);
    ''' the other views are left as they are.
    ''' </summary>
    Public Sub ApplyTransparency(ByVal Chart As DevExpress.XtraCharts.ChartControl, ByVal Transparency As Integer)
        Dim Value As Byte = CByte(Math.Max(0, Math.Min(255, Transparency)))
        Dim View As DevExpress.XtraCharts.ISupportTransparency

        View = TryCast(Chart.SeriesTemplate.View, DevExpress.XtraCharts.ISupportTransparency)
        If View IsNot Nothing Then View.Transparency = Value
        For Each s As DevExpress.XtraCharts.Series In Chart.Series
            View = TryCast(s.View, DevExpress.XtraCharts.ISupportTransparency)
            If View IsNot Nothing Then View.Transparency = Value
        Next
    End Sub

    ''' <summary>
    ''' Keeps the saved cells (X the column, Y the row) that still lie inside a grid of RowCount rows
    ''' and ColumnCount columns, in their order, so the focused cell saved last stays last. The
    ''' result is empty when none is left.
    ''' </summary>
    Public Function AdjustSelectedCells(ByVal Cells() As Point, ByVal RowCount As Integer, ByVal ColumnCount As Integer) As Point()
        Dim Kept As New List(Of Point)
        For Each c As Point In Cells
            If c.X >= 0 AndAlso c.X < ColumnCount AndAlso c.Y >= 0 AndAlso c.Y < RowCount Then Kept.Add(c)
        Next
        Return Kept.ToArray()
    End Function

End Module
