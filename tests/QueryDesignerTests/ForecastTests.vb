Imports System.IO
Imports System.Data
Imports System.ComponentModel
Imports Xunit
Imports QueryDesigner
Imports ConnectionObject = DBInstance.DatabaseClasses.ConnectionObject
Imports ConnectionTypes = DBInstance.DatabaseClasses.ConnectionTypes
Imports Xunit.Abstractions

' The test classes run in the order of their names. Once a sign-on has called the web service, Mono reads the
' configuration through its web configuration, without this assembly's DbProviderFactories (the SQLite provider), so
' the forecast tests run before the start's sign-on test.
<Assembly: TestCollectionOrderer("QueryDesignerTests.ByNameOrderer", "QueryDesignerTests")>

Public Class ByNameOrderer
    Implements ITestCollectionOrderer

    Public Function OrderTestCollections(ByVal testCollections As IEnumerable(Of ITestCollection)) As IEnumerable(Of ITestCollection) Implements ITestCollectionOrderer.OrderTestCollections
        Return testCollections.OrderBy(Function(c) c.DisplayName)
    End Function
End Class

''' <summary>
''' 039's forecasting over the FpLib engine stand-in: ForecastLogic, the rules of the forecast document's generator
''' (ForecastGeneratorRw) with its reforecast, events and added items, the price list functions and pricing errors,
''' and the user management's data slices, on sales series made here in SQLite (a trend, a season, an intermittent
''' item, a promoted one, 36 months from January 2022) with the forecast database's CALENDAR script that ships with 039;
''' a forecast from the program's start through the Forecast Wizard is in ForecastWizardTests.vb.
''' </summary>
Public Class ForecastTests
    Implements IDisposable, IClassFixture(Of ForecastTests.Service)

    ''' <summary>The web-service stand-in (the forecast owner and shares), started after the provider registrations of
    ''' this assembly's config are read: once the web service has been called, Mono reads the configuration through its
    ''' web configuration, which does not hold them.</summary>
    Public Class Service
        Inherits ServiceFixture
        Shared Sub New()
            Common.DbProviderFactories.GetFactoryClasses()
        End Sub
    End Class

    Private ReadOnly m_Dir As String = Path.Combine(Path.GetTempPath(), "qdfc" & Guid.NewGuid.ToString("N"))
    Private ReadOnly m_Shown As List(Of String)

    Private ReadOnly S As ServiceFixture

    Public Sub New(ByVal fixture As Service)
        S = fixture
        Directory.CreateDirectory(m_Dir)
        m_Shown = AnswerMessageBoxes()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Data.SQLite.SQLiteConnection.ClearAllPools()
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Try
            Directory.Delete(m_Dir, True)
        Catch ex As IOException
        End Try
    End Sub

    Private Function Sqlite(ByVal name As String, ByVal sql As String) As ConnectionObject
        Dim c As New ConnectionObject With {.ConnectionType = ConnectionTypes.SqlLite, .Server = Path.Combine(m_Dir, name), .DefaultDateFormat = "yyyy-MM-dd"}
        Using cn As New Data.SQLite.SQLiteConnection("Data Source=" & c.Server), cmd As New Data.SQLite.SQLiteCommand(sql, cn)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
        Return c
    End Function

    ''' <summary>Units of month m; dollars are 2.5 a unit. The trend's half units keep SQLite from dividing whole
    ''' numbers as integers in the price list's dollars per unit.</summary>
    Private Shared Function Sales(ByVal product As String, ByVal m As Integer) As Double
        Select Case product
            Case "TREND" : Return 100.5 + 5 * m
            Case "SEASON" : Return 200 + 80 * Math.Sin(2 * Math.PI * m / 12)
            Case "PLAIN" : Return 100
            Case "PROMO" : Return If(m = 2 OrElse m = 15 OrElse m = 26, 150, 100)
            Case Else : Return If(m Mod 4 = 1, 12, 0)
        End Select
    End Function

    ''' <summary>A forecast over the SALES table of months 0 to months-1 of the given items, grouped by customer and product.</summary>
    Private Function Definition(ByVal months As Integer, ByVal ParamArray products() As String) As ForecastDefinition
        Dim sql As New Text.StringBuilder("CREATE TABLE SALES (CUSTOMER VARCHAR(20), PRODUCT VARCHAR(20), SALEDATE DATETIME, UNITS DECIMAL(16,4), DOLLARS DECIMAL(16,4));")
        For m As Integer = 0 To months - 1
            For Each p As String In products
                sql.AppendFormat(Globalization.CultureInfo.InvariantCulture, "INSERT INTO SALES VALUES ('C1', '{0}', '{1:yyyy-MM-dd}', {2}, {3});", p, New Date(2022, 1, 1).AddMonths(m), Sales(p, m), Sales(p, m) * 2.5)
            Next
        Next
        Dim fc As ConnectionObject = Sqlite("forecast.db", File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ForecastCalendar.sqlite.sql")))
        Dim def As New ForecastDefinition(fc)
        def.ForecastConnectionObject = fc
        def.ConnectionType = ForecastDefinition.DataSourceConnectionTypes.LocalDataSource
        def.LDS = New BrasaZa.DatabaseClasses.LocalDataSourceObject
        def.LDS.ConnObject = Sqlite("sales.db", sql.ToString)
        def.LDS.SQLStatement = "SELECT CUSTOMER, PRODUCT, SALEDATE, UNITS, DOLLARS FROM SALES"
        def.GroupFields.Add("CUSTOMER")
        def.GroupFields.Add("PRODUCT")
        def.DateField = "SALEDATE"
        def.CustomerIdField = "CUSTOMER"
        def.ProductIdField = "PRODUCT"
        def.SalesUnitsField = "UNITS"
        def.SalesDollarsField = "DOLLARS"
        def.UserName = "admin"
        Return def
    End Function

    ''' <summary>Loads the history and generates the forecast as ForecastBuilderUIrw's Generate run does.</summary>
    Private Function NewGenerator(ByVal def As ForecastDefinition) As ForecastGeneratorRw
        Dim gen As New ForecastGeneratorRw(def, def.ForecastConnectionObject, def.UserName)
        gen.RebuildForecastTable(False)
        gen.LoadHistory(Worker(), Nothing)
        gen.GenerateForecast(Worker(), ForecastGlobals.RunTypes.Generate, "", Date.MinValue)
        Return gen
    End Function

    Private Shared Function Worker() As BackgroundWorker
        Return New BackgroundWorker With {.WorkerReportsProgress = True, .WorkerSupportsCancellation = True}
    End Function

    ''' <summary>The rows of one data type by item, in date order, as the forecast document reads them.</summary>
    Private Function Rows(ByVal gen As ForecastGeneratorRw, Optional ByVal dataType As String = "Forecast") As Dictionary(Of String, List(Of DataRow))
        Dim errs As String = ""
        Dim dt As DataTable = gen.GetForecastDataForEditor("", errs)
        Assert.Equal("", If(errs, ""))
        Assert.Empty(m_Shown)
        Dim result As New Dictionary(Of String, List(Of DataRow))
        For Each r As DataRow In dt.Select("DATATYPE = '" & dataType & "'", "PRODUCTID, DATEBUCKET")
            If Not result.ContainsKey(CStr(r("PRODUCTID"))) Then result(CStr(r("PRODUCTID"))) = New List(Of DataRow)
            result(CStr(r("PRODUCTID"))).Add(r)
        Next
        Return result
    End Function

    ''' <summary>The forecast's document on the web service, owned by admin, stored as the main window stores it (under
    ''' the forecast's number; each test's forecast database starts its ids anew).</summary>
    Private Sub OwnedByAdmin(ByVal def As ForecastDefinition)
        def.CurrentFileName = S.Home & "/Applications/DEMANDPLANNING/admin/Plan" & def.Id & ".xml"
        Assert.Equal("[OK]", S.Proxy().SaveApplicationDoc(CInt(def.Id.Substring(1)), "DEMANDPLANNING", def.CurrentFileName, New ForecastDefinitionFile(def).SerializeToText(), False, "Plan", "", S.AdminId, "", "c"))
    End Sub

    ''' <summary>A generated forecast whose document is stored for admin, with the web service and admin as its user.</summary>
    Private Function OpenableForecast(ByVal months As Integer, ByVal ParamArray products() As String) As ForecastDefinition
        Dim def As ForecastDefinition = Definition(months, products)
        NewGenerator(def).CleanUp()
        OwnedByAdmin(def)
        def.WebServiceURL = S.Url
        def.UserId = S.AdminId
        Return def
    End Function

    ''' <summary>Generates the forecast; the forecast units by item.</summary>
    Private Function Generate(ByVal def As ForecastDefinition) As Dictionary(Of String, List(Of Double))
        Dim gen As ForecastGeneratorRw = NewGenerator(def)
        Dim result As Dictionary(Of String, List(Of Double)) = Rows(gen).ToDictionary(Function(p) p.Key, Function(p) p.Value.Select(Function(r) CDbl(r("UNITS"))).ToList())
        gen.CleanUp()
        Return result
    End Function

    ''' <summary>Five months of history are padded with zeros to a full year before they reach the model; an empty
    ''' source gives no forecast and no error.</summary>
    <Fact>
    Public Sub GeneratorPadsAShortSeriesAndSkipsAnEmptyOne()
        Dim f As Dictionary(Of String, List(Of Double)) = Generate(Definition(5, "TREND"))
        Assert.Equal(12, f("TREND").Count)
        Assert.True(f("TREND").TrueForAll(Function(v) v >= 0))
        Dispose()
        Directory.CreateDirectory(m_Dir)
        Assert.Empty(Generate(Definition(0, "TREND")))
    End Sub

    ''' <summary>Reforecasting a selection from a date (the document's "Generate forecast data for this selection")
    ''' forecasts that item from its history before the date and leaves the other items alone; the latest history
    ''' date, which the document checks the date against, is the item's last month.</summary>
    <Fact>
    Public Sub ReforecastOfASelectionFromADateUsesTheHistoryBeforeIt()
        Dim gen As ForecastGeneratorRw = NewGenerator(Definition(36, "TREND", "SEASON"))
        Assert.Equal(New Date(2024, 12, 1), gen.GetLatestHistoryDate("PRODUCT = 'TREND'"))
        gen.GenerateForecast(Worker(), ForecastGlobals.RunTypes.ReGenerate, "PRODUCT = 'TREND'", New Date(2023, 1, 1))
        Dim f As Dictionary(Of String, List(Of DataRow)) = Rows(gen)
        gen.CleanUp()
        Dim trend2023 As List(Of DataRow) = f("TREND").FindAll(Function(r) CDate(r("DATEBUCKET")).Year = 2023)
        Assert.Equal(12, trend2023.Count)
        For m As Integer = 0 To 11
            Assert.Equal(Sales("TREND", 12 + m), CDbl(trend2023(m)("UNITS")), 1)
        Next
        Assert.True(f("SEASON").TrueForAll(Function(r) CDate(r("DATEBUCKET")).Year = 2025))
    End Sub

    ''' <summary>The generation window's ReGenerate run forecasts again the selection it is given, over the horizon after
    ''' the history, and says so.</summary>
    <Fact>
    Public Sub TheGenerationWindowRegeneratesTheSelectionItIsGiven()
        Dim def As ForecastDefinition = Definition(36, "TREND", "SEASON")
        NewGenerator(def).CleanUp()
        Sqlite("forecast.db", String.Format("DELETE FROM {0}_FORECAST WHERE DATA_TYPE = 'Forecast' AND PRODUCT = 'TREND';", def.Id))
        Using b As New ForecastBuilderUIrw(def, def.ForecastConnectionObject, ForecastGlobals.RunTypes.ReGenerate, "PRODUCT = 'TREND'")
            b.Show()
            b.Start()
            Dim lbl = Field(Of Windows.Forms.Control)(b, "lblStatus")
            PumpUntil(Function() lbl.Text.StartsWith("Done") OrElse lbl.Text.StartsWith("ERROR"), 120)
            Assert.Equal("Done!  The Forecast has been re-generated...", lbl.Text)
        End Using
        Dim gen As New ForecastGeneratorRw(def, def.ForecastConnectionObject, def.UserName)
        Dim f As Dictionary(Of String, List(Of DataRow)) = Rows(gen)
        gen.CleanUp()
        Assert.Equal(12, f("TREND").Count)
        Assert.True(f("TREND").TrueForAll(Function(r) CDate(r("DATEBUCKET")).Year = 2025))
    End Sub

    ''' <summary>A forecast of a two month horizon generated again replaces its months, as a longer one does.</summary>
    <Fact>
    Public Sub AShortHorizonGeneratedAgainReplacesItsMonths()
        Dim def As ForecastDefinition = Definition(24, "TREND")
        def.Horizon = 2
        Dim gen As ForecastGeneratorRw = NewGenerator(def)
        gen.GenerateForecast(Worker(), ForecastGlobals.RunTypes.Generate, "", Date.MinValue)
        Dim f As Dictionary(Of String, List(Of DataRow)) = Rows(gen)
        gen.CleanUp()
        Assert.Equal(2, f("TREND").Count)
    End Sub

    ''' <summary>Events: a promotion that lifted an item by 50 in the months marked with an event (managed as the
    ''' document's Manage Events saves them) lifts the forecast month marked with it, and only that item's.</summary>
    <Fact>
    Public Sub AnEventLiftsTheForecastMonthItMarksForItsItemOnly()
        Dim def As ForecastDefinition = Definition(36, "PLAIN", "PROMO")
        Dim gen As ForecastGeneratorRw = NewGenerator(def)
        Sqlite("forecast.db", String.Format("INSERT INTO {0}_FORECAST (CUSTOMER, PRODUCT, BSDP_JUL_DATE_GROUPING, BSDP_DATE_GROUPING, DATA_TYPE, RECORD_ID, EVENT_ID)" &
               " SELECT CUSTOMER, PRODUCT, BSDP_JUL_DATE_GROUPING, BSDP_DATE_GROUPING, 'Event', RECORD_ID + 100000, 0 FROM {0}_FORECAST WHERE DATA_TYPE IN ('History', 'Forecast')", def.Id))
        Dim errs As String = ""
        Dim marks As DataTable = gen.GetEventsDataForEditor("", Date.MinValue, Date.MaxValue, errs)
        For Each r As DataRow In marks.Rows
            If CStr(r("PRODUCT")) = "PROMO" AndAlso {New Date(2022, 3, 1), New Date(2023, 4, 1), New Date(2024, 3, 1), New Date(2025, 4, 1)}.Contains(CDate(r("BSDP_DATE_GROUPING"))) Then r("EVENT_ID") = 1
        Next
        Assert.True(gen.UpdateEventData(marks, errs), errs)
        gen.GenerateForecast(Worker(), ForecastGlobals.RunTypes.Generate, "", Date.MinValue)
        Dim f As Dictionary(Of String, List(Of DataRow)) = Rows(gen)
        gen.CleanUp()
        For m As Integer = 0 To 11
            Assert.Equal(If(m = 3, 150, 100), CDbl(f("PROMO")(m)("UNITS")), 1)
            Assert.Equal(100, CDbl(f("PLAIN")(m)("UNITS")), 1)
        Next
    End Sub

    ''' <summary>Events Setup from the main window: an event type typed into the editor's new row and saved is listed
    ''' when the editor opens again, and an item's Manage Events marks a month with it.</summary>
    <Fact>
    Public Sub EventsSetup_ATypeAddedInItsNewRowIsListedAgainAndMarksAMonthOfAnItem()
        Dim def As ForecastDefinition = OpenableForecast(24, "PLAIN", "PROMO")
        UseForecastDatabase(def.ForecastConnectionObject)
        Try
            Using main As MainForm = SignOn(S)
                AnswerNext(Of EventsSetupForm)(Sub(f)
                                                   Dim grd = Field(Of DevExpress.XtraGrid.GridControl)(f, "grd")
                                                   Dim name As Integer = grd.Columns.Cast(Of Windows.Forms.DataGridViewColumn).Single(Function(c) c.DataPropertyName = "EVENT_NAME").Index
                                                   grd.Focus()
                                                   grd.CurrentCell = grd.Rows(grd.NewRowIndex).Cells(name)
                                                   grd.BeginEdit(True)
                                                   grd.EditingControl.Text = "Holiday"
                                                   grd.EndEdit()
                                                   grd.CurrentCell = grd.Rows(0).Cells(name)
                                                   Session.Click(Field(Of DevExpress.XtraNavBar.NavBarItem)(f, "nbSave"))
                                                   f.Close()
                                               End Sub)
                Field(Of Windows.Forms.ToolStripMenuItem)(main, "mnuEventsSetup").PerformClick()
                Dim listed As New List(Of String)
                AnswerNext(Of EventsSetupForm)(Sub(f)
                                                   listed.AddRange(f.GridData.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("EVENT_NAME"))))
                                                   f.Close()
                                               End Sub)
                Field(Of Windows.Forms.ToolStripMenuItem)(main, "mnuEventsSetup").PerformClick()
                Assert.Contains("Holiday", listed)

                Using doc As New ForecastDocumentUI(def, def.ForecastConnectionObject, S.Sep)
                    doc.Show()
                    Assert.True(PumpUntil(Function() doc.GridData IsNot Nothing AndAlso doc.GridData.PrimaryKey.Length > 0, 30))
                    AnswerNext(Of ForecastManageEvents)(
                        Sub(f)
                            Try
                                ' The right click on the item's first month: its menu offers the event types.
                                ValueMenu(f, Function(h) h.ValueInfo.Field.Area = DevExpress.XtraPivotGrid.PivotArea.ColumnArea, "Holiday").PerformClick()
                                Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnOK").PerformClick()
                            Finally
                                If f.Visible Then f.Close()
                            End Try
                        End Sub)
                    ItemMenu(doc, "PROMO", "Manage Events").PerformClick()
                End Using
            End Using
            Using cn As New Data.SQLite.SQLiteConnection("Data Source=" & def.ForecastConnectionObject.Server),
                  cmd As New Data.SQLite.SQLiteCommand(String.Format("SELECT GROUP_CONCAT(DISTINCT a.PRODUCT || ' ' || b.EVENT_NAME) FROM {0}_FORECAST a INNER JOIN FCST_EVENTS b ON b.EVENT_ID = a.EVENT_ID WHERE a.EVENT_ID > 0", def.Id), cn)
                cn.Open()
                Assert.Equal("PROMO Holiday", CStr(cmd.ExecuteScalar()))
            End Using
        Finally
            File.Delete(m_Conf)
            If File.Exists(Path.Combine(m_Dir, "conf.xml")) Then File.Copy(Path.Combine(m_Dir, "conf.xml"), m_Conf)
        End Try
        Assert.Empty(m_Shown)
    End Sub

    ''' <summary>Save: an adjustment line added in the forecast document is saved into the month it belongs to, in the
    ''' form the generator writes months, so the error report and the start page, which select and group by month,
    ''' count it there.</summary>
    <Fact>
    Public Sub ASavedAdjustmentLineCountsInItsMonth()
        Dim def As ForecastDefinition = OpenableForecast(24, "TREND")
        Using doc As New ForecastDocumentUI(def, def.ForecastConnectionObject, S.Sep)
            doc.Show()
            Dim lines As DataTable = Nothing
            Assert.True(PumpUntil(Function()
                                      lines = Field(Of DataTable)(doc, "m_DataTable")
                                      Return lines IsNot Nothing AndAlso lines.PrimaryKey.Length > 0
                                  End Function, 30))
            Dim adj As DataRow = lines.NewRow()
            adj.ItemArray = lines.Select("DATATYPE = 'Forecast'", "DATEBUCKET")(0).ItemArray
            adj("DATATYPE") = ForecastDocumentUI.AdjustmentPrefix & "Allocation Adjustment"
            adj("UNITS") = 10D
            adj("RECORDID") = -1
            adj("PK__RECORD_ID") = -1
            lines.Rows.Add(adj)
            doc.SaveData()
        End Using
        Dim months As New DataTable
        Using cn As New Data.SQLite.SQLiteConnection("Data Source=" & def.ForecastConnectionObject.Server),
              da As New Data.SQLite.SQLiteDataAdapter("SELECT DATA_TYPE, SUM(UNITS) FROM " & def.Id & "_FORECAST WHERE BSDP_DATE_GROUPING = '2024-01-01' GROUP BY DATA_TYPE ORDER BY DATA_TYPE", cn)
            da.Fill(months)
        End Using
        Assert.Equal({"   > Allocation Adjustment", "Forecast"}, months.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        Assert.Equal(10D, CDec(months.Rows(0)(1)))
        Assert.Empty(m_Shown)
    End Sub

    ''' <summary>Adjust by Value on a forecast month's cell (its context menu) adds the value entered, in units, as the
    ''' month's allocation adjustment line.</summary>
    <Fact>
    Public Sub AdjustByValueAddsTheValueEntered()
        Dim def As ForecastDefinition = OpenableForecast(24, "TREND")
        Using doc As New ForecastDocumentUI(def, def.ForecastConnectionObject, S.Sep)
            doc.Show()
            Assert.True(PumpUntil(Function() Field(Of CellAttributes)(doc, "m_CellAttr") IsNot Nothing, 30))
            Dim cells = Field(Of DevExpress.XtraPivotGrid.PivotGridControl)(doc, "grd").Cells
            Dim ds = (From x In Enumerable.Range(0, cells.ColumnCount) From y In Enumerable.Range(0, cells.RowCount)
                      Let c = cells.GetCellInfo(x, y) Where c IsNot Nothing Select c.CreateDrillDownDataSource()).First(Function(d) d.RowCount = 1 AndAlso CStr(d(0)("DATATYPE")) = "Forecast")
            Dim month As Date = CDate(ds(0)("DATEBUCKET"))
            AnswerNext(Of GetForecastValueForm)(Sub(f)
                                                    Field(Of DevExpress.XtraEditors.TextEdit)(f, "txtValue").Text = "10"
                                                    Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnOK").PerformClick()
                                                End Sub)
            doc.GetType.GetMethod("AdjustByValue_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(doc, {New DevExpress.Utils.Menu.DXMenuItem With {.Tag = ds}, EventArgs.Empty})
            Dim adj = Field(Of DataTable)(doc, "m_DataTable").Select("DATATYPE = '" & ForecastDocumentUI.AdjustmentPrefix & ForecastDocumentUI.AllocationAdjText & "' AND UNITS <> 0")
            Assert.Equal({Tuple.Create(month, 10D)}, adj.Select(Function(r) Tuple.Create(CDate(r("DATEBUCKET")), CDec(r("UNITS")))))
        End Using
        Assert.Empty(m_Shown)
    End Sub

    ''' <summary>A save that cannot write the forecast's lines (their table is gone from the forecast database) is told and
    ''' returns False, so the main window does not take the document for saved.</summary>
    <Fact>
    Public Sub ASaveThatCannotWriteTheLinesFails()
        Dim def As ForecastDefinition = OpenableForecast(24, "TREND")
        Using doc As New ForecastDocumentUI(def, def.ForecastConnectionObject, S.Sep)
            doc.Show()
            Assert.True(PumpUntil(Function() Field(Of CellAttributes)(doc, "m_CellAttr") IsNot Nothing, 30))
            Dim line As DataRow = Field(Of DataTable)(doc, "m_DataTable").Select("DATATYPE = 'Forecast'")(0)
            line("UNITS") = CDec(line("UNITS")) + 10D
            Using cn As New Data.SQLite.SQLiteConnection("Data Source=" & def.ForecastConnectionObject.Server), cmd As New Data.SQLite.SQLiteCommand("DROP TABLE " & def.Id & "_FORECAST", cn)
                cn.Open()
                cmd.ExecuteNonQuery()
            End Using
            Assert.False(doc.Save(False))
        End Using
        Assert.Single(m_Shown)
    End Sub

    ''' <summary>The trend and mixed series charts of a forecast cell: the forecast line has a point for each forecast month
    ''' of the item, the last one too, and none at a month of history.</summary>
    <Fact>
    Public Sub TheChartsShowEachForecastMonthOfTheItem()
        Dim def As ForecastDefinition = OpenableForecast(24, "TREND")
        Using doc As New ForecastDocumentUI(def, def.ForecastConnectionObject, S.Sep)
            doc.Show()
            Assert.True(PumpUntil(Function() Field(Of CellAttributes)(doc, "m_CellAttr") IsNot Nothing, 30))
            Dim months = Field(Of DataTable)(doc, "m_DataTable").Select("DATATYPE = 'Forecast'", "DATEBUCKET").Select(Function(r) Tuple.Create(CDate(r("DATEBUCKET")), CDec(r("UNITS")))).ToList
            Field(Of DevExpress.XtraPivotGrid.PivotGridControl)(doc, "grd").Cells.FocusedCell = New Drawing.Point(0, 0)
            For Each chart As String() In {({"tpTrend", "Forecast"}), ({"tpMixedSeries", "ForecastTotal"})}
                Field(Of DevExpress.XtraTab.XtraTabControl)(doc, "ChartViewTabs").SelectedTabPage = Field(Of DevExpress.XtraTab.XtraTabPage)(doc, chart(0))
                Assert.Equal(months, Field(Of DataTable)(doc, "dtForecast").Select("ValueType = '" & chart(1) & "'", "DateCode").Select(Function(r) Tuple.Create(CDate(r("DateCode")), CDec(r("Value")))))
            Next
        End Using
        Assert.Empty(m_Shown)
    End Sub

    ''' <summary>The comments forum of a forecast cell (the document's context menu, Comment): a comment posted there is
    ''' listed under its author, and listed again when the forum opens anew on that cell.</summary>
    <Fact>
    Public Sub ACommentPostedOnACellIsListedAgainInItsForum()
        Dim def As ForecastDefinition = OpenableForecast(24, "TREND")
        Using doc As New ForecastDocumentUI(def, def.ForecastConnectionObject, S.Sep)
            doc.Show()
            Assert.True(PumpUntil(Function() Field(Of CellAttributes)(doc, "m_CellAttr") IsNot Nothing, 30))
            Field(Of DevExpress.XtraPivotGrid.PivotGridControl)(doc, "grd").Cells.FocusedCell = New Drawing.Point(0, 0)
            Dim listed As New List(Of String)
            For Each post As String In {"Promotion in May", Nothing}
                AnswerNext(Of CommentsForum)(Sub(f)
                                                 If post IsNot Nothing Then
                                                     Field(Of Windows.Forms.Control)(f, "txtComment").Text = post
                                                     Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnAddComment").PerformClick()
                                                 End If
                                                 listed = DirectCast(Field(Of DevExpress.XtraGrid.GridControl)(f, "grd").DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("USERNAME")) & ": " & CStr(r("MCOMMENT"))).ToList
                                                 f.Close()
                                             End Sub)
                Field(Of Windows.Forms.ToolStripMenuItem)(doc, "CommentToolStripMenuItem").PerformClick()
                Assert.Equal({"admin: Promotion in May"}, listed)
            Next
        End Using
        Assert.Empty(m_Shown)
    End Sub

    ''' <summary>A comment posted on one item's forecast month is that cell's alone: the forum of the next month and that of
    ''' the other item's same month list nothing, and so it stays once the document is saved and opened again from the
    ''' server.</summary>
    <Fact>
    Public Sub ACommentIsListedOnItsOwnCellOnlyAlsoAfterTheDocumentIsReopened()
        Dim def As ForecastDefinition = OpenableForecast(24, "TREND", "PLAIN")
        Dim forums = Function(doc As ForecastDocumentUI, post As String) As List(Of String)()
                         Assert.True(PumpUntil(Function() Field(Of CellAttributes)(doc, "m_CellAttr") IsNot Nothing, 30))
                         Dim grd = Field(Of DevExpress.XtraPivotGrid.PivotGridControl)(doc, "grd")
                         Dim product = grd.Fields("PRODUCTID"), month = grd.Fields.Cast(Of DevExpress.XtraPivotGrid.PivotGridField).First(Function(f) f.Name = "fieldDATEBUCKET")
                         ' The month cells of the forecast lines: TREND's first and second, PLAIN's first.
                         Dim cells = (From c In Enumerable.Range(0, grd.Cells.ColumnCount) From r In Enumerable.Range(0, grd.Cells.RowCount)
                                      Let i = grd.Cells.GetCellInfo(c, r)
                                      Where i.ColumnField Is month AndAlso i.RowField IsNot Nothing AndAlso i.RowField.FieldName = "DATATYPE" AndAlso CStr(i.GetFieldValue(i.RowField)) = "Forecast"
                                      Select P = New Drawing.Point(c, r), Item = CStr(i.GetFieldValue(product))).ToList
                         Dim trend = cells.First(Function(x) x.Item = "TREND").P
                         Dim listed As New List(Of List(Of String))
                         For Each cell As Drawing.Point In {trend, cells.First(Function(x) x.Item = "TREND" AndAlso x.P.X > trend.X).P, cells.First(Function(x) x.Item = "PLAIN" AndAlso x.P.X = trend.X).P}
                             grd.Cells.FocusedCell = cell
                             AnswerNext(Of CommentsForum)(Sub(f)
                                                              If post IsNot Nothing Then
                                                                  Field(Of Windows.Forms.Control)(f, "txtComment").Text = post
                                                                  Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnAddComment").PerformClick()
                                                              End If
                                                              listed.Add(DirectCast(Field(Of DevExpress.XtraGrid.GridControl)(f, "grd").DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("MCOMMENT"))).ToList)
                                                              f.Close()
                                                          End Sub)
                             Field(Of Windows.Forms.ToolStripMenuItem)(doc, "CommentToolStripMenuItem").PerformClick()
                             post = Nothing
                         Next
                         Return listed.ToArray
                     End Function
        Using doc As New ForecastDocumentUI(def, def.ForecastConnectionObject, S.Sep)
            doc.Show()
            Dim listed = forums(doc, "Promotion in May")
            Assert.Equal({"Promotion in May"}, listed(0))
            Assert.Empty(listed(1))
            Assert.Empty(listed(2))
            Assert.True(doc.Save(False))
        End Using
        OwnedByAdmin(def)
        Dim saved As ForecastDefinition = New ForecastDefinitionFile().DeserializeFromText(New NorteVo.Parsers.GetApplicationDoc(S.Proxy().GetApplicationDoc(def.CurrentFileName, False, "c"), S.Sep).ApplicationDocXML)
        saved.ForecastConnectionObject = def.ForecastConnectionObject
        saved.WebServiceURL = S.Url
        saved.UserId = S.AdminId
        saved.UserName = "admin"
        Using doc As New ForecastDocumentUI(saved, saved.ForecastConnectionObject, S.Sep)
            doc.Show()
            Dim listed = forums(doc, Nothing)
            Assert.Equal({"Promotion in May"}, listed(0))
            Assert.Empty(listed(1))
            Assert.Empty(listed(2))
        End Using
        Assert.Empty(m_Shown)
    End Sub

    ''' <summary>A saved forecast whose last customer has an accented name opens again with that name.</summary>
    <Fact>
    Public Sub AnAccentedCustomerNameIsKeptWhenTheForecastIsOpenedAgain()
        Dim def As New ForecastDefinition With {.LastCustomerSelected = "Caf" & ChrW(233) & " Rouge"}
        Dim saved As ForecastDefinition = New ForecastDefinitionFile().DeserializeFromText(New ForecastDefinitionFile(def).SerializeToText())
        Assert.Equal("Caf" & ChrW(233) & " Rouge", saved.LastCustomerSelected)
    End Sub

    ''' <summary>Add Items: an item entered in ForecastAddItems goes into the forecast with a row for each of its date
    ''' buckets; an item the forecast already holds is refused, and nothing is added until it is taken out.</summary>
    <Fact>
    Public Sub AddItemsPutsANewItemIntoEachDateBucket()
        Dim def As ForecastDefinition = Definition(24, "TREND")
        Dim gen As ForecastGeneratorRw = NewGenerator(def)
        Using f As New ForecastAddItems(def, def.ForecastConnectionObject)
            f.Show()
            Dim items As DataTable = Field(Of DataTable)(f, "m_DataTable")
            Dim added As DataRow = items.Rows(0)
            added("CUSTOMER") = "C1"
            added("PRODUCT") = "NEWITEM"
            Dim known As DataRow = items.Rows.Add()
            known("CUSTOMER") = "C1"
            known("PRODUCT") = "TREND"
            Dim ok As DevExpress.XtraEditors.SimpleButton = Find(Of DevExpress.XtraEditors.SimpleButton)(f, "btnOK")
            ok.PerformClick()
            Assert.True(PumpUntil(Function() m_Shown.Count > 0, 10))
            Assert.Equal({"OK", "Record already exists"}, {added("STATUS"), known("STATUS")})
            Assert.False(f.Status)
            m_Shown.Clear()
            known.Delete()
            ok.PerformClick()
            Assert.True(f.Status)
        End Using
        Dim rowsAfter As Dictionary(Of String, List(Of DataRow)) = Rows(gen)
        gen.CleanUp()
        Assert.Equal(rowsAfter("TREND").Select(Function(r) r("DATEBUCKET")), rowsAfter("NEWITEM").Select(Function(r) r("DATEBUCKET")))
    End Sub

    ''' <summary>User management: the owner limits a user the forecast is shared with to some customers; that user's
    ''' WHERE (which the document, the start page and the error report add to their queries) keeps to them, and the
    ''' owner, known to the web service, is not limited.</summary>
    <Fact>
    Public Sub ASharedUserIsLimitedToTheValuesTheOwnerChose()
        Dim def As ForecastDefinition = Definition(12, "TREND")
        Generate(def)
        OwnedByAdmin(def)
        Dim owner As New ForecastDataSlicesFunctions(S.Url, S.Sep, def.ForecastConnectionObject, "admin", S.AdminId)
        owner.DataSlices.SetValues(def.Id, 2, "planner", "CUSTOMER", New ArrayList From {"C1", "C2"})
        owner.SaveData(def.Id, "2")
        owner.Cleanup()
        Dim planner As New ForecastDataSlicesFunctions(S.Url, S.Sep, def.ForecastConnectionObject, "planner", 2)
        planner.LoadData(def.Id, 2)
        Assert.Equal("(CUSTOMER IN ('C1', 'C2'))", planner.BuildWHEREClause(def.Id, 2, "planner"))
        Assert.Equal("", planner.BuildWHEREClause(def.Id, S.AdminId, "admin"))
        planner.Cleanup()
        Assert.Empty(m_Shown)
    End Sub

    ''' <summary>A model chosen for an item (the document's Model Selection) is saved with its percentage also where
    ''' the decimal separator is a comma.</summary>
    <Fact>
    Public Sub AModelChosenForAnItemIsSavedUnderACommaDecimalCulture()
        Dim gen As ForecastGeneratorRw = NewGenerator(Definition(12, "TREND"))
        Dim culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Null(gen.SaveModelData(New ArrayList From {"C1TREND"}, ForecastLogic.ForecastModels.VerySimpleModel, 0, ForecastLogic.VerySimpleModelTypes.SameAsLastYearPlusPercent, 10.5D, 0D, 0D, ForecastLogic.CurveFitTypes.Automatic))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Dim saved As DataRow = gen.GetAllModelData().Select("KEYID = 'C1TREND'").Single()
        gen.CleanUp()
        Assert.Equal(10.5D, CDec(saved("VSM_SALYP_VALUE")))
    End Sub

    Private Shared Function RunModel(ByVal model As ForecastLogic.ForecastModels, ByVal history() As Double, ByVal exsm As ForecastLogic.ExponentialSmoothingTypes, ByVal vsm As ForecastLogic.VerySimpleModelTypes, ByRef log As String) As Double()
        Dim fl As New ForecastLogic With {.SampleSize = history.Length, .Horizon = 12}
        fl.InitializeArrays()
        fl.SetHistoryArrayValues(history)
        fl.SetTheModel(model, exsm, vsm, 10D, 0D, 0D, ForecastLogic.CurveFitTypes.Automatic)
        fl.RunTheForecast()
        log = fl.BuildLog()
        Return fl.GetForecastedData()
    End Function

    ''' <summary>The model chosen reaches the engine: Holt continues a trend and says so in its log; the very simple
    ''' "same as last year plus 10 percent" model gives last year's values raised by a tenth.</summary>
    <Fact>
    Public Sub ForecastLogicRunsTheChosenModel()
        Dim log As String = ""
        Dim trend() As Double = Enumerable.Range(0, 24).Select(Function(m) Sales("TREND", m)).ToArray()
        Dim f() As Double = RunModel(ForecastLogic.ForecastModels.ExponentialSmoothing, trend, ForecastLogic.ExponentialSmoothingTypes.Holt, 0, log)
        Assert.Equal(Sales("TREND", 24), f(0), 1)
        Assert.Equal(Sales("TREND", 35), f(11), 1)
        Assert.Contains("Mode: HOLT", log)

        Dim season() As Double = Enumerable.Range(0, 24).Select(Function(m) Sales("SEASON", m)).ToArray()
        f = RunModel(ForecastLogic.ForecastModels.VerySimpleModel, season, 0, ForecastLogic.VerySimpleModelTypes.SameAsLastYearPlusPercent, log)
        For m As Integer = 0 To 11
            Assert.Equal(season(12 + m) * 1.1, f(m), 1)
        Next
        Assert.Contains("Very Simple", log)
    End Sub

    ''' <summary>History set before the arrays are made is refused, as the code checks.</summary>
    <Fact>
    Public Sub ForecastLogicRefusesHistoryBeforeItsArrays()
        Dim ex As Exception = Assert.Throws(Of Exception)(Sub() Call New ForecastLogic().SetHistoryArrayValues(New Double() {1, 2, 3}))
        Assert.Equal("History Array has not been initialized", ex.Message)
    End Sub

    ''' <summary>Price lists: an item added to the list shown is saved into that list when the user picks another list
    ''' and answers Yes to saving the changes.</summary>
    <Fact>
    Public Sub PriceListAnItemAddedIsSavedInItsOwnListWhenAnotherIsPicked()
        Dim def As ForecastDefinition = Definition(12, "TREND")
        Generate(def)
        Dim pl As New PriceListFunctions(def.ForecastConnectionObject)
        pl.Connect()
        pl.GenerateFromHistory("LISTA", def)
        pl.DuplicatePriceList("LISTA", "LISTB")
        Using f As New ForecastPriceListManagement(def, def.ForecastConnectionObject)
            f.Show()
            Field(Of DataTable)(f, "m_DataTable").Rows.Add(Nothing, "C1", "NEWITEM")
            Dim aside As Func(Of Boolean) = StandAside
            StandAside = Function() True
            AnswerNext(Of NorteVo.bsMsgBox)(Sub(mb) Field(Of DevExpress.XtraEditors.SimpleButton)(mb, "btnYes").PerformClick())
            Field(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "cboPriceList").SelectedIndex = 1
            StandAside = aside
        End Using
        Assert.Equal({2, 1}, {pl.CountOf("LISTA"), pl.CountOf("LISTB")})
        pl.Cleanup()
        Assert.Empty(m_Shown)
    End Sub

    ''' <summary>Price lists: a saved row whose item was changed keeps its price under the new item.</summary>
    <Fact>
    Public Sub PriceListARowWhoseItemIsChangedIsSavedUnderTheNewItem()
        Dim def As ForecastDefinition = Definition(12, "TREND")
        Generate(def)
        Dim pl As New PriceListFunctions(def.ForecastConnectionObject)
        pl.Connect()
        pl.GenerateFromHistory("LISTA", def)
        Dim dt As DataTable = pl.Load("LISTA")
        dt.AcceptChanges()
        dt.Rows(0)("PRODUCT_ID") = "RENAMED"
        Assert.StartsWith("OK", pl.Save(dt, def.ForecastConnectionObject.DefaultDateFormat))
        Assert.Equal({"RENAMED"}, From r As DataRow In pl.Load("LISTA").Rows Select CStr(r("PRODUCT_ID")))
        pl.Cleanup()
    End Sub

    ''' <summary>A price list made from the forecast's history prices each customer and item at its mean dollars per
    ''' unit from 2000 on, with no end; a date before it has no price, and is a pricing error.</summary>
    <Fact>
    Public Sub PriceListFromHistoryPricesEachItem()
        Dim def As ForecastDefinition = Definition(12, "TREND", "SEASON", "INTERM")
        Generate(def)
        Dim pl As New PriceListFunctions(def.ForecastConnectionObject)
        pl.Connect()
        Assert.Equal(3, pl.GenerateFromHistory("FROMHISTORY", def))
        Assert.True(pl.DoesPriceListExist("FROMHISTORY"))
        Assert.Equal(3, pl.CountOf("FROMHISTORY"))
        pl.LoadLookupTable("FROMHISTORY")
        Dim p As PriceClass = pl.GetPrice("c1", "trend", New Date(2015, 6, 1))
        Assert.Equal(2.5D, p.SellingPrice)
        Assert.Equal(2.5D, pl.GetPrice("c1", "trend", New Date(2023, 6, 1)).SellingPrice)

        ' Save As copies a list under a new name; Delete removes only that one.
        Assert.Equal(3, pl.DuplicatePriceList("FROMHISTORY", "PROMO"))
        pl.DeletePriceList("FROMHISTORY")
        Assert.Equal(New ArrayList From {"PROMO"}, pl.GetUniquePriceListNames())
        pl.Cleanup()

        ' Pricing errors: a forecast shown in dollars is priced cell by cell; a month the list does not cover becomes
        ' 0 and is reported.
        def.PriceList = "PROMO"
        def.LastMeasureSelected = "Dollars"
        Dim dt As New DataTable("FORECAST")
        dt.Columns.Add("CUSTOMER")
        dt.Columns.Add("PRODUCT")
        dt.Columns.Add("20150101", GetType(Decimal))
        dt.Columns.Add("19990101", GetType(Decimal))
        dt.Rows.Add("C1", "TREND", 10D, 10D)
        Dim gen As New ForecastGenerator(def, def.ForecastConnectionObject)
        Dim errors As DataTable = gen.ApplyMeasureConversion(dt, New ArrayList From {"20150101", "19990101"}, Worker(), True)
        gen.CleanUp()
        Assert.Equal(New Object() {"C1", "TREND", 25D, 0D}, dt.Rows(0).ItemArray)
        Assert.Equal(New Object() {"C1", "TREND", New Date(1999, 1, 1), "No Price record found, unable to calculate dollars"}, errors.Rows.Cast(Of DataRow).Single().ItemArray)
    End Sub

    ''' <summary>A model whose history record has a new id takes that id, as the models' synchronising asks.</summary>
    <Fact>
    Public Sub AModelTakesTheNewIdOfItsHistoryRecord()
        Dim def As ForecastDefinition = Definition(1, "TREND")
        Sqlite("forecast.db", String.Format("CREATE TABLE {0}_MODELS (CUSTOMER VARCHAR(20), PRODUCT VARCHAR(20), RECORD_ID INTEGER); INSERT INTO {0}_MODELS VALUES ('C1', 'TREND', 3);", def.Id))
        Dim gen As New ForecastGenerator(def, def.ForecastConnectionObject)
        Dim log As String = ""
        gen.UpdateModelRecordId(" WHERE (CUSTOMER = 'C1') AND (PRODUCT = 'TREND')", 7, log)
        gen.CleanUp()
        Assert.Equal("", log)
        Using cn As New Data.SQLite.SQLiteConnection("Data Source=" & def.ForecastConnectionObject.Server),
              cmd As New Data.SQLite.SQLiteCommand(String.Format("SELECT RECORD_ID FROM {0}_MODELS", def.Id), cn)
            cn.Open()
            Assert.Equal(7L, CLng(cmd.ExecuteScalar()))
        End Using
    End Sub

    ''' <summary>A forecast database without its calendar tells so when the dates of the events are built, rather
    ''' than giving no dates.</summary>
    <Fact>
    Public Sub TheEventDatesOfADatabaseWithoutItsCalendarFailWithTheDatabasesMessage()
        Dim def As ForecastDefinition = Definition(1, "TREND")
        Dim gen As New ForecastGeneratorRw(def, Sqlite("nocalendar.db", "CREATE TABLE OTHER (A INTEGER)"), def.UserName)
        Try
            Assert.Contains("CALENDAR", Assert.ThrowsAny(Of Exception)(Function() gen.BuildDateArray(New Date(2022, 1, 1), New Date(2022, 3, 1))).Message)
        Finally
            gen.CleanUp()
        End Try
    End Sub

    ''' <summary>A grid row whose item is missing or empty finds its model by the row's filter.</summary>
    <Fact>
    Public Sub AGridRowWithAMissingOrEmptyItemFindsItsModel()
        Dim def As ForecastDefinition = Definition(1, "TREND")
        Sqlite("forecast.db", String.Format("CREATE TABLE {0}_MODELS (CUSTOMER VARCHAR(20), PRODUCT VARCHAR(20), RECORD_ID INTEGER); INSERT INTO {0}_MODELS VALUES ('C1', NULL, 3); INSERT INTO {0}_MODELS VALUES ('C2', '', 4);", def.Id))
        Dim dt As New DataTable
        dt.Columns.Add("CUSTOMER", GetType(String))
        dt.Columns.Add("PRODUCT", GetType(String))
        dt.Rows.Add("C1", DBNull.Value)
        dt.Rows.Add("C2", "")
        Dim view As New DevExpress.XtraGrid.Views.Grid.GridView
        Dim gen As New ForecastGenerator(def, def.ForecastConnectionObject)
        Dim log As String = ""
        Using f As New Windows.Forms.Form, grd As New DevExpress.XtraGrid.GridControl With {.MainView = view}
            f.Controls.Add(grd)
            grd.DataSource = dt
            gen.UpdateModelRecordId(gen.BuildWHEREFromGridView(view, 0, ForecastGenerator.WHEREBasedOn.GroupFields), 7, log)
            gen.UpdateModelRecordId(gen.BuildWHEREFromGridView(view, 1, ForecastGenerator.WHEREBasedOn.GroupFields), 8, log)
        End Using
        gen.CleanUp()
        Assert.Equal("", log)
        Assert.Empty(m_Shown)
        Using cn As New Data.SQLite.SQLiteConnection("Data Source=" & def.ForecastConnectionObject.Server),
              cmd As New Data.SQLite.SQLiteCommand(String.Format("SELECT GROUP_CONCAT(RECORD_ID) FROM (SELECT RECORD_ID FROM {0}_MODELS ORDER BY CUSTOMER)", def.Id), cn)
            cn.Open()
            Assert.Equal("7,8", CStr(cmd.ExecuteScalar()))
        End Using
    End Sub

End Class
