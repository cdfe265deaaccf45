Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports DevExpress.XtraPivotGrid
Imports QueryDesigner.QueryDesignObjects
Imports MainForm = QueryDesigner.MainForm
Imports NorteVo
Imports Xunit

''' <summary>039's pivot report window and its panels (cell summation, sticky notes, chart) and Data Cube Management,
''' from the main window, on the sales world of ReportTests.</summary>
Partial Public Class ReportTests

    ''' <summary>A new pivot report run through the job server, Region dropped on the rows and Qty on the data.</summary>
    Private Function RunSalesPivot(ByVal main As MainForm) As PivotReportForm
        Dim r As PivotReportForm = DirectCast(RunNewReport(main, "mnuNewPivotReport"), PivotReportForm)
        Dim grd = Field(Of PivotGridControl)(r, "grd")
        grd.Fields("q1_REGION").Area = PivotArea.RowArea
        grd.Fields("q1_QTY").Area = PivotArea.DataArea
        Application.DoEvents()
        Return r
    End Function

    ''' <summary>A new pivot report shows the run's Qty summed by region, with the grand total.</summary>
    <Fact>
    Public Sub PivotReport_SumsTheRunsRowsByTheFieldsDropped()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Dim grd = Field(Of PivotGridControl)(RunSalesPivot(main), "grd")
            Dim cells = From y In Enumerable.Range(0, grd.Cells.RowCount) Select grd.Cells.GetCellInfo(0, y)
            Assert.Equal({"North:10", "South:7", "West:3", ":20"}, From c In cells Select c.GetFieldValue(grd.Fields("q1_REGION")) & ":" & CInt(c.Value))
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>Selected pivot cells are summed in the status bar, the grand total left out and the focused cell
    ''' counted once, also when it lies outside the selection.</summary>
    <Fact>
    Public Sub PivotCellSelection_SumsTheSelectedValueCells()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Dim r As PivotReportForm = RunSalesPivot(main)
            Dim grd = Field(Of PivotGridControl)(r, "grd")
            grd.Cells.FocusedCell = New Point(0, 0)
            grd.Cells.MultiSelection.SetSelection({New Point(0, 0), New Point(0, 1), New Point(0, 3)})
            Dim summation = Field(Of DevExpress.XtraBars.BarItem)(r, "lblSummation")
            Assert.Equal("Sum = 17.00     Average = 8.50     Count = 2", summation.Caption)
            grd.Cells.MultiSelection.SetSelection({New Point(0, 1), New Point(0, 2)})
            Assert.Equal("Sum = 20.00     Average = 6.67     Count = 3", summation.Caption)
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>A sticky note added to a pivot report is saved with the workbook and shown again when it opens.</summary>
    <Fact>
    Public Sub StickyNote_IsSavedWithTheWorkbookAndShownWhenItOpens()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Dim r As PivotReportForm = RunSalesPivot(main)
            Field(Of DevExpress.XtraBars.BarButtonItem)(r, "btnAddStickyNote").PerformClick()
            r.Controls.OfType(Of QueryDesigner.Controls.StickyNote).Single.Text = "Check West"
            Dim name As String = "Notes" & Guid.NewGuid.ToString("N")
            SaveReport(main, name)
            ' As the explorer's open event does with a workbook picked in the OLAP reports area.
            main.GetType.GetMethod("OpenServerReport", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(main, {S.Home & "\BlueSkyReports\Olap\admin\" & name & ".XML"})
            Dim opened As Form = main.ActiveMdiChild
            Assert.NotSame(r, opened)
            Assert.Equal({"Check West"}, From n In opened.Controls.OfType(Of QueryDesigner.Controls.StickyNote) Select n.Text)
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>The chart options give the pivot's chart its title; as a line chart it draws the selected cells as one
    ''' series of the regions, labelled by the report.</summary>
    <Fact>
    Public Sub ChartConfiguration_TitlesTheChartOfTheSelectedCells()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Dim r As PivotReportForm = RunSalesPivot(main)
            Dim grd = Field(Of PivotGridControl)(r, "grd")
            grd.Cells.FocusedCell = New Point(0, 0)
            grd.Cells.MultiSelection.SetSelection({New Point(0, 0), New Point(0, 1), New Point(0, 2)})
            AnswerNext(Of QueryDesigner.WorkbookOptions)(Sub(o)
                                                             o.ShowChartTitles = True
                                                             o.ChartTitleText1 = "Sales by region"
                                                             Field(Of DevExpress.XtraEditors.SimpleButton)(o, "btnOK").PerformClick()
                                                         End Sub)
            Field(Of DevExpress.XtraBars.BarButtonItem)(r, "btnConfigureChart").PerformClick()
            Field(Of DevExpress.XtraBars.BarButtonItem)(r, "btnLine").PerformClick()
            Dim chart = Field(Of DevExpress.XtraCharts.ChartControl)(r, "Chart")
            Assert.Equal("Sales by region", chart.Titles(0).Text)
            Dim points As New List(Of String)
            AddHandler chart.CustomDrawSeriesPoint, Sub(s, e) points.Add(e.Series.Name & ":" & e.SeriesPoint.Argument & "=" & e.LabelText)
            chart.Refresh()
            Assert.Equal({"Qty:North=10", "Qty:South=7", "Qty:West=3"}, points.Take(3))
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>Data Cube Management lists a group's queries and their log; running the group exports its query and
    ''' the refreshed log shows the rows; a new group may not take a group's name in another case.</summary>
    <Fact>
    Public Sub DataCubes_AGroupRunsAndItsLogShowsTheRows()
        Dim main As MainForm = SignOn()
        Try
            Dim query = SalesDataset().DatasetArray(0).QueryDoc
            S.Proxy().AddQueryToGroup(query.Id, "DEFAULT", "c")
            Menu(main, "mnuDataCubes")
            Dim f As Form = main.ActiveMdiChild
            Dim log = Field(Of ListView)(f, "lvObjects")
            Assert.True(PumpUntil(Function() log.Items.Count > 0, 30))
            Dim group = Field(Of DevExpress.XtraTreeList.TreeList)(f, "DirTree").Nodes(0)
            Assert.Equal({"DEFAULT", "/Queries/" & query.QueryName & ".XML"}, {CStr(group.GetValue(0)), CStr(group.Nodes(0).GetValue(0))})
            Dim boxes = AnswerMessageBoxes()
            Field(Of ToolStripMenuItem)(f, "RunToolStripMenuItem").PerformClick()
            Assert.Equal({"Group process: DEFAULT started..."}, boxes)
            Assert.True(PumpUntil(Function()
                                      Field(Of ToolStripMenuItem)(f, "RefreshToolStripMenuItem").PerformClick()
                                      Return log.Items(0).SubItems(4).Text = "FINISHED"
                                  End Function, 30))
            Assert.Equal("3", log.Items(0).SubItems(8).Text)

            boxes = AnswerMessageBoxes()
            AnswerNext(Of GetNameForm)(Sub(n)
                                           Field(Of TextBox)(n, "txtName").Text = "default"
                                           Field(Of Button)(n, "btnOK").PerformClick()
                                       End Sub)
            Field(Of ToolStripMenuItem)(f, "AddQueryToNewGroupToolStripButton").PerformClick()
            Assert.Equal({"That group name already exists. Please enter a new Group name"}, boxes)
        Finally
            main.Dispose()
        End Try
    End Sub

End Class
