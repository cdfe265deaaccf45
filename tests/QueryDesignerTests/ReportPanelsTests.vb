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

    ''' <summary>A pivot report's function may call the helpers compiled with it: IsDate answers as the runtime's does.</summary>
    <Fact>
    Public Sub PivotFunction_CallsTheIsDateHelper()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Dim r As PivotReportForm = RunSalesPivot(main)
            Dim fn As New QueryDesigner.PivotGridFunction("Dated", "IsDate(""2020-01-31"")", "IsDate(""2020-01-31"")", "Sum", "String")
            Assert.Equal("", r.LoadFunctionClass(fn))
            Dim fx = fn.GetCompiledCode.GetType("Dated_Class").GetMethod("fxDated")
            Assert.Equal("True", fx.Invoke(Nothing, Nothing))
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

    ''' <summary>Add Query to New Group takes a saved query picked in the Queries area, Add Query puts a second one in
    ''' the group, and the group's run shows the rows of each in its log.</summary>
    <Fact>
    Public Sub DataCubes_AGroupIsMadeOfSavedQueriesAndRuns()
        Dim main As MainForm = SignOn()
        Try
            Dim first = SalesDataset().DatasetArray(0).QueryDoc
            Dim second = SalesDataset().DatasetArray(0).QueryDoc
            Dim name As String = "G" & Guid.NewGuid.ToString("N").Substring(0, 8)
            Menu(main, "mnuDataCubes")
            Dim f As Form = main.ActiveMdiChild
            Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(f, "DirTree")
            Dim boxes = AnswerMessageBoxes()
            AnswerNext(Of GetNameForm)(Sub(n)
                                           Field(Of TextBox)(n, "txtName").Text = name
                                           Field(Of Button)(n, "btnOK").PerformClick()
                                       End Sub)
            WorldsQueriesDatasetsTests.AnswerServerDialog(first.QueryName)
            Field(Of ToolStripMenuItem)(f, "AddQueryToNewGroupToolStripButton").PerformClick()
            Dim group = tree.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Single(Function(n) CStr(n.GetValue(0)) = name)
            WorldsQueriesDatasetsTests.AnswerServerDialog(second.QueryName)
            Field(Of ToolStripMenuItem)(f, "AddQueryToolStripMenuItem").PerformClick()
            Assert.Equal({"/Queries/" & first.QueryName & ".XML", "/Queries/" & second.QueryName & ".XML"}, group.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).Select(Function(n) CStr(n.GetValue(0)).Replace("\", "/")))
            Assert.Empty(boxes)

            tree.FocusedNode = group
            Field(Of ToolStripMenuItem)(f, "RunToolStripMenuItem").PerformClick()
            Assert.Equal({"Group process: " & name & " started..."}, boxes)
            Dim log = Field(Of ListView)(f, "lvObjects")
            Assert.True(PumpUntil(Function()
                                      Field(Of ToolStripMenuItem)(f, "RefreshToolStripMenuItem").PerformClick()
                                      Return log.Items.Count = 2 AndAlso log.Items.Cast(Of ListViewItem).All(Function(i) i.SubItems(4).Text = "FINISHED")
                                  End Function, 60))
            Assert.Equal({"3", "3"}, log.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(8).Text))
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>Answers File > Explorer once its folders are listed: the OLAP reports area (the user's own), the
    ''' workbook's row, Add to Favorites (OK to the favourites dialog), close.</summary>
    Private Shared Sub AddToFavoritesInTheExplorer(ByVal name As String)
        AnswerNext(Of BlueSkyOpenSaveForm)(
            Sub(x)
                Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(x, "DirTree")
                If tree.Nodes.Count = 0 Then
                    AddToFavoritesInTheExplorer(name)
                    Exit Sub
                End If
                Field(Of DevExpress.XtraEditors.SimpleButton)(x, "btnOlapReports").PerformClick()
                tree.FocusedNode = tree.Nodes(0)
                Dim rows = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(x, "GridView1")
                Dim row = Function() Enumerable.Range(-1, rows.RowCount + 1).Last(Function(i) i < 0 OrElse CStr(rows.GetDataRow(i)("Name")).StartsWith(name))
                PumpUntil(Function() row() >= 0, 30)
                rows.FocusedRowHandle = row()
                AnswerNext(Of FavoriteReportsForm)(Sub(d) Field(Of Button)(d, "btnOK").PerformClick())
                Field(Of ToolStripMenuItem)(x, "AddToFavoritesToolStripMenuItem").PerformClick()
                x.Close()
            End Sub)
    End Sub

    ''' <summary>Add to Favorites from a workbook's row in File > Explorer and from a workbook's own window keeps both
    ''' in the favourites of the server the user signed on to, which Workbooks > Favorites lists with their paths and opens.</summary>
    <Fact>
    Public Sub Favorites_WorkbooksAddedFromTheExplorerAndFromTheirWindowAreListed()
        Dim main As MainForm = SignOn()
        Dim names As String() = {"Liked" & Guid.NewGuid.ToString("N"), "Loved" & Guid.NewGuid.ToString("N")}
        ' The explorer keeps the area last picked as the one its dialogs start in; the test puts it back.
        Dim cfg As New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
        Dim startIn As String = cfg.ConfigSettings.ExplorerStartIn
        cfg.Cleanup()
        Try
            For Each name As String In names
                Menu(main, "mnuNewGridReport")
                DirectCast(main.ActiveMdiChild, GridReportForm).ReportDoc.DatasetObject = SalesDataset()
                SaveReport(main, name)
            Next
            AnswerNext(Of FavoriteReportsForm)(Sub(d)
                                                   d.Controls.Find("cboGroups", True)(0).Text = "Windows"
                                                   Field(Of Button)(d, "btnOK").PerformClick()
                                               End Sub)
            Field(Of DevExpress.XtraBars.BarButtonItem)(main.ActiveMdiChild, "btnAddToFavorites").PerformClick()

            AddToFavoritesInTheExplorer(names(0))
            Menu(main, "mnuExplorer")

            Menu(main, "mnuFavorites")
            Dim favs As FavoritesTree = Application.OpenForms.Cast(Of Form).Last.Controls.OfType(Of FavoritesTree).Single
            Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(favs, "FavTree")
            Dim listed = tree.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).SelectMany(Function(g) g.Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode))
            Dim path As Func(Of DevExpress.XtraTreeList.Nodes.TreeListNode, String) = Function(n) CType(n.Tag, FavoriteReportObject).ReportPath.Replace("/", "\")
            For Each name As String In names
                Assert.Contains(If(name = names(0), "Default", "Windows") & ":" & (S.Home & "\BlueSkyReports\Olap\admin\" & name & ".XML").Replace("/", "\"),
                                listed.Select(Function(n) CStr(n.ParentNode(0)) & ":" & path(n)))
            Next
            ' Open on the first workbook's favourite opens it in a new window (its question to run it closed).
            AnswerMessageBoxes()
            tree.FocusedNode = listed.First(Function(n) path(n).EndsWith(names(0) & ".XML"))
            Field(Of ToolStripMenuItem)(favs, "mnuOpen").PerformClick()
            Application.DoEvents()
            Assert.EndsWith(names(0) & ".XML", DirectCast(main.ActiveMdiChild, GridReportForm).CurrentWorkbookPath)
        Finally
            main.Dispose()
            cfg = New MyAppConfig(MyAppConfig.BlueSkyApplications.DefaultSettings)
            cfg.ConfigSettings.ExplorerStartIn = startIn
            cfg.WriteConfigFile()
            cfg.Cleanup()
            For Each file As String In IO.Directory.GetFiles(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "ELDENIA"), "Favorites_" & New Uri(S.Url).Authority & "_*")
                IO.File.Delete(file)
            Next
        End Try
    End Sub

End Class
