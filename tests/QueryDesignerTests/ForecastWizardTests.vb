Imports System.IO
Imports System.Data
Imports System.Windows.Forms
Imports Xunit
Imports QueryDesigner
Imports QueryDesigner.QueryDesignObjects
Imports DevExpress.XtraEditors
Imports ConnectionObject = DBInstance.DatabaseClasses.ConnectionObject
Imports ConnectionTypes = DBInstance.DatabaseClasses.ConnectionTypes

''' <summary>
''' Forecasting from the program's start: a forecast made with the Forecast Wizard from a grid report of a sales table on
''' MariaDB (run on the CR job server through the web-service stand-in), generated, published, saved and opened again as
''' a forecast document, with the helpers of ForecastTests.vb and WorldsQueriesDatasetsTests.vb.
''' </summary>
Partial Public Class ForecastTests

    Private ReadOnly m_Conf As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "conf.xml")

    ''' <summary>The forecast database beside the program (conf.xml, given back as it was when the test ends): the one
    ''' given, else SQLite with the CALENDAR script that ships with 039.</summary>
    Private Sub UseForecastDatabase(Optional ByVal fc As ConnectionObject = Nothing)
        If File.Exists(m_Conf) Then File.Copy(m_Conf, Path.Combine(m_Dir, "conf.xml"))
        If fc Is Nothing Then fc = Sqlite("forecast.db", File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ForecastCalendar.sqlite.sql")))
        Dim sc As New ForecastServerConfigFile
        sc.ConfigSettings.ForecastDbType = "SQLite"
        sc.ConfigSettings.ForecastServer = fc.Server
        sc.ConfigSettings.ForecastDbDefaultDateFormat = fc.DefaultDateFormat
        sc.WriteConfigFile()
        sc.Cleanup()
    End Sub

    ''' <summary>A sales world on MariaDB: customer C1 (the customers table) and its monthly sales of the given items, 36
    ''' months from January 2022 (the orders table: quantity, product, sale date, dollars), saved on the server.</summary>
    Private Sub SalesWorld(ByVal name As String, ByVal ParamArray products() As String)
        Dim sql As New Text.StringBuilder(String.Format("CREATE TABLE {0}C (ID INT PRIMARY KEY, NAME VARCHAR(20), REGION VARCHAR(10));" &
            " CREATE TABLE {0}O (ID INT PRIMARY KEY, CUSTOMER_ID INT, QTY DECIMAL(16,4), PRODUCT VARCHAR(20), SALEDATE DATETIME, DOLLARS DECIMAL(16,4));" &
            " INSERT INTO {0}C VALUES (1, 'C1', 'North');", name))
        For m As Integer = 0 To 35
            For p As Integer = 0 To products.Length - 1
                sql.AppendFormat(Globalization.CultureInfo.InvariantCulture, " INSERT INTO {0}O VALUES ({1}, 1, {2}, '{3}', '{4:yyyy-MM-dd}', {5});",
                                 name, m * products.Length + p, Sales(products(p), m), products(p), New Date(2022, 1, 1).AddMonths(m), Sales(products(p), m) * 2.5)
            Next
        Next
        Exec(sql.ToString)
        Call New WorldsQueriesDatasetsTests(S).SaveWorld(name, New ConnectionObject With {.ConnectionType = ConnectionTypes.MySQL,
            .Server = "127.0.0.1", .Catalog = "crtest", .UserName = "crtest", .Password = "crtest"})
    End Sub

    ''' <summary>The next forecast generation window closes once it is done; its last status is kept.</summary>
    Private Shared Sub CloseWhenGenerated(ByVal status As List(Of String))
        AnswerNext(Of ForecastBuilderUIrw)(Sub(b)
                                               Dim lbl = Field(Of Control)(b, "lblStatus")
                                               PumpUntil(Function() lbl.Text.StartsWith("Done") OrElse lbl.Text.StartsWith("ERROR"), 120)
                                               status.Add(lbl.Text)
                                               Field(Of SimpleButton)(b, "btnClose").PerformClick()
                                           End Sub)
    End Sub

    ''' <summary>An entry of the menu of an item's row value in a forecast document's grid, as a right click there shows it.</summary>
    Private Shared Function ItemMenu(ByVal doc As ForecastDocumentUI, ByVal item As String, ByVal entry As String) As DevExpress.Utils.Menu.DXMenuItem
        Return ValueMenu(doc, Function(h) Object.Equals(h.ValueInfo.Value, item), entry)
    End Function

    ''' <summary>An entry of the menu of the first field value that fits in a window's pivot grid, as a right click there
    ''' shows it.</summary>
    Private Shared Function ValueMenu(ByVal owner As System.Windows.Forms.Form, ByVal fits As Func(Of DevExpress.XtraPivotGrid.PivotGridHitInfo, Boolean), ByVal entry As String) As DevExpress.Utils.Menu.DXMenuItem
        Dim grd = Field(Of DevExpress.XtraPivotGrid.PivotGridControl)(owner, "grd")
        Dim hit As DevExpress.XtraPivotGrid.PivotGridHitInfo = Nothing
        For y As Integer = 0 To grd.Height Step 5
            For x As Integer = 0 To grd.Width Step 10
                Dim h = grd.CalcHitInfo(New Drawing.Point(x, y))
                If hit Is Nothing AndAlso h.ValueInfo IsNot Nothing AndAlso fits(h) Then hit = h
            Next
        Next
        Dim menu As New DevExpress.Utils.Menu.DXPopupMenu
        Dim args = Activator.CreateInstance(GetType(DevExpress.XtraPivotGrid.PivotGridMenuEventArgs), Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing,
                                            {DevExpress.XtraPivotGrid.PivotGridMenuType.FieldValue, menu, hit.ValueInfo.Field, hit}, Nothing)
        owner.GetType.GetMethod("grd_ShowMenu", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(owner, {grd, args})
        Return menu.Items.Cast(Of DevExpress.Utils.Menu.DXMenuItem).Single(Function(i) i.Caption = entry)
    End Function

    ''' <summary>A forecast document's forecast units by item, in date order.</summary>
    Private Shared Function Forecasts(ByVal doc As ForecastDocumentUI) As Dictionary(Of String, Double())
        Return doc.GridData.Select("DATATYPE = 'Forecast'", "DATEBUCKET").GroupBy(Function(row) CStr(row("PRODUCTID"))).ToDictionary(
            Function(g) g.Key, Function(g) g.Select(Function(row) If(IsDBNull(row("UNITS")), Double.NaN, CDbl(row("UNITS")))).ToArray)
    End Function

    ''' <summary>The forecast document once it has loaded its rows.</summary>
    Private Shared Function Loaded(ByVal main As MainForm) As ForecastDocumentUI
        Dim doc As ForecastDocumentUI = TryCast(main.ActiveMdiChild, ForecastDocumentUI)
        Assert.NotNull(doc)
        Assert.True(PumpUntil(Function() doc.GridData IsNot Nothing AndAlso doc.GridData.PrimaryKey.Length > 0, 60))
        Return doc
    End Function

    ''' <summary>
    ''' From the start: a grid report of the sales table (Queries > Query Wizard), its Forecast Wizard with the fields
    ''' picked from the query's columns, the forecast ForecastBuilderUI generates shown in the report (the trend goes on,
    ''' the season comes round, the intermittent item keeps its pattern) and reloaded in another measure; published into
    ''' the sales database; saved, which opens it as a forecast document; its wizard run again (a shorter horizon),
    ''' saved as it closes, listed on the start page and opened from there with that horizon; an event type set up, a
    ''' model chosen for one item and an event marked on another, each changing only its item when generated again, an
    ''' item added without history passed over; its rows exported to a spreadsheet.
    ''' </summary>
    <Fact>
    Public Sub Wizard_FromAGridReportTheForecastIsGeneratedPublishedSavedAndOpenedAgain()
        Dim name As String = WorldsQueriesDatasetsTests.Unique()
        UseForecastDatabase()
        SalesWorld(name, "TREND", "SEASON", "INTERM")
        Dim server As CRServer.CRServerForm = New WorldsQueriesDatasetsTests(S).StartJobServer()
        Dim main As MainForm = Nothing
        Try
            main = SignOn(S)
            Dim messages = Answer(True)
            AnswerNext(Of QuickQueryWizardForm)(Sub(f) WorldsQueriesDatasetsTests.PickNameAndQtyToRun(f, name, "Name", "Product", "Saledate", "Qty", "Dollars"))
            WorldsQueriesDatasetsTests.AnswerServerDialog(name)
            Field(Of ToolStripMenuItem)(main, "mnuQueryWizard").PerformClick()
            Dim r = TryCast(main.ActiveMdiChild, GridReportForm)
            Assert.True(r IsNot Nothing, String.Join("; ", messages))

            Dim offered As New List(Of String)
            AnswerNext(Of ForecastWizard)(Sub(w)
                                              offered.AddRange(Field(Of ComboBoxEdit)(w, "cboDateField").Properties.Items.Cast(Of String))
                                              Field(Of ComboBoxEdit)(w, "cboDateField").EditValue = "SALEDATE"
                                              Dim groups = Field(Of CheckedListBoxControl)(w, "lstGroupFields")
                                              For i As Integer = 0 To groups.Items.Count - 1
                                                  groups.SetItemChecked(i, {"NAME", "PRODUCT"}.Contains(CStr(groups.Items(i).Value)))
                                              Next
                                              Field(Of ComboBoxEdit)(w, "cboCustomerIdField").EditValue = "NAME"
                                              Field(Of ComboBoxEdit)(w, "cboProductIdField").EditValue = "PRODUCT"
                                              Field(Of ComboBoxEdit)(w, "cboUnitsField").EditValue = "QTY"
                                              Field(Of ComboBoxEdit)(w, "cboDollarsField").EditValue = "DOLLARS"
                                              Field(Of SimpleButton)(w, "btnOK").PerformClick()
                                          End Sub)
            Field(Of DevExpress.XtraBars.BarButtonItem)(r, "btnForecastWizard").PerformClick()
            Assert.Equal({"NAME", "PRODUCT", "SALEDATE", "QTY", "DOLLARS"}, offered)
            Dim forecast As DataTable = r.ReportDoc.DatasetResultsDS.Tables(0)
            Dim months = Function(product As String) forecast.Select("PRODUCT = '" & product & "'").Single.ItemArray.Skip(3).Take(12).Select(Function(v) CDbl(v)).ToList
            For m As Integer = 0 To 11
                Assert.Equal(Sales("TREND", 36 + m), months("TREND")(m), 1)
                Assert.Equal(Sales("SEASON", 36 + m), months("SEASON")(m), 1)
                Assert.Equal(Sales("INTERM", 36 + m), months("INTERM")(m), 1)
            Next

            ' The measure picked reloads the forecast (no price list: dollars stay as the units).
            Dim measure = Field(Of List(Of ToolStripItem))(Field(Of Object)(r, "cboShowForecastIn"), "ToolItems").OfType(Of ToolStripComboBox).Single
            Raise(measure.ComboBox, "OnDropDown")
            measure.SelectedItem = "Dollars"
            Assert.NotSame(forecast, r.ReportDoc.DatasetResultsDS.Tables(0))
            Assert.Equal("Dollars", r.ForecastDefinition.PreviousMeasureSelected)

            ' Published into the sales database (the world's MariaDB) under the name given.
            AnswerNext(Of PublishForecastLocation)(Sub(l) Field(Of SimpleButton)(l, "btnOK").PerformClick())
            AnswerNext(Of PublishForecastName)(Sub(n)
                                                   Field(Of ComboBoxEdit)(n, "cboName").Text = name
                                                   Field(Of SimpleButton)(n, "btnOK").PerformClick()
                                               End Sub)
            Field(Of ToolStripMenuItem)(main, "mnuPublishForecast").PerformClick()
            Assert.Contains(messages, Function(msg) msg.StartsWith("Publish Completed!"))
            Assert.Equal("36 6132.0000", CStr(Scalar("SELECT CONCAT(COUNT(*), ' ', SUM(UNITS)) FROM BLUESKY_PUBLISHED_FORECASTS WHERE FORECAST_NAME = '" & name & "'")))
            Exec("DELETE FROM BLUESKY_PUBLISHED_FORECASTS WHERE FORECAST_NAME = '" & name & "'")

            ' Saved in the user's forecasts, it opens as a forecast document (history and forecast of each item).
            Dim status As New List(Of String)
            WorldsQueriesDatasetsTests.AnswerServerDialog("Plan" & name)
            CloseWhenGenerated(status)
            Field(Of ToolStripMenuItem)(main, "mnuSaveForecast").PerformClick()
            Dim doc As ForecastDocumentUI = Loaded(main)
            Assert.EndsWith("[owner]", doc.Text)
            Assert.Equal(3 * 48, doc.GridData.Select("DATATYPE IN ('History', 'Forecast')").Length)

            ' The document's wizard: a six month horizon, generated again; kept when it closes.
            AnswerNext(Of ForecastWizard)(Sub(w)
                                              Field(Of SpinEdit)(w, "spnHorizon").EditValue = 6
                                              Field(Of SimpleButton)(w, "btnOK").PerformClick()
                                          End Sub)
            CloseWhenGenerated(status)
            Field(Of DevExpress.XtraBars.BarButtonItem)(doc, "btnWizard").PerformClick()
            messages.Clear()
            doc.Close()
            Assert.Equal({"Save Changes?"}, messages)
            Assert.Equal({"Done!  The Forecast has been generated...", "Done!  The Forecast has been generated..."}, status)
            messages.Clear()

            ' Listed on the start page and opened from there.
            Dim listed As New List(Of String)
            Dim sp As ForecastStartPage = Open(Of ForecastStartPage)(main, "mnuStartPage")
            WorldsQueriesDatasetsTests.AnswerServerDialog("Plan" & name & ".XML", listed)
            Field(Of SimpleButton)(sp, "btnForecastEllipse").PerformClick()
            Assert.Contains("Plan" & name, listed)
            sp.GetType.GetMethod("llOpenThisForecast_LinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(sp, {sp, Nothing})
            doc = Loaded(main)
            Assert.Equal(6, doc.ForecastDefinition.Horizon)

            ' Event types (Forecasts > Events Setup) in the forecast database.
            AnswerNext(Of EventsSetupForm)(Sub(f)
                                               f.GridData.Rows.Add(0, 0, "Promotion", "A price promotion")
                                               f.Save()
                                               f.Close()
                                           End Sub)
            Field(Of ToolStripMenuItem)(main, "mnuEventsSetup").PerformClick()
            Using cn As New Data.SQLite.SQLiteConnection("Data Source=" & Path.Combine(m_Dir, "forecast.db")), cmd As New Data.SQLite.SQLiteCommand("SELECT EVENT_ID FROM FCST_EVENTS WHERE EVENT_NAME = 'Promotion'", cn)
                cn.Open()
                Assert.Equal(2L, CLng(cmd.ExecuteScalar()))
            End Using

            ' The trend's model (its Model Information, the popup's change of model) becomes "same as last year"; the
            ' season is marked with the Promotion in the Aprils of its history and forecast (its Manage Events); an item
            ' added without history (Forecasts > Add Items) is passed over. Generated again, each change stays with its item.
            AnswerNext(Of ForecastInfoPopup)(Sub(p)
                                                 AnswerNext(Of ForecastModelSelectionRw)(Sub(ms)
                                                                                             Field(Of ComboBoxEdit)(ms, "cboDefaultForecastModel").SelectedIndex = 6
                                                                                             Field(Of SimpleButton)(ms, "btnOK").PerformClick()
                                                                                         End Sub)
                                                 p.GetType.GetMethod("llChangeModel_LinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(p, {p, Nothing})
                                             End Sub)
            ItemMenu(doc, "TREND", "Model Information").PerformClick()
            AnswerNext(Of ForecastManageEvents)(Sub(f)
                                                    For Each row As DataRow In Field(Of DataTable)(f, "m_DataTable").Rows
                                                        If CDate(row("BSDP_DATE_GROUPING")).Month = 4 Then row("EVENT_ID") = 2
                                                    Next
                                                    Field(Of SimpleButton)(f, "btnOK").PerformClick()
                                                End Sub)
            ItemMenu(doc, "SEASON", "Manage Events").PerformClick()
            AnswerNext(Of ForecastAddItems)(Sub(f)
                                                Dim items As DataTable = Field(Of DataTable)(f, "m_DataTable")
                                                items.Rows(0)("NAME") = "C1"
                                                items.Rows(0)("PRODUCT") = "NEWITEM"
                                                Field(Of SimpleButton)(f, "btnOK").PerformClick()
                                            End Sub)
            Field(Of ToolStripMenuItem)(main, "mnuForecastAddItems").PerformClick()
            Dim before As Dictionary(Of String, Double()) = Forecasts(doc)
            Assert.Equal(12, before("NEWITEM").Length)
            CloseWhenGenerated(status)
            Field(Of ToolStripMenuItem)(main, "mnuForecastGenerate").PerformClick()
            Assert.True(PumpUntil(Function() doc.GridData IsNot Nothing AndAlso doc.GridData.PrimaryKey.Length > 0, 60))
            Dim after As Dictionary(Of String, Double()) = Forecasts(doc)
            For m As Integer = 0 To 5
                Assert.Equal(Sales("TREND", 24 + m), after("TREND")(m), 1)
                Assert.Equal(Sales("INTERM", 36 + m), after("INTERM")(m), 1)
            Next
            Assert.Equal(Sales("SEASON", 39), before("SEASON")(3), 1)
            Assert.True(after("SEASON")(3) > Sales("SEASON", 39) + 1, after("SEASON")(3).ToString)
            Assert.True(before("NEWITEM").Concat(after("NEWITEM")).All(Function(v) Double.IsNaN(v)))

            ' The document's Excel export, kept where the user says.
            Dim xls As String = Path.Combine(m_Dir, "plan.xls")
            ReportTests.AnswerFileDialog(xls)
            Field(Of DevExpress.XtraBars.BarButtonItem)(doc, "btnExportToExcel").PerformClick()
            Assert.True(File.Exists(xls))
            Assert.Empty(messages)
        Finally
            If main IsNot Nothing Then main.Dispose()
            server.GetType.GetMethod("lblStop_Click", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(server, {server, EventArgs.Empty})
            server.Dispose()
            Exec("DROP TABLE " & name & "O; DROP TABLE " & name & "C")
            File.Delete(m_Conf)
            If File.Exists(Path.Combine(m_Dir, "conf.xml")) Then File.Copy(Path.Combine(m_Dir, "conf.xml"), m_Conf)
        End Try
    End Sub

End Class
