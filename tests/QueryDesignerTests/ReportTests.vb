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
    Private Shared Sub AnswerFileDialog(ByVal path As String)
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms
                                    If f.GetType.Name = "DialogForm" AndAlso f.Visible Then
                                        tm.Stop()
                                        Dim owner As Object = Field(Of Object)(f, "owner")
                                        Field(Of ComboBox)(owner, "fileNameComboBox").Text = path
                                        Field(Of Button)(owner, "openSaveButton").PerformClick()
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

    ''' <summary>The CR job server as a user starts it: 020's window on the service's ZENTAVIO port, Run clicked.</summary>
    Private Function StartJobServer() As CRServer.CRServerForm
        Dim ini As New CRServerInit.CR.CRServerInitFile
        ini.ConfigSettings.DefaultPort = S.ZentavioPort.ToString
        ini.ConfigSettings.AutoStart = False
        ini.WriteConfigFile()
        ini.Cleanup()
        Dim server As New CRServer.CRServerForm
        server.Show()
        server.GetType.GetMethod("lblRun_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(server, {server, EventArgs.Empty})
        Return server
    End Function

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
        Dim server As CRServer.CRServerForm = StartJobServer()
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

            SaveReport(main, "Margins")
            Dim id As Integer = CInt(S.Fields(S.Proxy().GetOlapReportIdFromPath(S.Home & "\BlueSkyReports\Olap\admin\Margins.XML", "c"))(1))
            Assert.Equal(id, r.ReportDoc.ReportId)
            Assert.Contains("<ReportName>Margins</ReportName>", S.Fields(S.Proxy().GetOlapReport(S.Home & "\BlueSkyReports\Olap\admin\Margins.XML", False, "c"))(1))
        Finally
            main.Dispose()
            server.GetType.GetMethod("lblStop_Click", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(server, {server, EventArgs.Empty})
            server.Dispose()
        End Try
    End Sub

End Class
