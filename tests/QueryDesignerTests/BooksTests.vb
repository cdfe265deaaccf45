Imports System.Windows.Forms
Imports QueryDesigner
Imports Xunit

''' <summary>039's performance books from the main window: a new book, its designer, its save; the flash reports.</summary>
Public Class BooksTests
    Implements IClassFixture(Of ServiceFixture)

    Private ReadOnly S As ServiceFixture

    Public Sub New(ByVal fixture As ServiceFixture)
        S = fixture
    End Sub

    ''' <summary>Opens the new-book dialog from the menu and answers it with a name.</summary>
    Private Shared Sub NewBook(ByVal m As MainForm, ByVal name As String)
        AnswerNext(Of NewPerformanceBook)(
            Sub(dlg)
                Field(Of TextBox)(dlg, "txtName").Text = name
                Field(Of TextBox)(dlg, "txtDescription").Text = "by region"
                Field(Of Button)(dlg, "btnOK").PerformClick()
                If dlg.Visible Then Field(Of Button)(dlg, "btnCancel").PerformClick()
            End Sub)
        Field(Of ToolStripMenuItem)(m, "mnuNewBook").PerformClick()
    End Sub

    ''' <summary>Answers the next server file dialog: once it has loaded its folders, names the file in its area, runs then
    ''' (the answers to what the choice opens) and presses OK.</summary>
    Private Shared Sub PickFile(ByVal name As String, ByVal after As Action)
        AnswerNext(Of NorteVo.BlueSkyOpenSaveForm)(
            Sub(f)
                If Field(Of DevExpress.XtraTreeList.TreeList)(f, "DirTree").Nodes.Count = 0 Then
                    PickFile(name, after)
                    Return
                End If
                Field(Of TextBox)(f, "txtFileName").Text = name
                after()
                Field(Of Button)(f, "btnOK").PerformClick()
            End Sub)
    End Sub

    ''' <summary>A tab Regions added and saved with the book, and a report of it, its file picked in the books' reports.</summary>
    Private Shared Sub AddTabAndReport(ByVal m As MainForm, ByVal d As PerformanceBookDesigner, ByVal report As String)
        AnswerNext(Of NorteVo.GetNameForm)(
            Sub(f)
                Field(Of TextBox)(f, "txtName").Text = "Regions"
                Field(Of Button)(f, "btnOK").PerformClick()
            End Sub)
        Field(Of ToolStripItem)(d, "btnAddTab").PerformClick()
        Field(Of ToolStripMenuItem)(m, "mnuSaveBook").PerformClick()
        AnswerNext(Of NewOrExistingReport)(Sub(f) Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnOK").PerformClick())
        PickFile(report, Sub() AnswerNext(Of NewPerformanceBookReport)(Sub(r) Field(Of DevExpress.XtraEditors.SimpleButton)(r, "btnOK").PerformClick()))
        Field(Of ToolStripItem)(d, "btnAddReport").PerformClick()
    End Sub

    ''' <summary>Drops a data grid on the top left quadrant, as from the designer's tool box.</summary>
    Private Shared Sub DropGrid(ByVal d As PerformanceBookDesigner)
        Dim topLeft = Field(Of Panel)(d, "pTopLeft")
        topLeft.GetType.GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(topLeft,
            New Object() {New DragEventArgs(New DataObject("DATAGRID"), 0, 0, 0, DragDropEffects.Link, DragDropEffects.Link)})
    End Sub

    <Fact>
    Public Sub NewBook_OpensInTheDesignerAndItsTabsAreSavedFromTheMenu()
        Dim name As String = "Sales" & Guid.NewGuid.ToString("N").Substring(0, 6)
        Dim messages = Answer()
        Using m = SignOn(S)
            NewBook(m, name)
            Dim d As PerformanceBookDesigner = Nothing
            Assert.True(PumpUntil(Function()
                                      d = m.MdiChildren.OfType(Of PerformanceBookDesigner).FirstOrDefault
                                      Return d IsNot Nothing
                                  End Function, 30), String.Join("; ", messages))
            PumpUntil(Function() d.BookName = name, 10)
            Assert.Equal(name, d.BookName)
            ' A tab saved with the book, and a new report of the tab: its file picked in the books' reports, its name given.
            AddTabAndReport(m, d, "Margin")
            Dim report As DataRow = S.Proxy().GetPerformanceBookReports("c").Tables(0).Select("RPT_NAME = 'Margin'").Single
            Dim tabs = New NorteVo.Parsers.GetPerformanceBooksTabs(S.Proxy().ReadPerformanceBookTabFile(d.Id, "c"), S.Sep).TabsXML
            Assert.Contains("<tab name=""Regions""", tabs)
            Assert.Contains("<report name=""Margin"" id=""" & report("RPT_ID") & """", tabs)
            Dim saved As New PBLib.ELDENIA.PerformanceBooks.PBReport
            saved.DeserializeFromText(New NorteVo.Parsers.GetPerformanceBookReport(S.Proxy().ReadPerformanceBookReportFile(CInt(report("RPT_ID")), "c"), S.Sep).ReportXML)
            Assert.Equal("Margin", saved.Document.name)

            ' The report's first pie colour picked, saved with the book.
            AnswerNext(Of PerformanceBookColorPicker)(
                Sub(f)
                    f.cPieColorFrom1 = "#FF0010"
                    Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnOK").PerformClick()
                End Sub)
            Field(Of ToolStripItem)(d, "btnDefineReportColors").PerformClick()
            Field(Of ToolStripMenuItem)(m, "mnuSaveBook").PerformClick()
            saved.DeserializeFromText(New NorteVo.Parsers.GetPerformanceBookReport(S.Proxy().ReadPerformanceBookReportFile(CInt(report("RPT_ID")), "c"), S.Sep).ReportXML)
            Assert.Equal("0xFF0010", saved.Document.palettes.pieSeries(0).fromValue)

            ' The report's quadrants stand empty; the top left one, double-clicked, opens the quadrant wizard, which
            ' wants a query picked, and a grid dropped on it is refused.
            Dim stayed As Boolean
            AnswerNext(Of PerformanceBookQuadrantWizard)(
                Sub(w)
                    Dim wiz = Field(Of VIS.Gui.Wizard.Wizard)(w, "Wizard1")
                    Field(Of DevExpress.XtraEditors.RadioGroup)(w, "rdoNewOrExistingQuery").SelectedIndex = 2
                    Dim first As VIS.Gui.Wizard.WizardPage = wiz.Page
                    wiz.Next()
                    stayed = wiz.Page Is first
                    wiz.Cancel()
                End Sub)
            Dim quadrant = Field(Of Panel)(d, "pTopLeft").Controls.OfType(Of QuadrantObject).Single
            Raise(Field(Of Control)(quadrant, "TextBox"), "OnDoubleClick")
            Assert.True(stayed)
            DropGrid(d)
        End Using
        Assert.Equal({"Please select a Query", "Information Object already exists in this quadrant.  To change this object, simply double-click it and modify it in the Wizard."}, messages)
    End Sub

    ''' <summary>A world on PostgreSQL and a query of its customers' names and order quantities saved on the server, and
    ''' a signed-on user's new book with a tab and a report: runs the body with the query's name, then drops the tables.</summary>
    Private Sub WithQueryAndBook(ByVal body As Action(Of String, MainForm, PerformanceBookDesigner))
        Dim name As String = WorldsQueriesDatasetsTests.Unique().ToLower
        WorldsQueriesDatasetsTests.OnPostgreSQL(String.Format(WorldsQueriesDatasetsTests.Tables & "; " & WorldsQueriesDatasetsTests.Rows, name))
        Try
            Dim world = New WorldsQueriesDatasetsTests(S).SaveWorld(name, New Global.DBInstance.DatabaseClasses.ConnectionObject With {
                .ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.PostgreSQL, .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"})
            Dim query As New QueryDesigner.Documents.QueryDocument With {.Id = New NorteVo.Parsers.GetUniqueId(S.Proxy().GetUniqueId("c"), S.Sep).UID, .QueryName = name,
                .SourceId = world.Id, .SourceType = QueryDesigner.Documents.QueryDocument.SourceTypes.WORLD, .SourceBindingLocale = QueryDesigner.Documents.QueryDocument.SourceLocale.WebService}
            query.SelectedTree.Nodes.Add(WorldsQueriesDatasetsTests.QueryField(world, 0, "name", "GROUP"))
            query.SelectedTree.Nodes.Add(WorldsQueriesDatasetsTests.QueryField(world, 1, "qty", "GROUP"))
            S.Proxy().SaveQuery(query.Id, world.Id, "WORLD", S.Home & "\Queries\" & name & ".XML", query.SerializeToXMLText, False, name, "", S.AdminId, "", "c")
            Using m = SignOn(S)
                NewBook(m, "Pies" & name)
                Dim d As PerformanceBookDesigner = Nothing
                PumpUntil(Function()
                              d = m.MdiChildren.OfType(Of PerformanceBookDesigner).FirstOrDefault
                              Return d IsNot Nothing
                          End Function, 30)
                AddTabAndReport(m, d, "Pie" & name)
                body(name, m, d)
            End Using
        Finally
            WorldsQueriesDatasetsTests.OnPostgreSQL(String.Format("DROP TABLE {0}O; DROP TABLE {0}C", name))
        End Try
    End Sub

    ''' <summary>In the quadrant wizard, the existing query of that name picked among the queries, and the wizard on to
    ''' its save page.</summary>
    Private Shared Sub PickQuery(ByVal w As PerformanceBookQuadrantWizard, ByVal name As String)
        Field(Of DevExpress.XtraEditors.RadioGroup)(w, "rdoNewOrExistingQuery").SelectedIndex = 2
        PickFile(name, Sub() Return)
        Field(Of DevExpress.XtraEditors.SimpleButton)(w, "btnSelectQueryFirstPage").PerformClick()
        Field(Of VIS.Gui.Wizard.Wizard)(w, "Wizard1").Next()
        Field(Of VIS.Gui.Wizard.Wizard)(w, "Wizard1").Next()
    End Sub

    ''' <summary>The query run into the books' data file from the wizard's save page; gives back the run's status line.</summary>
    Private Shared Function RunQuery(ByVal w As PerformanceBookQuadrantWizard) As String
        AnswerNext(Of NoteAndAskMaxTimeout)(Sub(t) Field(Of DevExpress.XtraEditors.SimpleButton)(t, "btnOkButton").PerformClick())
        Field(Of DevExpress.XtraEditors.SimpleButton)(w, "btnRunQueryAndGenerate").PerformClick()
        Return Field(Of Control)(w, "lblQueryBuildStatus").Text
    End Function

    ''' <summary>The report's top left quadrant double-clicked and its wizard answered.</summary>
    Private Shared Function OpenWizard(ByVal d As PerformanceBookDesigner, ByVal answer As Action(Of PerformanceBookQuadrantWizard)) As QuadrantObject
        AnswerNext(answer)
        Dim quadrant = Field(Of Panel)(d, "pTopLeft").Controls.OfType(Of QuadrantObject).Single
        Raise(Field(Of Control)(quadrant, "TextBox"), "OnDoubleClick")
        Return quadrant
    End Function

    ''' <summary>From the save page of a run query to the wizard's end: a pie chart of the query's second column by its
    ''' first.</summary>
    Private Shared Sub FinishAsPie(ByVal w As PerformanceBookQuadrantWizard)
        Dim wiz = Field(Of VIS.Gui.Wizard.Wizard)(w, "Wizard1")
        wiz.Next()
        Dim columns As DataColumnCollection = w.QuadrantComponent.ObjectData.Columns
        For Each axis In {"txtXAxis", "txtYAxis"}
            Field(Of Control)(w, axis).Text = columns(If(axis = "txtXAxis", 0, 1)).ColumnName
            Raise(Field(Of Control)(w, axis), "OnLostFocus")
        Next
        Field(Of DevExpress.XtraEditors.RadioGroup)(w, "rdoDefaultViewType").SelectedIndex = 0
        Do While w.Visible
            wiz.Next()
        Loop
    End Sub

    ''' <summary>The top left quadrant made a pie chart of the query's quantities by name through its wizard.</summary>
    Private Shared Function FillQuadrant(ByVal d As PerformanceBookDesigner, ByVal name As String) As QuadrantObject
        Return OpenWizard(d, Sub(w)
                                 PickQuery(w, name)
                                 RunQuery(w)
                                 FinishAsPie(w)
                             End Sub)
    End Function

    ''' <summary>The rows a quadrant's grid shows, as name:quantity.</summary>
    Private Shared Function Shown(ByVal quadrant As QuadrantObject) As IEnumerable(Of String)
        Dim rows = DirectCast(Field(Of DataGridView)(quadrant, "Grid").DataSource, DataTable)
        Return From r As DataRow In rows.Rows Select v = CStr(r(0) & ":" & r(1)) Order By v
    End Function

    <Fact>
    Public Sub QuadrantWizard_AnExistingQueryPickedRunsIntoTheBooksDataFileAndNoRunNoNextPage()
        Dim messages = Answer()
        WithQueryAndBook(
            Sub(name, m, d)
                ' The empty top left quadrant double-clicked: the wizard opens the existing query picked among the
                ' queries, saves it and runs it into the books' data file.
                Dim written As String = Nothing, stayed As Boolean
                OpenWizard(d, Sub(w)
                                  Dim wiz = Field(Of VIS.Gui.Wizard.Wizard)(w, "Wizard1")
                                  PickQuery(w, name)
                                  ' Not run yet: the save page keeps the wizard.
                                  Dim save As VIS.Gui.Wizard.WizardPage = wiz.Page
                                  wiz.Next()
                                  stayed = wiz.Page Is save
                                  written = RunQuery(w)
                                  wiz.Cancel()
                              End Sub)
                Assert.Equal("Written: 4", written)
                Assert.True(stayed)
                Dim file As String = S.Home & "/PerformanceBooks/DataSets/" & name & ".XML"
                Dim data As DataSet = New QueryDesigner.Documents.QueryDocumentManager().DataSetFromPerformanceBookDataFile(
                    S.Proxy().ReadFromTextFile(file, "ISO-8859-1", "c"), S.Proxy().ReadFromTextFile(file.ToUpper.Replace(".XML", ".XSD"), "ISO-8859-1", "c"))
                Assert.Equal({"Acme:2", "Acme:5", "Bolt:7", "Cog:1"}, From r As DataRow In data.Tables(0).Rows Select v = r(0) & ":" & r(1) Order By v)
            End Sub)
        Assert.Equal({"No data.  Please make sure your query is correct, and click the Run the query and Generate the output file button"}, messages)
    End Sub

    <Fact>
    Public Sub Quadrant_TheWizardFinishedFillsItFromTheBooksDataFile()
        Dim messages = Answer()
        WithQueryAndBook(
            Sub(name, m, d)
                Dim quadrant = FillQuadrant(d, name)
                Assert.Equal({"Acme:2", "Acme:5", "Bolt:7", "Cog:1"}, Shown(quadrant))
                Assert.Equal({"pie", "chart"}, {quadrant.Quadrant.chart.chartType, quadrant.Quadrant.Default})
                Assert.True(Field(Of Control)(quadrant, "RuntimeChart").Visible)
                ' Saved, closed and opened again from the Designer menu: the quadrant loads its rows again.
                Field(Of ToolStripMenuItem)(m, "mnuSaveBook").PerformClick()
                d.Close()
                PickFile("PB" & d.Id & "\Tabs.xml", Sub() Return)
                Field(Of ToolStripMenuItem)(m, "mnuBookDesigner").PerformClick()
                Dim reopened As PerformanceBookDesigner = Nothing
                PumpUntil(Function()
                              reopened = m.MdiChildren.OfType(Of PerformanceBookDesigner).FirstOrDefault
                              Return reopened IsNot Nothing AndAlso Field(Of Panel)(reopened, "pTopLeft").Controls.OfType(Of QuadrantObject).Any(Function(q) q.ObjectData IsNot Nothing)
                          End Function, 30)
                Assert.Equal({"Acme:2", "Acme:5", "Bolt:7", "Cog:1"}, Shown(Field(Of Panel)(reopened, "pTopLeft").Controls.OfType(Of QuadrantObject).Single))
            End Sub)
        Assert.Empty(messages)
    End Sub

    ''' <summary>A tab added and, with no save between, a report added under it; then the top left quadrant's wizard
    ''' builds a new query: the world picked, its query builder's columns page showing, the world's name and quantity
    ''' moved into the query, the query saved and run, the quadrant filled with its rows.</summary>
    <Fact>
    Public Sub QuadrantWizard_ANewQueryBuiltOfTheWorldsFieldsFillsTheQuadrant()
        Dim messages = Answer()
        WithQueryAndBook(
            Sub(name, m, d)
                AnswerNext(Of NorteVo.GetNameForm)(
                    Sub(f)
                        Field(Of TextBox)(f, "txtName").Text = "Products"
                        Field(Of Button)(f, "btnOK").PerformClick()
                    End Sub)
                Field(Of ToolStripItem)(d, "btnAddTab").PerformClick()
                AnswerNext(Of NewOrExistingReport)(Sub(f) Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnOK").PerformClick())
                PickFile("Items" & name, Sub() AnswerNext(Of NewPerformanceBookReport)(Sub(r) Field(Of DevExpress.XtraEditors.SimpleButton)(r, "btnOK").PerformClick()))
                Field(Of ToolStripItem)(d, "btnAddReport").PerformClick()
                Assert.Empty(messages)

                Dim quadrant = OpenWizard(d, Sub(w)
                                                 Dim wiz = Field(Of VIS.Gui.Wizard.Wizard)(w, "Wizard1")
                                                 Field(Of DevExpress.XtraEditors.RadioGroup)(w, "rdoNewOrExistingQuery").SelectedIndex = 0
                                                 PickFile(name, Sub() Return)
                                                 Field(Of DevExpress.XtraEditors.SimpleButton)(w, "btnSelectWorld").PerformClick()
                                                 wiz.Next()
                                                 Dim qb = Field(Of WorldQueryBuilder)(w, "qb")
                                                 Dim fields = Field(Of DevExpress.XtraTreeList.TreeList)(qb, "WorldTree")
                                                 Dim all As New List(Of DevExpress.XtraTreeList.Nodes.TreeListNode)
                                                 Dim walk As Action(Of DevExpress.XtraTreeList.Nodes.TreeListNodes) = Sub(ns)
                                                                                                                        For Each n As DevExpress.XtraTreeList.Nodes.TreeListNode In ns
                                                                                                                            all.Add(n)
                                                                                                                            walk(n.Nodes)
                                                                                                                        Next
                                                                                                                    End Sub
                                                 walk(fields.Nodes)
                                                 For Each column As String In {"name", "qty"}
                                                     fields.FocusedNode = all.First(Function(n) n.GetDisplayText(0).ToLower = column)
                                                     Field(Of DevExpress.XtraEditors.SimpleButton)(qb, "btnMoveOneRight").PerformClick()
                                                 Next
                                                 wiz.Next()
                                                 PickFile("New" & name, Sub() Return)
                                                 Field(Of DevExpress.XtraEditors.SimpleButton)(w, "btnSaveQuery").PerformClick()
                                                 RunQuery(w)
                                                 FinishAsPie(w)
                                             End Sub)
                Assert.Equal({"Acme:2", "Acme:5", "Bolt:7", "Cog:1"}, Shown(quadrant))
            End Sub)
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub Quadrant_ZoomShowsItsRowsInAWindowOfItsOwn()
        WithQueryAndBook(
            Sub(name, m, d)
                Dim quadrant = FillQuadrant(d, name)
                Raise(Field(Of Control)(quadrant, "btnZoom"), "OnClick")
                Dim zoom = Application.OpenForms.OfType(Of PerformanceBookQuadrantZoom).Single
                Try
                    Dim zoomed = Field(Of Panel)(zoom, "pnlControl").Controls.OfType(Of QuadrantObject).Single
                    Assert.NotSame(quadrant, zoomed)
                    Assert.Equal({"Acme:2", "Acme:5", "Bolt:7", "Cog:1"}, Shown(zoomed))
                Finally
                    zoom.Close()
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Quadrant_PropertiesShowItsQueryAndWorldUnderTheHomeAndRetitleIt()
        Dim messages = Answer()
        WithQueryAndBook(
            Sub(name, m, d)
                Dim quadrant = FillQuadrant(d, name)
                Dim query As String = Nothing, world As String = Nothing
                AnswerNext(Of QuadrantProperties)(
                    Sub(f)
                        query = Field(Of Label)(f, "lblMainQueryValue").Text
                        world = Field(Of Label)(f, "lblMainQueryWorldValue").Text
                        Field(Of TextBox)(f, "txtTitle").Text = "Orders by customer"
                        Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnOK").PerformClick()
                    End Sub)
                Field(Of ToolStripMenuItem)(quadrant, "PropertiesToolStripMenuItem").PerformClick()
                Assert.Equal({"Queries\" & name & ".XML", "World\" & name & ".XML"}, {query, world})
                Assert.Equal("Orders by customer", quadrant.Quadrant.title.label)
            End Sub)
        Assert.Empty(messages)
    End Sub

    ''' <summary>A quadrant whose load brought no data, its X axis set: its fields verify, with no message.</summary>
    <Fact>
    Public Sub Quadrant_WithNoDataItsFieldsVerifyWithNoMessage()
        Dim messages = Answer()
        Using quadrant As New QuadrantObject
            quadrant.XAxis = "Name"
            Assert.True(quadrant.VerifyFields())
        End Using
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub FieldFormats_AFieldMadeNumericIsSavedWithTheReportAndItsHeaderShown()
        WithQueryAndBook(
            Sub(name, m, d)
                Dim quadrant = FillQuadrant(d, name)
                Dim qty As String = quadrant.ObjectData.Columns(1).ColumnName
                AnswerNext(Of PerformanceBooksFieldFormats)(
                    Sub(f)
                        Dim fields = Field(Of ListBox)(f, "lstFields")
                        fields.SelectedIndex = fields.Items.IndexOf(qty)
                        Field(Of ComboBox)(f, "DataType").Text = "numeric"
                        Field(Of NumericUpDown)(f, "Precision").Value = 2
                        Field(Of TextBox)(f, "ColumnHeader").Text = "Quantity"
                        Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnOK").PerformClick()
                    End Sub)
                Field(Of ToolStripItem)(d, "btnDataFormats").PerformClick()
                Dim titles As New List(Of String)
                For Each c As PBLib.ELDENIA.PerformanceBooks.Reports.dataColumn In quadrant.Quadrant.dataGrid
                    titles.Add(c.fieldName & " " & c.title)
                Next
                Assert.Contains(qty & " Quantity", titles)
                Field(Of ToolStripMenuItem)(m, "mnuSaveBook").PerformClick()
                Dim report As DataRow = S.Proxy().GetPerformanceBookReports("c").Tables(0).Select("RPT_NAME = 'Pie" & name & "'").Single
                Dim saved As New PBLib.ELDENIA.PerformanceBooks.PBReport
                saved.DeserializeFromText(New NorteVo.Parsers.GetPerformanceBookReport(S.Proxy().ReadPerformanceBookReportFile(CInt(report("RPT_ID")), "c"), S.Sep).ReportXML)
                Dim formats As New List(Of String)
                For Each c As PBLib.ELDENIA.PerformanceBooks.Reports.column In saved.Document.format
                    formats.Add(c.field & " " & c.dataType & " " & c.precision)
                Next
                Assert.Equal({qty & " numeric 2"}, formats)
            End Sub)
    End Sub

    ''' <summary>A filter list (the quadrant's own, or the page's) made from the query's first field through the
    ''' drop-down wizard that its button opens, Bolt picked as its default.</summary>
    Private Shared Sub AddFilterList(ByVal owner As Control, ByVal name As String)
        AnswerNext(Of PerformanceBookQuadrantWizard)(
            Sub(w)
                Dim wiz = Field(Of VIS.Gui.Wizard.Wizard)(w, "Wizard1")
                Field(Of DevExpress.XtraEditors.RadioGroup)(w, "rdoNewOrExistingQuery").SelectedIndex = 2
                PickFile(name, Sub() Return)
                Field(Of DevExpress.XtraEditors.SimpleButton)(w, "btnSelectQueryFirstPage").PerformClick()
                wiz.Next()
                AnswerNext(Of NoteAndAskMaxTimeout)(Sub(t) Field(Of DevExpress.XtraEditors.SimpleButton)(t, "btnOkButton").PerformClick())
                wiz.Next()
                Field(Of ComboBox)(w, "cboDropDownList").SelectedItem = "Bolt"
                Do While w.Visible
                    wiz.Next()
                Loop
            End Sub)
        Raise(Field(Of Control)(owner, "btnConfigDropDown"), "OnClick")
    End Sub

    <Fact>
    Public Sub Filters_TheQuadrantsFilterListShowsTheRowsOfThePickedValue()
        Dim messages = Answer()
        WithQueryAndBook(
            Sub(name, m, d)
                Dim quadrant = FillQuadrant(d, name)
                AddFilterList(quadrant, name)
                Dim list = Field(Of DevExpress.XtraEditors.ComboBoxEdit)(quadrant, "ChartFilterList")
                Assert.Equal({"Bolt:7"}, Shown(quadrant))
                list.SelectedIndex = list.Properties.Items.IndexOf("Cog")
                Assert.Equal({"Cog:1"}, Shown(quadrant))
            End Sub)
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub Filters_ThePageFilterListFiltersTheQuadrantsThatConsumeIt()
        Dim messages = Answer()
        WithQueryAndBook(
            Sub(name, m, d)
                Dim quadrant = FillQuadrant(d, name)
                AddFilterList(d, name)
                Assert.Equal(4, Shown(quadrant).Count)
                AnswerNext(Of PerformanceBooksProducersConsumers)(
                    Sub(f)
                        f.Consumers.Rows(0)("CONSUME") = True
                        Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnOK").PerformClick()
                    End Sub)
                Raise(Field(Of Control)(quadrant, "btnConfigureEvents"), "OnClick")
                Assert.Equal({"Bolt:7"}, Shown(quadrant))
            End Sub)
        Assert.Empty(messages)
    End Sub

    <Fact>
    Public Sub ProducersConsumers_AQuadrantThatNoLongerConsumesItsFilterListShowsAllItsRows()
        Dim messages = Answer()
        WithQueryAndBook(
            Sub(name, m, d)
                Dim quadrant = FillQuadrant(d, name)
                ' No filter list yet: nothing produces events.
                Raise(Field(Of Control)(quadrant, "btnConfigureEvents"), "OnClick")
                AddFilterList(quadrant, name)
                Dim offered As String = Nothing
                AnswerNext(Of PerformanceBooksProducersConsumers)(
                    Sub(f)
                        offered = String.Join(",", f.Consumers.Rows(0).ItemArray)
                        f.Consumers.Rows(0)("CONSUME") = False
                        Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnOK").PerformClick()
                    End Sub)
                Raise(Field(Of Control)(quadrant, "btnConfigureEvents"), "OnClick")
                Assert.Equal(quadrant.ObjectData.Columns(0).ColumnName & ",True,Bolt", offered)
                Assert.Equal(0, quadrant.Consumers.Count)
                Assert.Equal({"Acme:2", "Acme:5", "Bolt:7", "Cog:1"}, Shown(quadrant))
            End Sub)
        Assert.Single(messages)
        Assert.StartsWith("There are currently no Information Objects configured to produce events.", messages(0))
    End Sub

    <Fact>
    Public Sub ColorPicker_ThePickedPieColoursPaintTheFilledQuadrant()
        WithQueryAndBook(
            Sub(name, m, d)
                Dim quadrant = FillQuadrant(d, name)
                AnswerNext(Of PerformanceBookColorPicker)(
                    Sub(f)
                        f.cPieColorTo1 = "#00FF00"
                        Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnOK").PerformClick()
                    End Sub)
                Field(Of ToolStripItem)(d, "btnDefineReportColors").PerformClick()
                Assert.Equal(Drawing.Color.FromArgb(0, 255, 0).ToArgb, quadrant.ChartControl.PaletteRepository("BlueSkyDefault").Item(0).Color.ToArgb)
            End Sub)
    End Sub

    <Fact>
    Public Sub ColorPicker_ALineColourTypedThatIsNoColourKeepsThePickedOne()
        Using f As New PerformanceBookColorPicker
            Dim picked As Integer = Field(Of DevExpress.XtraEditors.ColorEdit)(f, "lineColor1").Color.ToArgb
            Dim box = Field(Of TextBox)(f, "txtLineColor1")
            box.Text = "blue-ish"
            Raise(box, "OnLostFocus")
            Assert.Equal(picked, Field(Of DevExpress.XtraEditors.ColorEdit)(f, "lineColor1").Color.ToArgb)
        End Using
    End Sub

    <Fact>
    Public Sub ColorPicker_AFavoriteThatCannotBeSavedSaysSo()
        Dim aside As Func(Of Boolean) = StandAside
        StandAside = Function() False
        Dim boxes = AnswerMessageBoxes()
        Using f As New PerformanceBookColorPicker
            f.Show()
            AnswerNext(Of NorteVo.GetNameForm)(
                Sub(n)
                    Field(Of TextBox)(n, "txtName").Text = "Blues/Greens"
                    Field(Of Button)(n, "btnOK").PerformClick()
                End Sub)
            Field(Of DevExpress.XtraEditors.SimpleButton)(f, "BtnAddFavorite").PerformClick()
        End Using
        StandAside = aside
        Assert.Single(boxes)
    End Sub

    <Fact>
    Public Sub Designer_PropertiesRenameTheBookAndPickedProfilesAreItsFilters()
        Dim profile As String = "East" & Guid.NewGuid.ToString("N").Substring(0, 6)
        S.Exec("INSERT INTO PROFILES (PROFILE_NAME, WORLD_ID, COLUMN_NAME, OPERATOR, VALUE1) VALUES (@p0, 1, 'REGION', '=', 'EAST')", profile)
        Dim messages = Answer()
        Using m = SignOn(S)
            NewBook(m, "Profiled" & Guid.NewGuid.ToString("N").Substring(0, 6))
            Dim d As PerformanceBookDesigner = Nothing
            PumpUntil(Function()
                          d = m.MdiChildren.OfType(Of PerformanceBookDesigner).FirstOrDefault
                          Return d IsNot Nothing
                      End Function, 30)
            AnswerNext(Of PerformanceBookProperties)(
                Sub(f)
                    Field(Of TextBox)(f, "txtName").Text = "Renamed"
                    Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnOK").PerformClick()
                End Sub)
            Field(Of ToolStripItem)(d, "btnBookProperties").PerformClick()
            Assert.Equal("Performance Book Designer [Renamed] ", d.Text)
            Assert.Equal("Renamed", New NorteVo.Parsers.GetPerformanceBookName(S.Proxy().GetPerformanceBookName(d.Id, "c"), S.Sep).BookName)

            AnswerNext(Of PerformanceBookFilters)(
                Sub(f)
                    Dim available = Field(Of ListBox)(f, "alProfiles")
                    available.SelectedIndex = available.Items.IndexOf(profile)
                    Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnSelectOneP").PerformClick()
                    Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnOK").PerformClick()
                End Sub)
            Field(Of ToolStripItem)(d, "btnBookFilters").PerformClick()
            Dim current = Field(Of ToolStripDropDownItem)(d, "btnCurrentBookFilter")
            Assert.Equal({profile}, From i As ToolStripItem In current.DropDownItems Select i.Text)
            Dim onServer = S.Proxy().GetProfilesForPerformanceBook(d.Id, "c").Tables(0)
            Assert.Equal({profile}, From r As DataRow In onServer.Rows Select CStr(r("PROFILE_NAME")))
        End Using
        Assert.Empty(messages)
    End Sub

    ''' <summary>A new book with five tabs, four on the right strip and the fifth on the left one: once the fifth is
    ''' clicked, a report added is listed under it and Delete Tab asks about it.</summary>
    <Fact>
    Public Sub Tabs_AReportAddedAndDeleteTabAfterTheLeftStripsTabIsClickedGoToThatTab()
        Dim report As String = "Left" & Guid.NewGuid.ToString("N").Substring(0, 6)
        Dim messages = Answer()
        Using m = SignOn(S)
            NewBook(m, "Strips" & report)
            Dim d As PerformanceBookDesigner = Nothing
            PumpUntil(Function()
                          d = m.MdiChildren.OfType(Of PerformanceBookDesigner).FirstOrDefault
                          Return d IsNot Nothing
                      End Function, 30)
            For Each tab As String In {"Orders", "T2", "T3", "T4", "T5"}
                AnswerNext(Of NorteVo.GetNameForm)(
                    Sub(f)
                        Field(Of TextBox)(f, "txtName").Text = tab
                        Field(Of Button)(f, "btnOK").PerformClick()
                    End Sub)
                Field(Of ToolStripItem)(d, "btnAddTab").PerformClick()
            Next
            Dim left = Field(Of DevExpress.XtraTab.XtraTabControl)(d, "tabsLeft")
            Dim list = Field(Of DevExpress.XtraEditors.ListBoxControl)(d, "lstReports")
            ' T5 clicked as the mouse does it: pressed on its header, then the click (which opens the tab's report list).
            Dim clickT5 = Sub()
                              Dim at = left.GetTabRect(0)
                              GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(left, {New MouseEventArgs(MouseButtons.Left, 1, at.X + 3, at.Y + 3, 0)})
                              Raise(left, "OnClick")
                          End Sub
            clickT5()
            AnswerNext(Of NewOrExistingReport)(Sub(f) Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnOK").PerformClick())
            PickFile(report, Sub() AnswerNext(Of NewPerformanceBookReport)(Sub(r) Field(Of DevExpress.XtraEditors.SimpleButton)(r, "btnOK").PerformClick()))
            Field(Of ToolStripItem)(d, "btnAddReport").PerformClick()
            If list.Visible Then clickT5()
            clickT5()
            Assert.Equal({report}, From r In list.Items Select name = r.ToString)
            Field(Of ToolStripItem)(d, "btnDeleteTab").PerformClick()
        End Using
        Assert.Equal({"Delete tab: T5?"}, messages)
    End Sub

    <Fact>
    Public Sub Quadrants_ADropIsRefusedUntilTheBookHasAReport()
        Dim messages = Answer()
        Using m = SignOn(S)
            NewBook(m, "Quads" & Guid.NewGuid.ToString("N").Substring(0, 6))
            Dim d As PerformanceBookDesigner = Nothing
            PumpUntil(Function()
                          d = m.MdiChildren.OfType(Of PerformanceBookDesigner).FirstOrDefault
                          Return d IsNot Nothing
                      End Function, 30)
            DropGrid(d)
            Assert.Empty(Field(Of Panel)(d, "pTopLeft").Controls)
        End Using
        Assert.Equal({"You must first create a report.  Right-click on the Tab, and select Add Report"}, messages)
    End Sub

    <Fact>
    Public Sub NewBook_ANameThatIsBlankHasSpacesOrIsTakenMakesNoBook()
        S.AddDocument("PERFORMANCEBOOK", "/PerformanceBooks/Taken.XML", "Taken", S.AdminId)
        Dim before As Integer = S.Proxy().GetPerformanceBooks("c").Tables(0).Rows.Count
        Dim messages = Answer()
        Using m = SignOn(S)
            For Each name As String In {"", "North East", "TAKEN"}
                NewBook(m, name)
            Next
            Assert.Empty(m.MdiChildren.OfType(Of PerformanceBookDesigner))
        End Using
        Assert.Equal(before, S.Proxy().GetPerformanceBooks("c").Tables(0).Rows.Count)
        Assert.Equal(3, messages.Count)
        Assert.Equal("Please enter a name for this Performance Book", messages(0))
        Assert.StartsWith("Performance Book Reports are XML files", messages(1))
        Assert.Equal("A book with the name ""TAKEN"" already exists. Please choose another name", messages(2))
    End Sub

    <Fact>
    Public Sub FlashReports_ShowATabAGroupWithTheUsersLines()
        S.Exec("INSERT INTO FLASH_REPORTS (GROUP_NAME, GROUP_ORDINAL, USER_NAME, INDICATOR, DESCRIPTION, FROM_VALUE, TO_VALUE) VALUES" &
               " ('Sales', 2, 'admin', 40, 'Orders', '10', '12'), ('Stock', 1, 'admin', 20, 'On hand', '9', '7'), ('Stock', 1, 'other', 10, 'Hidden', '1', '0')")
        Dim messages = Answer()
        Using m = SignOn(S)
            Field(Of ToolStripMenuItem)(m, "mnuFlashReports").PerformClick()
            Dim report As FlashReport = m.MdiChildren.SelectMany(Function(f) f.Controls.OfType(Of FlashReport)).Single
            Dim tabs = Field(Of DevExpress.XtraTab.XtraTabControl)(report, "Tabs")
            Assert.Equal({"Stock", "Sales"}, From p As DevExpress.XtraTab.XtraTabPage In tabs.TabPages Select p.Text)
            Dim lines = DirectCast(Field(Of DevExpress.XtraGrid.GridControl)(report, "grd").DataSource, DataTable)
            Assert.Equal({"On hand"}, From r As DataRow In lines.Rows Select r("DESCRIPTION"))
        End Using
        Assert.Empty(messages)
    End Sub
End Class
