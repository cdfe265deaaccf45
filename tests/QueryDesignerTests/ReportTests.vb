Imports System.Data
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Mono.Data.Sqlite
Imports NorteVo
Imports QueryDesigner.Documents
Imports ForecastAppConfig = QueryDesigner.ForecastAppConfig
Imports MainForm = QueryDesigner.MainForm
Imports SignOnForm = QueryDesigner.SignOnForm
Imports QueryDesigner.QueryDesignObjects
Imports Xunit

''' <summary>039's report windows, sharing and alerts, driven from the main window as a signed-on user drives them,
''' against the web-service stand-in and the CR job server, on a world over an SQLite table the tests make.</summary>
Public Class ReportTests
    Implements IClassFixture(Of ServiceFixture)

    Private ReadOnly S As ServiceFixture

    Public Sub New(ByVal fixture As ServiceFixture)
        S = fixture
    End Sub

#Region "Helpers"

    ''' <summary>The main window after admin's sign-on (no start page).</summary>
    Private Function SignOn() As MainForm
        Dim ac As New ForecastAppConfig
        ac.ConfigSettings.ShowStartup = False
        ac.WriteConfigFile()
        ac.Cleanup()
        Using f As New SignOnForm
            f.Show()
            Find(Of TextBox)(f, "txtServer").Text = New Uri(S.Url).Authority
            Find(Of TextBox)(f, "txtUserName").Text = "admin"
            Find(Of TextBox)(f, "txtPassword").Text = "admin"
            Find(Of Button)(f, "btnOK").PerformClick()
            Dim main As New MainForm(f.SignOn)
            main.Show()
            Return main
        End Using
    End Function

    Private Shared Sub Menu(ByVal main As MainForm, ByVal name As String)
        Field(Of ToolStripMenuItem)(main, name).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>Answers the next file dialog (Mono's own form) with a path.</summary>
    Friend Shared Sub AnswerFileDialog(ByVal path As String)
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If f.GetType.Name = "DialogForm" AndAlso f.Visible Then
                                        tm.Stop()
                                        Dim owner As Object = Field(Of Object)(f, "owner")
                                        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic
                                        CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(owner), ComboBox).Text = path
                                        CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(owner), Button).PerformClick()
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
    End Sub

    ''' <summary>A world over an SQLite table SALES (REGION, QTY; North 10, South 7, West 3) and a query of all its
    ''' columns, saved through the service; the dataset of that query as the dataset builder hands it to a report.</summary>
    Private Function SalesDataset() As DatasetDocument
        Dim db As String = Path.Combine(S.Folder, "sales" & Guid.NewGuid.ToString("N") & ".db")
        Using cn As New SqliteConnection("Data Source=" & db), cmd As New SqliteCommand("CREATE TABLE SALES (REGION TEXT, QTY INTEGER); INSERT INTO SALES VALUES ('North', 10), ('South', 7), ('West', 3)", cn)
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
        Dim ws = S.Proxy()
        Dim worldId As Integer = New Parsers.GetUniqueId(ws.GetUniqueId("c"), S.Sep).UID
        Dim tbl As New BrasaZa.DatabaseClasses.TableObject With {.TableName = "SALES", .SimpleTableName = "SALES", .CanonicalTableName = "SALES",
            .OriginalConnection = New Global.DBInstance.DatabaseClasses.ConnectionObject With {.Server = db, .ConnectionType = Global.DBInstance.DatabaseClasses.ConnectionTypes.SqlLite},
            .FileStructure = New Global.DBInstance.DatabaseClasses.FileStructureCollection}
        For Each column As String In {"REGION", "QTY"}
            tbl.FileStructure.Add(New Global.DBInstance.DatabaseClasses.FileStructure With {.ActualColumnName = column, .SimpleColumnName = column, .AliasColumnName = column})
        Next
        Dim world As New ERDocument With {.WorldName = "Sales" & worldId, .Id = worldId}
        world.AddTableObject(tbl, 0, 0, Drawing.Color.Gray)
        ws.SaveWorld(worldId, S.Home & "\World\" & world.WorldName & ".XML", world.SerializeToXMLText, False, world.WorldName, "", S.AdminId, "", "c")
        Dim queryId As Integer = New Parsers.GetUniqueId(ws.GetUniqueId("c"), S.Sep).UID
        Dim query As New QueryDocument With {.Id = queryId, .QueryName = "All" & queryId, .SourceId = worldId, .SourceType = QueryDocument.SourceTypes.WORLD}
        For Each column As Global.DBInstance.DatabaseClasses.FileStructure In tbl.FileStructure
            query.SelectedTree.Nodes.Add(New WorldTreeNode With {.NodeText = column.SimpleColumnName, .NodeTag = column.Id & BrasaZa.Globals.MyTagDelimiter(0) & column.QueryId})
        Next
        ws.SaveQuery(queryId, worldId, "WORLD", S.Home & "\Queries\" & query.QueryName & ".XML", query.SerializeToXMLText, False, query.QueryName, "", S.AdminId, "", "c")
        Dim dataset As New DatasetDocument With {.DesignName = "Sales"}
        dataset.DatasetArray.Add(New DatasetQuery With {.DatasetQueryType = DatasetQuery.DatasetQueryTypes.World, .Alias = "q1", .Name = query.QueryName, .QueryDoc = query})
        Return dataset
    End Function

    Private Shared m_JobServer As CRServer.CRServerForm

    ''' <summary>The CR job server as a user starts it: 020's window on the service's ZENTAVIO port, Run clicked; started
    ''' once for the class (a server stopped in the process does not start again on its port).</summary>
    Private Sub StartJobServer()
        If m_JobServer IsNot Nothing Then Return
        Dim ini As New CRServerInit.CR.CRServerInitFile
        ini.ConfigSettings.DefaultPort = S.ZentavioPort.ToString
        ini.ConfigSettings.AutoStart = False
        ini.ConfigSettings.BlueSkyEnterpriseWebServiceURL = S.Url
        ini.WriteConfigFile()
        ini.Cleanup()
        m_JobServer = New CRServer.CRServerForm
        m_JobServer.Show()
        m_JobServer.GetType.GetMethod("lblRun_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(m_JobServer, {m_JobServer, EventArgs.Empty})
    End Sub

    ''' <summary>A new report window of the menu entry given, on the sales dataset, run through the job server.</summary>
    Private Function RunNewReport(ByVal main As MainForm, ByVal entry As String) As Object
        Menu(main, entry)
        Dim r As Object = main.ActiveMdiChild
        r.ReportDoc.DatasetObject = SalesDataset()
        Menu(main, "mnuReportRun")
        Assert.True(PumpUntil(Function() r.ReportDoc.DatasetResults IsNot Nothing AndAlso r.ReportDoc.DatasetResults.Rows.Count = 3, 120))
        Return r
    End Function

    ''' <summary>Saves the front report through the Report menu under a name in the OLAP reports area.</summary>
    Private Shared Sub SaveReport(ByVal main As MainForm, ByVal name As String)
        AnswerNext(Of BlueSkyOpenSaveForm)(Sub(dlg)
                                               PumpUntil(Function() Field(Of DevExpress.XtraTreeList.TreeList)(dlg, "DirTree").Selection.Count > 0, 30)
                                               Field(Of Control)(dlg, "txtFileName").Text = name
                                               Field(Of DevExpress.XtraEditors.SimpleButton)(dlg, "btnOK").PerformClick()
                                           End Sub)
        Menu(main, "mnuReportSave")
    End Sub

#End Region

    ''' <summary>A new grid report runs its dataset as a job on the CR server and shows its rows; its data exports as
    ''' text, a new view becomes a tab, and the saved workbook is found in the OLAP reports area under its name and id.</summary>
    <Fact>
    Public Sub GridReport_RunsOnTheJobServerExportsAndIsSaved()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Dim r As GridReportForm = DirectCast(RunNewReport(main, "mnuNewGridReport"), GridReportForm)
            Assert.Equal(3, r.GridView.RowCount)

            Dim csv As String = Path.Combine(S.Folder, "sales" & Guid.NewGuid.ToString("N") & ".csv")
            Dim boxes = AnswerMessageBoxes()
            AnswerNext(Of QueryDesigner.ExportGridDataWizard)(Sub(w)
                                                            Field(Of TextBox)(w, "txtFilename").Text = csv
                                                            Field(Of DevExpress.XtraEditors.SimpleButton)(w, "btnOK").PerformClick()
                                                        End Sub)
            Field(Of DevExpress.XtraBars.BarButtonItem)(r, "btnExportToText").PerformClick()
            Assert.Contains("Export has completed!", boxes.FirstOrDefault)
            Assert.Equal({"q1_REGION" & vbTab & "q1_QTY", """North""" & vbTab & "10"}, File.ReadAllLines(csv).Take(2))

            Dim name As String = "Margins" & Guid.NewGuid.ToString("N")
            SaveReport(main, name)
            Dim id As Integer = CInt(S.Fields(S.Proxy().GetOlapReportIdFromPath(S.Home & "\BlueSkyReports\Olap\admin\" & name & ".XML", "c"))(1))
            Assert.Equal(id, r.ReportDoc.ReportId)
            Assert.Contains("<ReportName>" & name & "</ReportName>", S.Fields(S.Proxy().GetOlapReport(S.Home & "\BlueSkyReports\Olap\admin\" & name & ".XML", False, "c"))(1))
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>A workbook whose name has an accented letter opens again from the text it is saved as.</summary>
    <Fact>
    Public Sub Workbook_WithAnAccentedNameOpensAgain()
        Dim name As String = "Caf" & ChrW(233)
        Dim xml As String = New ValtaTecOlapReportManager With {.ReportDocument = New BlueSkyOlapReport With {.ReportName = name}}.SerializeToText()
        Assert.Equal(name, New ValtaTecOlapReportManager().DeserializeFromText(xml).ReportName)
    End Sub

    ''' <summary>A workbook's views are copied whole, each view under its own name.</summary>
    <Fact>
    Public Sub Workbook_ViewsCloneAsAViewCollection()
        Dim views As New BlueSkyOlapReportViews
        views.Add(New BlueSkyOlapReportView("Sales"))
        Dim copy As BlueSkyOlapReportViews = Assert.IsType(Of BlueSkyOlapReportViews)(views.Clone())
        Assert.Equal("Sales", copy(0).ViewName)
    End Sub

    ''' <summary>The export wizard as a report opens it (Text first), on a grid of one value, the file name typed.</summary>
    Private Shared Function ExportWizard(ByVal value As String, ByVal file As String) As QueryDesigner.ExportGridDataWizard
        Dim dt As New DataTable
        dt.Columns.Add("ITEM", GetType(String))
        dt.Rows.Add(value)
        Dim w As New QueryDesigner.ExportGridDataWizard With {.Grid = New DevExpress.XtraGrid.GridControl With {.DataSource = dt}, .StartingTypeIndex = 1, .AskToOpenExportedFile = False}
        w.Show()
        Field(Of TextBox)(w, "txtFilename").Text = file
        Return w
    End Function

    ''' <summary>A text export writes a quote inside a value doubled, so the quoted field reads back whole.</summary>
    <Fact>
    Public Sub ExportToText_DoublesAQuoteInsideAValue()
        Dim txt As String = Path.Combine(S.Folder, "items" & Guid.NewGuid.ToString("N") & ".txt")
        Using w = ExportWizard("5"" pipe", txt)
            Field(Of DevExpress.XtraEditors.SimpleButton)(w, "btnOK").PerformClick()
        End Using
        Assert.Equal({"ITEM", """5"""" pipe"""}, File.ReadAllLines(txt))
    End Sub

    ''' <summary>In a folder whose name has a dot, another type leaves a name without extension as it is, and a
    ''' delimiter changes only the file's own extension.</summary>
    <Fact>
    Public Sub ExportWizard_KeepsAFolderWithADot()
        Dim folder As String = Path.Combine(S.Folder, "john.doe")
        Using w = ExportWizard("x", Path.Combine(folder, "items"))
            Field(Of DevExpress.XtraEditors.ImageListBoxControl)(w, "ExportTypeList").SelectedIndex = 2
            Assert.Equal(Path.Combine(folder, "items"), w.FileName)
            Field(Of TextBox)(w, "txtFilename").Text = Path.Combine(folder, "items.txt")
            Field(Of DevExpress.XtraEditors.ComboBoxEdit)(w, "cboDelimiters").Text = "Comma (CSV)"
            Assert.Equal(Path.Combine(folder, "items.csv"), w.FileName)
        End Using
    End Sub

    ''' <summary>A workbook package needs a run's cache ("No cached data found" before the first run); made after the
    ''' run with a password and without file export, it opens again only with that password, shows the run's rows and
    ''' offers no export.</summary>
    <Fact>
    Public Sub WorkbookPackage_OpensOnlyWithItsPassword()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Menu(main, "mnuNewGridReport")
            Dim r As GridReportForm = DirectCast(main.ActiveMdiChild, GridReportForm)
            r.ReportDoc.DatasetObject = SalesDataset()
            SaveReport(main, "Stock" & Guid.NewGuid.ToString("N"))
            Dim boxes = AnswerMessageBoxes()
            Menu(main, "mnuReportPackage")
            Assert.Equal({"No cached data found. Please run this Workbook first, then try again"}, boxes)

            Menu(main, "mnuReportRun")
            Assert.True(PumpUntil(Function() r.ReportDoc.DatasetResults IsNot Nothing AndAlso r.ReportDoc.DatasetResults.Rows.Count = 3, 120))
            Dim dss As String = Path.Combine(S.Folder, "stock" & Guid.NewGuid.ToString("N") & ".dss")
            AnswerNext(Of QueryDesigner.DSSConfigOptionsForm)(Sub(o)
                                                    Field(Of Control)(o, "txtPassword").Text = "secret"
                                                    Field(Of DevExpress.XtraEditors.CheckEdit)(o, "chkCanExport").Checked = False
                                                    AnswerFileDialog(dss)
                                                    Field(Of DevExpress.XtraEditors.SimpleButton)(o, "btnOK").PerformClick()
                                                End Sub)
            boxes = AnswerMessageBoxes()
            Menu(main, "mnuReportPackage")
            Assert.Empty(boxes)
            Assert.True(File.Exists(dss))

            boxes = AnswerMessageBoxes()
            AnswerFileDialog(dss)
            AnswerNext(Of QueryDesigner.DSSGetPassword)(Sub(p)
                                              AnswerNext(Of QueryDesigner.DSSGetPassword)(Sub(p2)
                                                                                Field(Of Control)(p2, "txtPassword").Text = "secret"
                                                                                Field(Of DevExpress.XtraEditors.SimpleButton)(p2, "btnOK").PerformClick()
                                                                            End Sub)
                                              Field(Of Control)(p, "txtPassword").Text = "Secret"
                                              Field(Of DevExpress.XtraEditors.SimpleButton)(p, "btnOK").PerformClick()
                                          End Sub)
            Menu(main, "mnuOpenWorkbookPackage")
            Assert.Equal({"Invalid Password"}, boxes)
            Dim opened As GridReportForm = DirectCast(main.ActiveMdiChild, GridReportForm)
            Assert.NotSame(r, opened)
            Assert.Equal(3, opened.GridView.RowCount)
            Assert.Equal(DevExpress.XtraBars.BarItemVisibility.Never, Field(Of DevExpress.XtraBars.BarItem)(opened, "btnExport").Visibility)
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>A package without a settings file gets one that grants all and asks no password; a settings file that is
    ''' there but cannot be read (left empty, as a cut-short write leaves it) grants nothing and passes no password.</summary>
    <Fact>
    Public Sub WorkbookPackage_AnUnreadableSettingsFileGrantsNothing()
        Dim folder As String = Path.Combine(S.Folder, "dss" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim cfg As QueryDesigner.DSSConfiguration = New QueryDesigner.DSSConfigurationFunctions(folder).ConfigSettings
        Assert.Equal({True, True}, {cfg.CanExport, cfg.VerifyCheckSum("")})
        File.WriteAllText(Path.Combine(folder, "cfg.dat"), "")
        cfg = New QueryDesigner.DSSConfigurationFunctions(folder).ConfigSettings
        Assert.Equal({False, False, False, False, False}, {cfg.CanExport, cfg.CanPrint, cfg.CanClipboard, cfg.CanPPT, cfg.VerifyCheckSum("")})
        Assert.NotEqual("", cfg.CheckSum.Trim)
    End Sub

    ''' <summary>A saved workbook shared with another user from the Workbooks menu is recorded for that user and is
    ''' listed among the workbooks shared with them.</summary>
    <Fact>
    Public Sub OlapShare_ListsTheWorkbookForTheUserItIsSharedWith()
        S.Exec("INSERT INTO USERS (USER_NAME, PASSWORD) VALUES ('bob', 'x')")
        Dim main As MainForm = SignOn()
        Try
            Menu(main, "mnuNewGridReport")
            SaveReport(main, "Shared")
            AnswerNext(Of BlueSkyOpenSaveForm)(Sub(dlg)
                                                   PumpUntil(Function() Field(Of DevExpress.XtraTreeList.TreeList)(dlg, "DirTree").Selection.Count > 0, 30)
                                                   Field(Of Control)(dlg, "txtFileName").Text = "Shared.XML"
                                                   AnswerNext(Of QueryDesigner.BlueSkyOlapShares)(Sub(sh)
                                                                                        PumpUntil(Function() Field(Of ListBox)(sh, "alAvailable").Items.Contains("bob"), 30)
                                                                                        Field(Of ListBox)(sh, "alAvailable").SelectedItem = "bob"
                                                                                        Field(Of DevExpress.XtraEditors.SimpleButton)(sh, "btnSelectOneR").PerformClick()
                                                                                        Field(Of DevExpress.XtraEditors.SimpleButton)(sh, "btnOK").PerformClick()
                                                                                    End Sub)
                                                   Field(Of DevExpress.XtraEditors.SimpleButton)(dlg, "btnOK").PerformClick()
                                               End Sub)
            Menu(main, "mnuOlapShares")
            Dim shares As DataTable = S.Proxy().GetOlapReportSharesBySharedWith("bob", "c").Tables(0)
            Assert.Equal({"Shared"}, shares.Rows.Cast(Of DataRow).Select(Function(row) CStr(row("NAME"))))
            Using list As New QueryDesigner.OpenSharedWorkbooks(S.Url, "bob")
                list.Show()
                Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(list, "FilesTree")
                Assert.Equal("Shared", tree.Nodes(0).Nodes(0).Nodes(0).GetValue(0))
            End Using
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>A pivot report's field, filtered to two of its values: its header menu's Create Custom Group opens the
    ''' groups editor on those values, where a group column is added.</summary>
    <Fact>
    Public Sub GroupsEditor_OpensFromAPivotFieldsMenuOnItsValues()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Dim r As PivotReportForm = DirectCast(RunNewReport(main, "mnuNewPivotReport"), PivotReportForm)
            Dim region = Field(Of DevExpress.XtraPivotGrid.PivotGridControl)(r, "grd").Fields.Cast(Of DevExpress.XtraPivotGrid.PivotGridField).First(Function(f) f.FieldName.EndsWith("REGION"))
            region.FilterValues.ValuesIncluded = {"North", "West"}
            Dim menu As New DevExpress.Utils.Menu.DXPopupMenu
            Dim args = Activator.CreateInstance(GetType(DevExpress.XtraPivotGrid.PivotGridMenuEventArgs), BindingFlags.Instance Or BindingFlags.NonPublic, Nothing,
                                                {DevExpress.XtraPivotGrid.PivotGridMenuType.Header, menu, region, Nothing}, Nothing)
            r.GetType.GetMethod("grd_ShowMenu", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(r, {r, args})
            Dim keys As String() = Nothing, added As String = Nothing
            AnswerNext(Of QueryDesigner.GroupsEditor)(
                Sub(g)
                    PumpUntil(Function() Field(Of DevExpress.XtraGrid.GridControl)(g, "grd").DataSource IsNot Nothing, 30)
                    keys = DirectCast(Field(Of DevExpress.XtraGrid.GridControl)(g, "grd").DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(row) CStr(row("KEY_VALUE"))).ToArray
                    AnswerNext(Of QueryDesigner.GroupsAddColumnDialog)(
                        Sub(d)
                            Field(Of Control)(d, "txtColumnName").Text = "Zone"
                            Field(Of DevExpress.XtraEditors.SimpleButton)(d, "btnOK").PerformClick()
                        End Sub)
                    Field(Of DevExpress.XtraEditors.SimpleButton)(g, "btnAddColumn").PerformClick()
                    added = Field(Of DevExpress.XtraGrid.Views.Grid.GridView)(g, "GridView1").Columns("GROUP1_VALUE").Caption
                    Field(Of DevExpress.XtraEditors.SimpleButton)(g, "btnOK").PerformClick()
                End Sub)
            menu.Items.Cast(Of DevExpress.Utils.Menu.DXMenuItem).Single(Function(i) i.Caption = "Create Custom Group").PerformClick()
            Assert.Equal({"North", "West"}, keys)
            Assert.Equal("Zone", added)
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>The alert e-mail settings are kept by the CR server and read back; a user's alert e-mail, built from the
    ''' alert rows and the HTML templates, goes through the CR server to the SMTP server set; no user chosen is told.</summary>
    <Fact>
    Public Sub AlertEmail_GoesThroughTheJobServerToTheMailServer()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Using smtp As New SmtpSink()
            Try
                Dim reportId As Integer = S.AddDocument("OLAPREPORT", "/BlueSkyReports/Olap/admin/LowStock.XML", "LowStock", S.AdminId)
                S.Exec("UPDATE USERS SET EMAIL = 'admin@example.com' WHERE USER_ID = @p0", S.AdminId)
                S.Exec("INSERT INTO ALERT_USER_DETAIL (REPORT_ID, USER_ID, CATEGORY, CATEGORY_NAME, RECORD_COUNT, ALERT_TEXT, LAST_RAN_ON) VALUES (@p0, @p1, 1, 'Stock', '5', 'Nuts below minimum', '20261215')", reportId, S.AdminId)
                Menu(main, "mnuAlertsConfiguration")
                Dim f As Form = main.ActiveMdiChild
                Assert.True(PumpUntil(Function() Field(Of TextBox)(f, "txtHeaderHTML").Text <> "", 60))
                Field(Of TextBox)(f, "txtSMTPServer").Text = "127.0.0.1"
                Field(Of TextBox)(f, "txtPort").Text = CStr(smtp.Port)
                Field(Of TextBox)(f, "txtSender").Text = "alerts@example.com"
                Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnOK").PerformClick()

                Menu(main, "mnuAlertsConfiguration")
                f = main.ActiveMdiChild
                Assert.True(PumpUntil(Function() Field(Of TextBox)(f, "txtSMTPServer").Text = "127.0.0.1", 60))
                Dim users = Field(Of DevExpress.XtraEditors.ComboBoxEdit)(f, "cboUsers")
                Dim boxes = AnswerMessageBoxes()
                users.Text = ""
                Field(Of DevExpress.XtraTab.XtraTabControl)(f, "XtraTabControl1").SelectedTabPageIndex = 1
                Assert.Equal({"Please enter or select a user"}, boxes)
                users.SelectedItem = "admin"
                AnswerNext(Of GetNameForm)(Sub(n)
                                               Field(Of TextBox)(n, "txtName").Text = "admin@example.com"
                                               Field(Of Button)(n, "btnOK").PerformClick()
                                           End Sub)
                Field(Of DevExpress.XtraEditors.SimpleButton)(f, "btnEmailThisTo").PerformClick()
                Assert.True(PumpUntil(Function() smtp.Mails.Count > 0, 30))
                Dim mail As String = smtp.MailTo("admin@example.com")
                Assert.Contains("Nuts below minimum", mail)
                Assert.Contains("From: alerts@example.com", mail)
            Finally
                main.Dispose()
                End Try
        End Using
    End Sub

    ''' <summary>The alert summary's mailing (AlertEmailBuilder, as 001 runs it): rows of one user whose name is written
    ''' in two cases make one mail to that user, with both rows.</summary>
    <Fact>
    Public Sub AlertEmail_AUserNameInTwoCasesGetsOneMail()
        Dim alerts As New DataTable("ALERTUSERDETAILFOREMAILSUMMARY")
        For Each c As String In {"USER_NAME", "EMAIL", "FULLURL", "CATEGORY_NAME", "ALERT_TEXT"}
            alerts.Columns.Add(c)
        Next
        For Each c As String In {"RECORD_COUNT", "LAST_RAN_ON", "SUPPRESS_UNTIL", "CATEGORY"}
            alerts.Columns.Add(c, GetType(Integer))
        Next
        alerts.Rows.Add("Bob", "bob@example.com", "", "Stock", "Nuts below minimum", 5, 20261215, 0, 1)
        alerts.Rows.Add("BOB", "bob@example.com", "", "Stock", "Bolts below minimum", 2, 20261215, 0, 1)
        Using smtp As New SmtpSink()
            Dim b As New QueryDesigner.AlertEmailBuilder(alerts) With {.SMTPServer = "127.0.0.1", .SMTPPort = CStr(smtp.Port), .SMTPSendFrom = "alerts@example.com",
                .SMTPSubject = "Alerts", .HeaderHTML = "<html>", .BodyHTML = "<p><CRP>ALERTDESCRIPTION</CRP></p>", .FooterHTML = "</html>"}
            b.SendAlertEmails()
            Dim mail As String = smtp.MailTo("bob@example.com")
            Assert.Contains("Nuts below minimum", mail)
            Assert.Contains("Bolts below minimum", mail)
        End Using
    End Sub

    ''' <summary>A workbook's Alerts window, where a role has the name of a user, loads the alert stored for it.</summary>
    <Fact>
    Public Sub AlertWizard_ARoleNamedAsAUserLoadsTheStoredAlert()
        Dim name As String = "sales" & Guid.NewGuid.ToString("N").Substring(0, 6)
        S.Exec("INSERT INTO USERS (USER_NAME) VALUES (@p0)", name)
        S.Exec("INSERT INTO ROLES (ROLE_NAME) VALUES (@p0)", name)
        Dim id As Integer = S.AddDocument("OLAPREPORT", "/BlueSkyReports/Olap/admin/" & name & ".XML", name, S.AdminId)
        S.Proxy().SaveAlert(id, "Low stock", "Nuts below minimum", "N", "Y", "Y", 2, "Stock", "c")
        Dim boxes = AnswerMessageBoxes()
        Using w As New QueryDesigner.AlertWizard(S.Url, id, "admin", S.AdminId, 0, name, "", "admin", Nothing)
            w.Show()
            Application.DoEvents()
            Assert.Empty(boxes)
            Assert.Equal("Low stock", Field(Of Control)(w, "txtAlertName").Text)
        End Using
    End Sub

    ''' <summary>A saved workbook scheduled from its Alerts window (once, this day, at the next minute) is compiled to the
    ''' server's scheduled workbooks and its schedule stored by the CR server, where the window looks it up; at that minute
    ''' 019's scheduler starts 033's rebuild of the workbook, which runs it for its owner (its trace counts the rows).</summary>
    <Fact>
    Public Sub Schedule_IsStoredOnTheJobServerAndRunsTheWorkbookAtItsTime()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Dim scheduler As New CRSchService.CRSchService
        Try
            Dim r As GridReportForm = DirectCast(RunNewReport(main, "mnuNewGridReport"), GridReportForm)
            Dim name As String = "Nightly" & Guid.NewGuid.ToString("N")
            SaveReport(main, name)
            ' The next minute, still ahead when the scheduler reads the schedule after the compile.
            If Now.Second > 45 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)
            Dim runAt As Date = Now.AddMinutes(1)
            AnswerNext(Of QueryDesigner.AlertWizard)(Sub(w)
                                                         Dim plan = Field(Of NorteVo.BlueSkyScheduler.SchedulerInterface)(w, "SchedulerInt")
                                                         Field(Of RadioButton)(plan, "rdoOn").Checked = True
                                                         Field(Of DevExpress.XtraEditors.DateEdit)(plan, "cboOnDate").DateTime = runAt.Date
                                                         Field(Of DevExpress.XtraEditors.TimeEdit)(plan, "txtRunAt").Time = runAt
                                                         AnswerNext(Of QueryDesigner.BSParametersMgmtForm)(Sub(p) Field(Of DevExpress.XtraEditors.SimpleButton)(p, "btnOK").PerformClick())
                                                         Field(Of DevExpress.XtraEditors.SimpleButton)(w, "btnOK").PerformClick()
                                                     End Sub)
            Dim boxes = AnswerMessageBoxes()
            Field(Of DevExpress.XtraBars.BarButtonItem)(r, "btnAlert").PerformClick()
            Assert.Equal({"Schedule saved successfully"}, boxes)

            Dim olap As String = S.Proxy().zentavioGetScheduledOlapWorkingPath("c")
            Dim err As String = Nothing
            Dim stored = S.Proxy().zentavioGetSchedule(name, "DATASET", "admin", olap & "CRScheduler.xml", err, "c")
            Assert.Equal(r.ReportDoc.ReportId & " TRACE", stored.SchedulerObj.JobParameters)
            Assert.EndsWith("BuildSSOlapDatasets.exe", stored.SchedulerObj.JobPath)

            Dim trace As String = olap & "Trace\BuildSSOlapDatasets" & r.ReportDoc.ReportId & ".log"
            File.Delete(trace)
            scheduler.GetType.GetMethod("OnStart", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(scheduler, {New String() {}})
            Assert.True(PumpUntil(Function() File.Exists(trace) AndAlso File.ReadAllText(trace).Contains("Finished Process"), 240))
            Assert.Contains("Record Count = 3", File.ReadAllText(trace))
        Finally
            scheduler.GetType.GetMethod("OnStop", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(scheduler, Nothing)
            main.Dispose()
        End Try
    End Sub

    ''' <summary>A saved workbook that was never run, opened by a user it is shared with from Workbooks > Shared Workbooks,
    ''' asks to be run; on Yes it runs as Report > Run runs it and shows its rows.</summary>
    <Fact>
    Public Sub SharedWorkbook_OpenedWithoutResultsRunsOnYes()
        StartJobServer()
        Dim name As String = "Reopened" & Guid.NewGuid.ToString("N")
        Dim main As MainForm = SignOn()
        Try
            Menu(main, "mnuNewGridReport")
            DirectCast(main.ActiveMdiChild, GridReportForm).ReportDoc.DatasetObject = SalesDataset()
            SaveReport(main, name)
        Finally
            main.Dispose()
        End Try
        Dim id As Integer = CInt(S.Fields(S.Proxy().GetOlapReportIdFromPath(S.Home & "\BlueSkyReports\Olap\admin\" & name & ".XML", "c"))(1))
        Dim user As String = "ann" & Guid.NewGuid.ToString("N").Substring(0, 6)
        Using sha As Security.Cryptography.SHA256 = Security.Cryptography.SHA256.Create()
            S.Exec("INSERT INTO USERS (USER_NAME, PASSWORD) VALUES (@p0, @p1)", user, Convert.ToBase64String(sha.ComputeHash(Text.Encoding.UTF8.GetBytes("pw"))))
        End Using
        S.Exec("INSERT INTO SHARES (OBJECT_ID, SHARED_WITH, SHARED_ON) VALUES (@p0, @p1, @p2)", id, user, Now.ToString("s"))
        main = Session.SignOn(S, user, "pw")
        Try
            Dim boxes = Answer(True)
            AnswerNext(Of QueryDesigner.OpenSharedWorkbooks)(Sub(list)
                                                                 Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(list, "FilesTree")
                                                                 PumpUntil(Function() tree.Nodes.Count > 0, 30)
                                                                 tree.SetFocusedNode(tree.Nodes(0).Nodes(0).Nodes(0))
                                                                 Field(Of DevExpress.XtraEditors.SimpleButton)(list, "btnOpen").PerformClick()
                                                             End Sub)
            Menu(main, "mnuSharedWorkbooks")
            Dim r As GridReportForm = DirectCast(main.ActiveMdiChild, GridReportForm)
            Assert.Equal(name, r.ReportDoc.ReportName)
            Assert.True(PumpUntil(Function() r.GridView.RowCount = 3, 120), String.Join("; ", boxes))
            Assert.Equal("Would you like to run the report?", boxes.First)
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>020 started from its own bin folder (a copy of it), where the build puts 033 as it puts it beside 032: a
    ''' saved workbook's Run Alert, for its owner, from its Alerts window, starts 033 there, which runs the workbook for
    ''' its owner (its trace counts the rows).</summary>
    <Fact>
    Public Sub RunAlert_StartsTheWorkbookRebuildBesideTheJobServerInItsOwnFolder()
        Dim root As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(root, "020_CRServer"))
            root = Path.GetDirectoryName(root)
        Loop
        For Each part As String In {"020_CRServer", "032_CRService"}
            Assert.True(File.Exists(Path.Combine(root, part, "src", "bin", "Debug", "net48", "BuildSSOlapDatasets.exe")), part)
        Next
        ' A stand-in of its own: the job server port of this class's is held by the server in this process.
        Using svc As New ServiceFixture
            Dim folder As String = Path.Combine(Path.GetTempPath(), "crserver" & Guid.NewGuid.ToString("N"))
            Directory.CreateDirectory(folder)
            For Each f As String In Directory.GetFiles(Path.Combine(root, "020_CRServer", "src", "bin", "Debug", "net48"))
                File.Copy(f, Path.Combine(folder, Path.GetFileName(f)))
            Next
            File.WriteAllText(Path.Combine(folder, "BlueSkyConfig.xml"), "<CRInit><DefaultPort>" & svc.ZentavioPort & "</DefaultPort><AutoStart>true</AutoStart>" &
                              "<BlueSkyEnterpriseWebServiceURL>" & svc.Url & "</BlueSkyEnterpriseWebServiceURL></CRInit>")
            Dim psi As New ProcessStartInfo("mono", """" & Path.Combine(folder, "CRServer.exe") & """") With {.UseShellExecute = False, .WorkingDirectory = folder}
            psi.EnvironmentVariables("MONO_IOMAP") = "all"
            Dim server As Process = Process.Start(psi)
            Dim main As MainForm = Nothing
            Try
                ' Started in a new folder, the server listens after waiting for its missing settings files.
                Assert.True(PumpUntil(Function()
                                          Try
                                              Using c As New Net.Sockets.TcpClient("127.0.0.1", svc.ZentavioPort)
                                                  Return True
                                              End Using
                                          Catch ex As Net.Sockets.SocketException
                                              Return False
                                          End Try
                                      End Function, 180))
                Dim t As New ReportTests(svc)
                main = Session.SignOn(svc)
                Dim r As GridReportForm = DirectCast(t.RunNewReport(main, "mnuNewGridReport"), GridReportForm)
                SaveReport(main, "Alerted" & Guid.NewGuid.ToString("N"))
                Dim boxes = Answer(True)
                AnswerNext(Of QueryDesigner.AlertWizard)(Sub(w)
                                                             Dim plan = Field(Of NorteVo.BlueSkyScheduler.SchedulerInterface)(w, "SchedulerInt")
                                                             Field(Of RadioButton)(plan, "rdoOn").Checked = True
                                                             Field(Of DevExpress.XtraEditors.DateEdit)(plan, "cboOnDate").DateTime = Today.AddYears(1)
                                                             Field(Of DevExpress.XtraTab.XtraTabControl)(w, "XtraTabControl1").SelectedTabPage = Field(Of DevExpress.XtraTab.XtraTabPage)(w, "tpRun")
                                                             Field(Of DevExpress.XtraEditors.SimpleButton)(w, "btnRunAlert").PerformClick()
                                                             AnswerNext(Of QueryDesigner.BSParametersMgmtForm)(Sub(p) Field(Of DevExpress.XtraEditors.SimpleButton)(p, "btnOK").PerformClick())
                                                             Field(Of DevExpress.XtraEditors.SimpleButton)(w, "btnOK").PerformClick()
                                                         End Sub)
                Field(Of DevExpress.XtraBars.BarButtonItem)(r, "btnAlert").PerformClick()
                Assert.Contains("Run this Alert for just you?", boxes)
                Dim trace As String = svc.Proxy().zentavioGetScheduledOlapWorkingPath("c") & "Trace\BuildSSOlapDatasets" & r.ReportDoc.ReportId & ".log"
                Assert.StartsWith(folder, trace.Replace("\", "/"))
                Assert.True(PumpUntil(Function() File.Exists(trace) AndAlso File.ReadAllText(trace).Contains("Finished Process"), 240), String.Join("; ", boxes))
                Assert.Contains("Record Count = 3", File.ReadAllText(trace))
            Finally
                If main IsNot Nothing Then main.Dispose()
                If Not server.HasExited Then server.Kill()
                server.WaitForExit()
                server.Dispose()
                Directory.Delete(folder, True)
            End Try
        End Using
    End Sub

    ''' <summary>The Report menu's log: before a run there is none to show; after a run with the workbook's option to fetch
    ''' the log, the log viewer lists the job server's log of the run (the dataset's query and its rows).</summary>
    <Fact>
    Public Sub RunLog_ListsTheJobServersLogOfTheRun()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Menu(main, "mnuNewGridReport")
            Dim r As GridReportForm = DirectCast(main.ActiveMdiChild, GridReportForm)
            Dim boxes = AnswerMessageBoxes()
            Menu(main, "mnuReportLog")
            Assert.Equal({"There is no log available at this time. Please execute this Dataset first, then you can view the resulting log"}, boxes)

            ' The log of a run is fetched when the workbook's options ask for it.
            AnswerNext(Of QueryDesigner.WorkbookOptions)(Sub(o)
                                                             o.DownloadZENTAVIOLog = True
                                                             Field(Of DevExpress.XtraEditors.SimpleButton)(o, "btnOK").PerformClick()
                                                         End Sub)
            Field(Of DevExpress.XtraBars.BarButtonItem)(r, "btnConfigureChart").PerformClick()
            r.ReportDoc.DatasetObject = SalesDataset()
            Menu(main, "mnuReportRun")
            Assert.True(PumpUntil(Function() r.ReportDoc.DatasetResults IsNot Nothing AndAlso r.ReportDoc.DatasetResults.Rows.Count = 3, 120))
            Dim rows As New List(Of String)
            AnswerNext(Of QueryDesigner.ZENTAVIOLogViewer)(Sub(v)
                                                               rows = DirectCast(Field(Of DevExpress.XtraGrid.GridControl)(v, "grd").DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(row) CStr(row("LogEventType")) & " " & CStr(row("LogEventMessage"))).ToList
                                                               v.Close()
                                                           End Sub)
            Menu(main, "mnuReportLog")
            Assert.Contains("Informational Dataset Sales finished", rows)
            Assert.Contains(rows, Function(row) row.StartsWith("Informational Query q1: ") AndAlso row.EndsWith(": 3 rows"))
        Finally
            main.Dispose()
        End Try
    End Sub

End Class
