Imports System.Drawing
Imports System.IO
Imports Xunit
Imports XDoc.CRDocument
Imports Infragistics.Win.UltraWinGrid

' An ETL job designed in 011 through its windows alone against the CR server: a Run SQL step makes and fills a SQLite
' source table and an empty target; each table step gets its columns by a double-click (the column layout window, from
' the table on the server); a join reads the source and writes the target, its columns mapped from the source's fields
' (the key in 028's join dialog, one column by code); built and run, the target's rows (its name a TEXT column, of no
' declared length) are paged by View Data, printed to the preview and exported. Before the job has run, the viewer shows
' no rows and its log tells why; with Admin's option off, a double-click opens the property form.
<Collection("server")>
Public Class ViewDataTests
    Private ReadOnly S As ServerProcess

    Public Sub New(ByVal Server As ServerProcess)
        S = Server
    End Sub

    ''' <summary>The screen point of a cell of a grid of 028's CRJoin (its row of this column name, column key).</summary>
    Private Shared Function CellAt(ByVal ug As UltraGrid, ByVal column As String, ByVal key As String, ByRef bounds As Rectangle) As Point
        Dim row As Integer = Enumerable.Range(0, ug.Rows.Count).First(Function(i) CStr(ug.Rows(i).Cells("COLUMN").Value) = column)
        bounds = CType(ug, DataGridView).GetCellDisplayRectangle(CType(ug, DataGridView).Columns(key).Index, row, False)
        Return ug.PointToScreen(New Point(bounds.X + 5, bounds.Y + bounds.Height \ 2))
    End Function

    ''' <summary>The first value of a query on the SQLite file db; -1 while the job holds it.</summary>
    Private Shared Function Scalar(ByVal db As String, ByVal sql As String) As Long
        Try
            Using cn As New System.Data.SQLite.SQLiteConnection("Data Source=" & db), cmd As New System.Data.SQLite.SQLiteCommand(sql, cn)
                cn.Open()
                Return CLng(cmd.ExecuteScalar())
            End Using
        Catch ex As System.Data.SQLite.SQLiteException
            Return -1
        End Try
    End Function

    <Fact>
    Public Sub DesignedEtlJob_WritesTheMappedRows_WhichViewDataPages()
        Dim name As String = "Etl" & Now.ToString("HHmmssfff")
        Dim db As String = Path.Combine(Path.GetTempPath(), name & ".db")
        Dim xls As String = Path.Combine(Path.GetTempPath(), name & ".xls")
        Dim p As New Program
        Dim previewed As Boolean
        Dim log As New List(Of String)
        p.Answer("GroupedLogViewer", Function(f) Program.Ctl(Of DataGridView)(f, "LogList").RowCount > 0,
                 Sub(f)
                     log.AddRange(Program.Ctl(Of DataGridView)(f, "LogList").Rows.Cast(Of DataGridViewRow).SelectMany(Function(r) r.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value))))
                     f.Close()
                 End Sub)
        p.Answer("PrintPreviewDialog", Sub(f)
                                           previewed = True
                                           f.Close()
                                       End Sub)
        p.Answer("DialogForm", Sub(f) Program.SaveFileAs(f, xls))
        Dim layout As Action(Of Form) = Nothing                        ' what is done in the column layout window
        p.Answer("ColumnLayoutWindow", Sub(f) layout(f))
        p.Answer("JoinTables", Sub(f)                                   ' the source's id dropped from the tree onto the key
                                   Dim tree As TreeView = Program.Ctl(Of TreeView)(f, "TreeColumns")
                                   Assert.Equal({"P.id", "P.name", "P.qty"}, tree.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
                                   Dim ug As UltraGrid = Program.Ctl(Of UltraGrid)(f, "ug"), cell As Rectangle
                                   Dim data As New DataObject
                                   data.SetData(DataFormats.CommaSeparatedValue, True, New MemoryStream(System.Text.Encoding.UTF8.GetBytes(tree.Nodes(0).Nodes(0).Text)))
                                   Dim at As Point = CellAt(ug, "S.id", "CODE", cell)
                                   Program.Raise(ug, "OnDragDrop", New DragEventArgs(data, 0, at.X, at.Y, DragDropEffects.All, DragDropEffects.Copy))
                                   Program.FindButton(f, "OK").PerformClick()
                               End Sub)
        p.Answer("CodeWindow", Sub(f)
                                   CType(f, CodeWindow).CodeText = "Return P.qty * 2"
                                   Program.FindButton(f, "OK").PerformClick()
                               End Sub)
        Dim import As Action(Of Form) = Sub(f) Program.FindButton(f, "Import Columns").PerformClick()
        Try
            Dim doc As CRClient.XFormDoc = p.NewDesign(S.Port, name)
            Dim fill As CRObjectIcon = DesignTests.Drop(doc, "RUNSQL", 60, 60)
            DesignTests.Type(doc, fill, "ConnectString", "Data Source=" & db)
            ' the file in WAL mode: the join writes the target while it reads the source
            DesignTests.Type(doc, fill, "SQL", "PRAGMA journal_mode=WAL; DROP TABLE IF EXISTS parts; DROP TABLE IF EXISTS stock; " &
                             "CREATE TABLE parts (id INTEGER PRIMARY KEY, name VARCHAR(12), qty INTEGER); " &
                             "WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 1200) INSERT INTO parts SELECT i, 'part ' || i || CASE i WHEN 1200 THEN ' ' || replace(hex(zeroblob(150)), '0', 'x') ELSE '' END, i % 7 FROM n; " &
                             "CREATE TABLE stock (id INTEGER PRIMARY KEY, name TEXT, qty INTEGER)")
            Dim parts As DatabaseCRObjectIcon = CType(DesignTests.Drop(doc, "SQLITE", 60, 200), DatabaseCRObjectIcon)
            Dim stock As DatabaseCRObjectIcon = CType(DesignTests.Drop(doc, "SQLITE", 460, 200), DatabaseCRObjectIcon)
            For Each t As DatabaseCRObjectIcon In {parts, stock}
                DesignTests.Type(doc, t, "Alias", If(t Is parts, "P", "S"))
                DesignTests.Type(doc, t, "ConnectString", "Data Source=" & db)
                DesignTests.Type(doc, t, "TableName", If(t Is parts, "parts", "stock"))
            Next

            ' a slip: the columns asked for before the job has made the table; the server's error is shown, nothing changes
            layout = Sub(f)
                         import(f)
                         f.Close()
                     End Sub
            Program.Raise(DesignTests.Picture(doc, parts), "OnDoubleClick", EventArgs.Empty)
            Assert.Contains(p.Messages, Function(m) m.Contains("ProcessImportDBTable"))
            Assert.Equal(0, parts.ColumnLayout.Count)
            p.Messages.Clear()

            p.Click("TB_VIEWDATA")                                         ' before the job has run: no table yet
            Dim v As CRClient.CRDataViewer = p.Main.MdiChildren.OfType(Of CRClient.CRDataViewer).Single
            Assert.True(Program.PumpUntil(Function() Program.Ctl(Of Label)(v, "lblStatus").Text = "Status: Finished", 60))
            Assert.Equal({"Current Record Count: 0", "0"}, {Program.Ctl(Of Label)(v, "lblRecCount").Text, Program.Ctl(Of UltraGrid)(v, "ug").Rows.Count.ToString})
            Program.Ctl(Of Button)(v, "btnLog").PerformClick()
            Assert.Contains(log, Function(m) m.Contains("no such table: parts"))
            v.Close()

            doc.Activate()
            Dim jc As CRClient.JobControlForm = p.Build(name)               ' the Run SQL step makes the tables
            Program.Ctl(Of Button)(jc, "btnPlay").PerformClick()
            Assert.True(Program.PumpUntil(Function() Program.Status(jc, name) = "Finished", 120))

            doc.Activate()
            layout = Sub(f)
                         import(f)
                         Program.FindButton(f, "OK").PerformClick()
                     End Sub
            Program.Raise(DesignTests.Picture(doc, parts), "OnDoubleClick", EventArgs.Empty)
            Assert.Equal({"id", "name", "qty"}, parts.ColumnLayout.Cast(Of DrataRa.CRStructure.FileStructure).Select(Function(c) c.ActualColumnName).ToArray)
            Dim join As CRObjectIcon = DesignTests.Drop(doc, "XFORM", 260, 200)
            DesignTests.Connect(p, doc, parts, join)
            DesignTests.Connect(p, doc, join, stock)
            layout = Sub(f)
                         import(f)
                         Dim ug As UltraGrid = Program.Ctl(Of UltraGrid)(f, "ug"), cell As Rectangle
                         Program.Raise(Program.Ctl(Of Label)(f, "btnJoin"), "OnClick", EventArgs.Empty)   ' the join icon
                         Dim at As Point = ug.PointToClient(CellAt(ug, "S.qty", "CODE", cell))
                         Program.Raise(ug, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, at.X, at.Y, 0))
                         Program.Raise(ug, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, at.X, at.Y, 0))
                         Program.Raise(ug, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, cell.Right - 3, cell.Y + 3, 0))   ' its "..."
                         Program.FindButton(f, "OK").PerformClick()
                     End Sub
            Program.Raise(DesignTests.Picture(doc, stock), "OnDoubleClick", EventArgs.Empty)
            Assert.Equal({"Return P.id", "", "Return P.qty * 2"}, stock.ColumnLayout.Cast(Of DrataRa.CRStructure.FileStructure).Select(Function(c) c.Code).ToArray)
            Assert.Equal(Integer.MaxValue, stock.ColumnLayout.Cast(Of DrataRa.CRStructure.FileStructure).ElementAt(1).ColumnSize)   ' TEXT: no declared length

            doc.Activate()
            jc = p.Build(name)                                             ' saved (changed) and built again
            Program.Ctl(Of Button)(jc, "btnPlay").PerformClick()
            Assert.True(Program.PumpUntil(Function() Scalar(db, "SELECT COUNT(*) FROM stock") = 1200 AndAlso Program.Status(jc, name) = "Finished", 120))
            Assert.Equal(1200, Scalar(db, "SELECT COUNT(*) FROM stock s JOIN parts p ON p.id = s.id AND p.name = s.name AND s.qty = 2 * p.qty"))
            doc.Activate()
            Program.Raise(DesignTests.Picture(doc, stock), "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0))
            p.Click("TB_VIEWDATA")
            v = p.Main.MdiChildren.OfType(Of CRClient.CRDataViewer).Single
            Dim ug2 As UltraGrid = Program.Ctl(Of UltraGrid)(v, "ug")
            Assert.True(Program.PumpUntil(Function() ug2.Rows.Count = 500, 120))
            Assert.Equal({"1", "part 1", "2"}, {"ID", "NAME", "QTY"}.Select(Function(c) CStr(ug2.Rows(0).Cells(c).Value).Trim).ToArray)
            Assert.Equal("Current Record Count: 1200", Program.Ctl(Of Label)(v, "lblRecCount").Text)
            ug2.ActiveCell = ug2.Rows(499).Cells(0)                        ' a key released on the last row: the next block,
            Program.Raise(ug2, "OnKeyUp", New KeyEventArgs(Keys.Down))   ' the last, which takes the remainder too
            Assert.Equal({"501", "part 501", "8", "700"}, {CStr(ug2.Rows(0).Cells("ID").Value).Trim, CStr(ug2.Rows(0).Cells("NAME").Value).Trim,
                                                         CStr(ug2.Rows(0).Cells("QTY").Value).Trim, ug2.Rows.Count.ToString})
            Assert.Equal("part 1200 " & New String("x"c, 300), CStr(ug2.Rows(699).Cells("NAME").Value).Trim)   ' a TEXT value in full

            Program.Ctl(Of Button)(v, "btnPrintPreview").PerformClick()
            Assert.True(previewed)
            Program.Ctl(Of Button)(v, "btnExportToExcel").PerformClick()
            Using s As FileStream = File.OpenRead(xls)
                Dim sheet As NPOI.SS.UserModel.ISheet = New NPOI.HSSF.UserModel.HSSFWorkbook(s).GetSheetAt(0)
                Assert.Equal({700, "part 501"}, {sheet.LastRowNum, sheet.GetRow(1).GetCell(1).StringCellValue.TrimEnd})
            End Using
            Assert.Empty(p.Messages.Where(Function(m) Not m.Contains("File exported")))
            Program.Ctl(Of NumericUpDown)(v, "txtFrom").Value = 101                ' a range typed and refreshed: paging goes on
            Program.Ctl(Of NumericUpDown)(v, "txtTo").Value = 600                  ' from it
            Program.Ctl(Of Button)(v, "btnRefresh").PerformClick()
            Assert.Equal({"101", "500"}, {CStr(ug2.Rows(0).Cells("ID").Value).Trim, ug2.Rows.Count.ToString})
            ug2.ActiveCell = ug2.Rows(499).Cells(0)
            Program.Raise(ug2, "OnKeyUp", New KeyEventArgs(Keys.Down))
            Assert.Equal({"601", "600", "601"}, {CStr(ug2.Rows(0).Cells("ID").Value).Trim, ug2.Rows.Count.ToString, Program.Ctl(Of NumericUpDown)(v, "txtFrom").Value.ToString})
            v.Close()

            ' Admin's option off: a double-click opens the step's property form
            p.Click("VIEW_ADMINISTER")
            Dim rdo As DevExpress.XtraEditors.RadioGroup = Program.Ctl(Of DevExpress.XtraEditors.RadioGroup)(p.Main.MdiChildren.OfType(Of CRClient.Admin).Single, "rdoObjectDoubleClick")
            rdo.SelectedIndex = 1
            Try
                doc.Activate()
                layout = Sub(f) Throw New Exception("the column layout window opened")
                Program.Raise(DesignTests.Picture(doc, stock), "OnDoubleClick", EventArgs.Empty)
                Assert.Same(stock, Application.OpenForms.OfType(Of PropertyForm).Single(Function(f) f.Visible).SelectedObject)
            Finally
                rdo.SelectedIndex = 0
            End Try
            Assert.Empty(p.Messages.Where(Function(m) Not m.Contains("File exported")))
        Finally
            p.Stop()
        End Try
    End Sub
End Class
