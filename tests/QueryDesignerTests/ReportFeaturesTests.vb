Imports System.IO
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports QueryDesigner.QueryDesignObjects
Imports Xunit
Imports MainForm = QueryDesigner.MainForm

''' <summary>The grid report's own features, each from the report window's toolbar on the sales dataset (North 10,
''' South 7, West 3), with the helpers of ReportTests.vb.</summary>
Partial Public Class ReportTests

    Private Shared Function Button(ByVal r As Object, ByVal name As String) As DevExpress.XtraBars.BarItem
        Return Field(Of DevExpress.XtraBars.BarItem)(r, name)
    End Function

    ''' <summary>Makes a calculated column in the report's functions dialog (New, its name, its code and, where given,
    ''' the function name set in the builder).</summary>
    Private Shared Sub AddCalculatedColumn(ByVal r As GridReportForm, ByVal name As String, ByVal code As String, Optional ByVal functionName As String = Nothing)
        AnswerNext(Of QueryDesigner.CalculatedColumnsMain)(Sub(c)
                                                                AnswerNext(Of NorteVo.GetNameForm)(Sub(n)
                                                                                                       AnswerNext(Of QueryDesigner.PivotGridFunctionBuilder)(Sub(b)
                                                                                                                                                                If functionName IsNot Nothing Then Field(Of TextEdit)(b, "txtFunctionName").Text = functionName
                                                                                                                                                                Field(Of MemoEdit)(b, "txtCode").Text = code
                                                                                                                                                                Field(Of SimpleButton)(b, "btnOK").PerformClick()
                                                                                                                                                            End Sub)
                                                                                                       Field(Of TextBox)(n, "txtName").Text = name
                                                                                                       Field(Of Button)(n, "btnOK").PerformClick()
                                                                                                   End Sub)
                                                                Field(Of SimpleButton)(c, "btnNew").PerformClick()
                                                                Field(Of SimpleButton)(c, "btnClose").PerformClick()
                                                            End Sub)
        Button(r, "btnFunctions").PerformClick()
    End Sub

    Private Shared Function Status(ByVal r As Object) As String
        Return Field(Of DevExpress.XtraBars.BarItem)(r, "lblStatus").Caption
    End Function

    ''' <summary>A filter and a grouping tell the rows left in the status; the quantity column takes the custom format
    ''' given in Format Data, and a highlight made in Exception Highlighting colours the rows it matches and is saved
    ''' with the workbook.</summary>
    <Fact>
    Public Sub GridReport_FiltersGroupsFormatsAndHighlights()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Dim r As GridReportForm = DirectCast(RunNewReport(main, "mnuNewGridReport"), GridReportForm)
            Dim v = r.GridView
            Dim qty As GridColumn = v.Columns("q1_QTY")
            v.ActiveFilterString = "[q1_QTY] > 5"
            Assert.EndsWith("(Grid Rows: 2)", Status(r))
            v.SortInfo.AddRange({New GridColumnSortInfo(v.Columns("q1_REGION"), DevExpress.Data.ColumnSortOrder.Ascending)})
            v.GroupCount = 1
            Assert.Equal({"q1_REGION"}, v.GroupedColumns.Select(Function(c) c.FieldName))
            Assert.Contains("(Grid Rows: ", Status(r))

            v.FocusedColumn = qty
            AnswerNext(Of QueryDesigner.FormatData)(Sub(fd)
                                                         Field(Of ListBoxControl)(fd, "lstFormatTypes").SelectedItem = "Custom"
                                                         Field(Of TextEdit)(fd, "txtFormatString").Text = "0.00"
                                                         Field(Of SimpleButton)(fd, "btnOK").PerformClick()
                                                     End Sub)
            Button(r, "bbFormat").PerformClick()
            Assert.Equal("0.00", qty.DisplayFormat.FormatString)

            AnswerNext(Of QueryDesigner.FormatData)(Sub(fd)
                                                         AnswerNext(Of QueryDesigner.ExceptionHighlightForm)(Sub(h)
                                                                                                                  Field(Of TextEdit)(h, "txtName").Text = "Big"
                                                                                                                  Field(Of ComboBoxEdit)(h, "cboOperator").SelectedItem = "Greater Than"
                                                                                                                  Field(Of TextEdit)(h, "txtValue1").Text = "8"
                                                                                                                  Field(Of ColorEdit)(h, "BackgroundColor1").Color = Drawing.Color.Red
                                                                                                                  Field(Of SimpleButton)(h, "btnOK").PerformClick()
                                                                                                              End Sub)
                                                         Field(Of SimpleButton)(fd, "btnNewHighlight").PerformClick()
                                                         Field(Of SimpleButton)(fd, "btnOK").PerformClick()
                                                     End Sub)
            Button(r, "bbExceptionHighlighting").PerformClick()
            Dim fc = v.FormatConditions.Cast(Of DevExpress.XtraGrid.StyleFormatCondition).Single
            Assert.Equal(Drawing.Color.Red.ToArgb, fc.Appearance.BackColor.ToArgb)
            Assert.Equal(DevExpress.XtraGrid.FormatConditionEnum.Greater, fc.Condition)

            Dim name As String = "Formats" & Guid.NewGuid.ToString("N")
            SaveReport(main, name)
            Dim xml As String = S.Fields(S.Proxy().GetOlapReport(S.Home & "\BlueSkyReports\Olap\admin\" & name & ".XML", False, "c"))(1)
            Assert.Contains("Big", xml)
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>A number format with its negatives in parentheses, reopened in Format Data and confirmed, comes back
    ''' as it was.</summary>
    <Fact>
    Public Sub FormatData_KeepsANegativesInParenthesesFormatOnOK()
        Using fd As New QueryDesigner.FormatData("q1_QTY", "###,##0.00;(###,##0.00)", "Numeric", New QueryDesigner.Documents.ExceptionHighlightObjects, "View 1", 0)
            fd.Show()
            Field(Of SimpleButton)(fd, "btnOK").PerformClick()
            Assert.True(fd.Status)
            Assert.Equal("###,##0.00;(###,##0.00)", fd.FormatString)
        End Using
    End Sub

    ''' <summary>A calculated column made in the functions dialog shows its value on each row; the workbook's
    ''' description given in Workbook Properties is saved with it.</summary>
    <Fact>
    Public Sub GridReport_CalculatedColumnAndProperties()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Dim r As GridReportForm = DirectCast(RunNewReport(main, "mnuNewGridReport"), GridReportForm)
            Dim boxes = AnswerMessageBoxes()
            AddCalculatedColumn(r, "Double", "<q1_QTY> * 2")
            Assert.Empty(boxes)
            Dim v = r.GridView
            Assert.Equal(20D, CDec(v.GetRowCellValue(0, v.Columns("bsFnXDouble"))))

            AnswerNext(Of QueryDesigner.NewOlapReport)(Sub(p)
                                                            Field(Of Control)(p, "txtDescription").Text = "Quantities by region"
                                                            Field(Of SimpleButton)(p, "btnOK").PerformClick()
                                                        End Sub)
            Button(r, "btnWorkbookProperties").PerformClick()
            Dim name As String = "Props" & Guid.NewGuid.ToString("N")
            SaveReport(main, name)
            Dim xml As String = S.Fields(S.Proxy().GetOlapReport(S.Home & "\BlueSkyReports\Olap\admin\" & name & ".XML", False, "c"))(1)
            Assert.Contains("Quantities by region", xml)
            File.WriteAllText("/tmp/qdrep3.xml", xml)
            Assert.Contains("&lt;q1_QTY&gt; * 2", xml)
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>A calculated column whose name is changed in the function builder shows its value under that name.</summary>
    <Fact>
    Public Sub GridReport_ACalculatedColumnRenamedInTheBuilderShowsItsValue()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Dim r As GridReportForm = DirectCast(RunNewReport(main, "mnuNewGridReport"), GridReportForm)
            Dim boxes = AnswerMessageBoxes()
            AddCalculatedColumn(r, "Double", "<q1_QTY> * 2", "Twice")
            Assert.Empty(boxes)
            Dim v = r.GridView
            Assert.Equal(20D, CDec(v.GetRowCellValue(0, v.Columns("bsFnXTwice"))))
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>A calculated column's formula may call the predefined IsDate on a text column: "North" is no date.</summary>
    <Fact>
    Public Sub GridReport_ACalculatedColumnCallsIsDate()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Dim r As GridReportForm = DirectCast(RunNewReport(main, "mnuNewGridReport"), GridReportForm)
            Dim boxes = AnswerMessageBoxes()
            AddCalculatedColumn(r, "Dated", "IIf(IsDate(<q1_REGION>), 1, 2)")
            Assert.Empty(boxes)
            Dim v = r.GridView
            Assert.Equal(2D, CDec(v.GetRowCellValue(0, v.Columns("bsFnXDated"))))
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>Report, Print Preview shows the grid's pages on the installed printer; landscape picked in the preview's
    ''' Page Setup is kept for the view with its title as the page header, saved with the workbook and back when it opens.</summary>
    <Fact>
    Public Sub GridReport_PrintPreviewKeepsThePrintSettingsWithTheWorkbook()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Dim r As GridReportForm = DirectCast(RunNewReport(main, "mnuNewGridReport"), GridReportForm)
            Dim boxes = AnswerMessageBoxes()
            AnswerNext(Of PrintPreviewDialog)(Sub(p)
                                                  Dim tm As New Timer With {.Interval = 100}
                                                  AddHandler tm.Tick, Sub()
                                                                          ' Mono's page setup dialog.
                                                                          Dim ps = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "DialogForm" AndAlso f.Visible)
                                                                          If ps Is Nothing Then Return
                                                                          tm.Stop()
                                                                          Find(Of RadioButton)(ps, "radio_landscape").Checked = True
                                                                          FindButton(ps, "OK").PerformClick()
                                                                      End Sub
                                                  tm.Start()
                                                  FindButton(p, "Page Setup").PerformClick()
                                                  p.Close()
                                              End Sub)
            Menu(main, "mnuReportPrintPreview")
            Assert.Empty(boxes)
            Dim view As String = r.GetCurrentViewName()
            Dim name As String = "Print" & Guid.NewGuid.ToString("N")
            SaveReport(main, name)
            main.GetType.GetMethod("OpenServerReport", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(main, {S.Home & "\BlueSkyReports\Olap\admin\" & name & ".XML"})
            Dim opened As GridReportForm = DirectCast(main.ActiveMdiChild, GridReportForm)
            Assert.NotSame(r, opened)
            Dim kept = opened.ReportDoc.Views.GetPrinterSettings(view)
            Assert.Equal({"True", view}, {kept.Landscape.ToString, kept.HeaderCenter})
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>A print settings file (the forecast accuracy report's accuracy.ps) that another instance holds open for a
    ''' moment is read once it is let go, with the landscape saved in it.</summary>
    <Fact>
    Public Sub PrintSettingsFile_IsReadOnceAnotherInstanceLetsGoOfIt()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "accuracy" & Guid.NewGuid.ToString("N") & ".ps")
        Dim saved As New QueryDesigner.ReportPrintSettingsFile(path)
        saved.ConfigSettings.Landscape = True
        Assert.True(saved.WriteConfigFile())
        Try
            Dim held As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.None)
            Dim letGo = Threading.Tasks.Task.Run(Sub()
                                                     Threading.Thread.Sleep(1500)
                                                     held.Close()
                                                 End Sub)
            Dim read As New QueryDesigner.ReportPrintSettingsFile(path)
            letGo.Wait()
            Assert.True(read.ConfigSettings.Landscape)
        Finally
            File.Delete(path)
        End Try
    End Sub

    ''' <summary>A run workbook's report file exported into the user's local cache opens again from File, Open Local
    ''' Cache Report (the report's cache folder, beside its CACHE.DB), in a grid window with the rows of the run.</summary>
    <Fact>
    Public Sub LocalCacheReport_OpensTheExportedWorkbookWithItsRows()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Menu(main, "mnuNewGridReport")
            Dim r As GridReportForm = DirectCast(main.ActiveMdiChild, GridReportForm)
            r.ReportDoc.DatasetObject = SalesDataset()
            Dim name As String = "Local" & Guid.NewGuid.ToString("N")
            SaveReport(main, name)
            Menu(main, "mnuReportRun")
            Assert.True(PumpUntil(Function() r.GridView.RowCount = 3, 120))
            Dim rpt As String = Path.Combine(r.ReportDoc.BuildCurrentCacheDatabasePath("admin").Replace("\", "/"), name & ".rpt")
            AnswerFileDialog(rpt)
            Menu(main, "mnuReportExport")
            Assert.True(File.Exists(rpt))
            Dim boxes = AnswerMessageBoxes()

            AnswerNext(Of QueryDesigner.OpenLocalCacheReport)(Sub(dlg)
                                                                  Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(dlg, "FilesTree")
                                                                  Dim folder = tree.Nodes(0).Nodes.Cast(Of DevExpress.XtraTreeList.Nodes.TreeListNode).First(Function(n) CStr(n.GetValue(0)).StartsWith(name))
                                                                  Dim node = folder.Nodes(0)
                                                                  tree.SetFocusedNode(node)
                                                                  Field(Of SimpleButton)(dlg, "btnOpen").PerformClick()
                                                              End Sub)
            boxes = AnswerMessageBoxes()
            Menu(main, "mnuOpenLocalCacheReport")
            Dim opened As GridReportForm = DirectCast(main.ActiveMdiChild, GridReportForm)
            Assert.NotSame(r, opened)
            Assert.True(PumpUntil(Function() opened.GridView.RowCount = 3, 60))
            Assert.Empty(boxes)
            Assert.Equal(name, opened.ReportDoc.ReportName)
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>A workbook's report file kept straight in the user's local cache folder is listed in Open Local Cache
    ''' Report.</summary>
    <Fact>
    Public Sub LocalCacheReport_ListsAWorkbookKeptInTheCacheFolderItself()
        Dim user As String = "Local" & Guid.NewGuid.ToString("N")
        Dim folder As String = New QueryDesigner.Documents.BlueSkyOlapReport().BuildCurrentUserCachePath(user).Replace("\", "/")
        Try
            File.WriteAllText(Path.Combine(folder, "Sales.rpt"), "<x/>")
            Using dlg As New QueryDesigner.OpenLocalCacheReport(user)
                dlg.Show()
                Dim tree = Field(Of DevExpress.XtraTreeList.TreeList)(dlg, "FilesTree")
                Assert.Equal({"Sales.rpt"}, From n As DevExpress.XtraTreeList.Nodes.TreeListNode In tree.Nodes(0).Nodes Select CStr(n.GetValue(0)))
            End Using
        Finally
            Directory.Delete(folder, True)
        End Try
    End Sub

    ''' <summary>The image snapshot (Copy Chart to Clipboard) asks chart, grid or both; the grid is captured and put
    ''' on the clipboard with no error (Mono's clipboard keeps the image object, which the code disposes after, so
    ''' it cannot be read back here).</summary>
    <Fact>
    Public Sub ImageSnapshot_PutsTheGridOnTheClipboard()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Dim r As GridReportForm = DirectCast(RunNewReport(main, "mnuNewGridReport"), GridReportForm)
            Clipboard.Clear()
            Dim asked As Boolean
            AnswerNext(Of QueryDesigner.ImageSnapshotQuestion)(Sub(q)
                                                                   asked = True
                                                                   Field(Of SimpleButton)(q, "btnGrid").PerformClick()
                                                               End Sub)
            Dim boxes = AnswerMessageBoxes()
            Button(r, "btnCopyChartToClipboard").PerformClick()
            Assert.Empty(boxes)
            Assert.True(asked)
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>A query shared from the Excel add-in with a role is recorded for that role, and the role's users are
    ''' told by e-mail (through the service's mail server) when the owner answers Yes.</summary>
    <Fact>
    Public Sub ShareDialog_SharedWithARoleTellsItsUsersByEmail()
        Dim name As String = "Q" & Guid.NewGuid.ToString("N").Substring(0, 8)
        Dim id As Integer = S.AddDocument("DATASET", "/Datasets/" & name & ".XML", name, S.AdminId)
        Dim carol As Integer = CInt(S.Exec("INSERT INTO USERS (USER_NAME, PASSWORD, EMAIL) VALUES (@p0, 'x', @p1); SELECT last_insert_rowid()", "c" & name, "carol@example.com"))
        Dim role As Integer = CInt(S.Exec("INSERT INTO ROLES (ROLE_NAME, OBJECT_ADMINISTRATOR, OBJECT_DESIGNER, OBJECT_USER) VALUES (@p0, 0, 0, 1); SELECT last_insert_rowid()", "r" & name))
        S.Exec("INSERT INTO USER_ROLES VALUES (@p0, @p1)", carol, role)
        Dim messages = Answer(yes:=True)
        Using smtp As New SmtpSink(S.SmtpPort), main As MainForm = Session.SignOn(S)
            Dim addin As New QueryDesigner.BlueSkyOffice.BlueSkyOfficeAddInFramework(S.Url, 60000, "admin", S.Sep)
            Assert.True(addin.Initialize())
            AnswerNext(Of QueryDesigner.ShareObjectForm)(Sub(sf)
                                                             Field(Of RadioGroup)(sf, "rdoUsersRoles").SelectedIndex = 1
                                                             Field(Of ListBox)(sf, "alAvailable").SelectedItem = "r" & name
                                                             Field(Of SimpleButton)(sf, "btnSelectOneR").PerformClick()
                                                             Field(Of SimpleButton)(sf, "btnOK").PerformClick()
                                                         End Sub)
            addin.ShowShareDialog(id)
            addin.Cleanup()
            Assert.Equal({"Would you like to send a notification e-mail to the new user's that you've shared this Bluesky Excel Builder Query with?"}, messages)
            Assert.Contains("r" & name, From r As Data.DataRow In S.Proxy().GetUserRolesSharedWithDataset(id, "c").Tables(0).Rows Select CStr(r("USER_ROLE_NAME")))
            Assert.True(PumpUntil(Function() smtp.Mails.Count > 0, 30))
            Assert.Contains("BlueSky - New Shared Bluesky Excel Builder Query: " & name, smtp.MailTo("carol@example.com"))
        End Using
    End Sub

    ''' <summary>Roles given to a new performance book from its designer's Roles button are kept for the book and shown
    ''' again as its roles when the window opens once more.</summary>
    <Fact>
    Public Sub RoleAssignment_TheBooksRolesFromTheDesignerAreKept()
        Dim name As String = "B" & Guid.NewGuid.ToString("N").Substring(0, 8)
        S.Exec("INSERT INTO ROLES (ROLE_NAME, OBJECT_ADMINISTRATOR, OBJECT_DESIGNER, OBJECT_USER) VALUES (@p0, 0, 0, 1)", "r" & name)
        Dim main As MainForm = SignOn()
        Try
            AnswerNext(Of QueryDesigner.NewPerformanceBook)(Sub(dlg)
                                                                Field(Of TextBox)(dlg, "txtName").Text = name
                                                                Field(Of Button)(dlg, "btnOK").PerformClick()
                                                            End Sub)
            Menu(main, "mnuNewBook")
            Dim d As QueryDesigner.PerformanceBookDesigner = Nothing
            Assert.True(PumpUntil(Function()
                                      d = main.MdiChildren.OfType(Of QueryDesigner.PerformanceBookDesigner).FirstOrDefault
                                      Return d IsNot Nothing
                                  End Function, 30))
            Dim boxes = AnswerMessageBoxes()
            AnswerNext(Of NorteVo.RoleAssignment)(Sub(ra)
                                                      Field(Of ListBox)(ra, "alRoles").SelectedItem = "r" & name
                                                      Field(Of SimpleButton)(ra, "btnSelectOneR").PerformClick()
                                                      Field(Of SimpleButton)(ra, "btnOK").PerformClick()
                                                  End Sub)
            Field(Of ToolStripButton)(d, "btnRoles").PerformClick()
            Dim kept As New List(Of String)
            AnswerNext(Of NorteVo.RoleAssignment)(Sub(ra)
                                                      kept.AddRange(Field(Of ListBox)(ra, "slRoles").Items.Cast(Of String))
                                                      Field(Of SimpleButton)(ra, "btnCancel").PerformClick()
                                                  End Sub)
            Field(Of ToolStripButton)(d, "btnRoles").PerformClick()
            Assert.Empty(boxes)
            Assert.Equal({"r" & name}, kept)
        Finally
            main.Dispose()
        End Try
    End Sub

    ''' <summary>Summary Variation (the pivot grid's cell menu; the grid report has none) adds a data field over the
    ''' focused cell's field that shows each column's change from the one before, under the caption given.</summary>
    <Fact>
    Public Sub PivotReport_SummaryVariationAddsTheChangeFromTheColumnBefore()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Dim r As PivotReportForm = RunSalesPivot(main)
            Dim grd = Field(Of DevExpress.XtraPivotGrid.PivotGridControl)(r, "grd")
            grd.Fields("q1_REGION").Area = DevExpress.XtraPivotGrid.PivotArea.ColumnArea
            grd.Cells.FocusedCell = New Drawing.Point(0, 0)
            Dim boxes = AnswerMessageBoxes()
            AnswerNext(Of QueryDesigner.BlueSkyOlapReportSummaryVariation)(Sub(t)
                                                                                Field(Of Control)(t, "txtHeaderCaption").Text = "Change"
                                                                                Field(Of ComboBoxEdit)(t, "cboCalculationType").SelectedIndex = 1
                                                                                Field(Of SimpleButton)(t, "btnOK").PerformClick()
                                                                            End Sub)
            Field(Of ToolStripMenuItem)(r, "mnuSummaryVariation").PerformClick()
            Assert.Empty(boxes)
            Dim change = grd.Fields.Cast(Of DevExpress.XtraPivotGrid.PivotGridField).Last
            Assert.Equal("Change", change.Caption)
            Assert.Equal(DevExpress.Data.PivotGrid.PivotSummaryDisplayType.AbsoluteVariation, change.SummaryDisplayType)
            Dim changes = Enumerable.Range(0, grd.Cells.ColumnCount).Select(Function(x) grd.Cells.GetCellInfo(x, 0)).Where(Function(c) c.DataField Is change)
            Assert.Equal({"", "-3", "-4"}, changes.Take(3).Select(Function(c) c.DisplayText))
        Finally
            main.Dispose()
        End Try
    End Sub

End Class
