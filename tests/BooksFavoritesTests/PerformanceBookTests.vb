Imports Xunit
Imports PBLib.ELDENIA.PerformanceBooks

' 023: the report and tab navigation documents the book designer writes to and reads from the
' web service as text.
Public Class PerformanceBookTests

    <Fact>
    Public Sub Report_SerializedToTextAndBack_KeepsQuadrantChart()
        Dim rpt As New PBReport
        rpt.Document = New Reports.report
        rpt.Document.name = "Sales"
        rpt.Document.id = "12"
        rpt.Document.title.QueryId = "7"
        Dim q As Reports.quadrant = rpt.Document.quadrants.Add(New Reports.quadrant)
        q.grid = 2
        q.chart.chartType = "pie"
        q.chart.multiplesBy = "Region"
        q.chart.series.xAxis = "Month"
        q.chart.series.yAxis = "Amount"
        Dim col As New Reports.consumerscolumn
        col.name = "Region"
        q.chart.events.consumers.Add(col)

        Dim text As String = rpt.SerializeToText()
        Assert.Contains("<chart chartType=""pie"" multiplesBy=""Region"">", text)

        Dim back As New PBReport
        back.DeserializeFromText(text)
        Assert.Equal("Sales", back.Document.name)
        Assert.Equal("7", back.Document.title.QueryId)
        Dim bq As Reports.quadrant = CType(back.Document.quadrants(0), Reports.quadrant)
        Assert.Equal(CByte(2), bq.grid)
        Assert.Equal("pie", bq.chart.chartType)
        Assert.Equal("Region", bq.chart.multiplesBy)
        Assert.Equal("Month", bq.chart.series.xAxis)
        Assert.Equal("Amount", bq.chart.series.yAxis)
        Assert.Equal("Region", CType(bq.chart.events.consumers(0), Reports.consumerscolumn).name)
    End Sub

    <Fact>
    Public Sub TabNavigation_MovedAndRenamedTabsSurviveTextRoundTrip()
        Dim nav As New PBTabNavigation
        nav.Document = New TabNavigation.tabs
        nav.Document.tabCollection.Add().name = "First"
        Dim second As TabNavigation.tab = nav.Document.tabCollection.Add()
        second.name = "Second"
        Dim r As New TabNavigation.report
        r.name = "Sales"
        r.id = "12"
        second.reports.Add(r)

        nav.Document.tabCollection.MoveUp("second")
        nav.Document.tabCollection.Rename("FIRST", "Last")

        Dim back As New PBTabNavigation
        back.DeserializeFromText(nav.SerializeToText())
        Assert.Equal(2, back.Document.tabCollection.Count)
        Assert.Equal("Second", back.Document.tabCollection(0).name)
        Assert.Equal("Last", back.Document.tabCollection(1).name)
        Assert.Equal("12", CType(back.Document.tabCollection.GetTabByName("second").reports.reportCollection(0), TabNavigation.report).id)
    End Sub

    <Fact>
    Public Sub TabNavigation_MoveUpOfFirstAndMoveDownOfLastChangeNothing()
        Dim tabs As New TabNavigation.tabCollection
        tabs.Add().name = "A"
        tabs.Add().name = "B"
        tabs.MoveUp("A")
        tabs.MoveDown("B")
        tabs.MoveUp("missing")
        Assert.Equal("A", tabs(0).name)
        Assert.Equal("B", tabs(1).name)
    End Sub
End Class
