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

    ''' <summary>A calculated column made in the functions dialog shows its value on each row; the workbook's
    ''' description given in Workbook Properties is saved with it.</summary>
    <Fact>
    Public Sub GridReport_CalculatedColumnAndProperties()
        StartJobServer()
        Dim main As MainForm = SignOn()
        Try
            Dim r As GridReportForm = DirectCast(RunNewReport(main, "mnuNewGridReport"), GridReportForm)
            Dim boxes = AnswerMessageBoxes()
            AnswerNext(Of QueryDesigner.CalculatedColumnsMain)(Sub(c)
                                                                    AnswerNext(Of NorteVo.GetNameForm)(Sub(n)
                                                                                                                 AnswerNext(Of QueryDesigner.PivotGridFunctionBuilder)(Sub(b)
                                                                                                                                                                          Field(Of MemoEdit)(b, "txtCode").Text = "<q1_QTY> * 2"
                                                                                                                                                                          Field(Of SimpleButton)(b, "btnOK").PerformClick()
                                                                                                                                                                      End Sub)
                                                                                                                 Field(Of TextBox)(n, "txtName").Text = "Double"
                                                                                                                 Field(Of Button)(n, "btnOK").PerformClick()
                                                                                                             End Sub)
                                                                    Field(Of SimpleButton)(c, "btnNew").PerformClick()
                                                                    Field(Of SimpleButton)(c, "btnClose").PerformClick()
                                                                End Sub)
            Button(r, "btnFunctions").PerformClick()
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

End Class
