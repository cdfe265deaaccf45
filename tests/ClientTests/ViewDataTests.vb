Imports System.IO
Imports Xunit
Imports XDoc.CRDocument
Imports Infragistics.Win.UltraWinGrid

' View Data in 011 against the CR server: the table of a job designed and built from the client, read on the server by
' the design's cache job and paged in CRDataViewer, printed to the preview and exported; before the job has run, the
' viewer shows no rows and its log tells why.
<Collection("server")>
Public Class ViewDataTests
    Private ReadOnly S As ServerProcess

    Public Sub New(ByVal Server As ServerProcess)
        S = Server
    End Sub

    <Fact>
    Public Sub TableTheJobWrote_IsPagedPrintedAndExported()
        Dim name As String = "Rows" & Now.ToString("HHmmssfff")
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
        Try
            Dim doc As CRClient.XFormDoc = p.Design(S.Port, name)
            doc.XDoc.JobType = XDocument.JobTypes.ETL
            Dim fill As RunSQLCRObjectIcon = CType(DesignTests.Drop(doc, "RUNSQL", 60, 60), RunSQLCRObjectIcon)
            fill.ConnectString = "Data Source=" & db
            fill.SQL = "CREATE TABLE parts (id INTEGER, name TEXT); WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 1200) " &
                       "INSERT INTO parts SELECT i, 'part ' || i FROM n"
            Dim parts As DatabaseCRObjectIcon = CType(DesignTests.Drop(doc, "SQLITE", 260, 60), DatabaseCRObjectIcon)  ' dropped last: selected
            parts.ConnectString = fill.ConnectString
            parts.TableName = "parts"
            parts.ColumnLayout.Add(New DrataRa.CRStructure.FileStructure With {.AliasColumnName = "id", .ActualColumnName = "id", .Datatype = "Integer", .ColumnSize = 6})
            parts.ColumnLayout.Add(New DrataRa.CRStructure.FileStructure With {.AliasColumnName = "name", .ActualColumnName = "name", .Datatype = "String", .ColumnSize = 12})
            p.Click("FILE_SAVE")

            p.Click("TB_VIEWDATA")                                         ' before the job has run: no table yet
            Dim v As CRClient.CRDataViewer = p.Main.MdiChildren.OfType(Of CRClient.CRDataViewer).Single
            Assert.True(Program.PumpUntil(Function() Program.Ctl(Of Label)(v, "lblStatus").Text = "Status: Finished", 60))
            Assert.Equal({"Current Record Count: 0", "0"}, {Program.Ctl(Of Label)(v, "lblRecCount").Text, Program.Ctl(Of UltraGrid)(v, "ug").Rows.Count.ToString})
            Program.Ctl(Of Button)(v, "btnLog").PerformClick()
            Assert.Contains(log, Function(m) m.Contains("no such table: parts"))
            v.Close()

            doc.Activate()
            Dim jc As CRClient.JobControlForm = p.Build(name)
            Program.Ctl(Of Button)(jc, "btnPlay").PerformClick()
            Assert.True(Program.PumpUntil(Function() Program.Status(jc, name) = "Finished", 120))
            doc.Activate()                                                 ' back to the design, its table selected
            p.Click("TB_VIEWDATA")
            v = p.Main.MdiChildren.OfType(Of CRClient.CRDataViewer).Single
            Dim ug As UltraGrid = Program.Ctl(Of UltraGrid)(v, "ug")
            Assert.True(Program.PumpUntil(Function() ug.Rows.Count = 500, 120))
            Assert.Equal({1, "part 1      "}, {ug.Rows(0).Cells("ID").Value, ug.Rows(0).Cells("NAME").Value})   ' fixed width, as the cache holds it
            Assert.Equal("Current Record Count: 1200", Program.Ctl(Of Label)(v, "lblRecCount").Text)
            ug.ActiveCell = ug.Rows(499).Cells(0)                         ' a key released on the last row: the next block,
            Program.Raise(ug, "OnKeyUp", New KeyEventArgs(Keys.Down))    ' the last, which takes the remainder too
            Assert.Equal({501, 700}, {ug.Rows(0).Cells("ID").Value, ug.Rows.Count})

            Program.Ctl(Of Button)(v, "btnPrintPreview").PerformClick()
            Assert.True(previewed)
            Program.Ctl(Of Button)(v, "btnExportToExcel").PerformClick()
            Using s As FileStream = File.OpenRead(xls)
                Dim sheet As NPOI.SS.UserModel.ISheet = New NPOI.HSSF.UserModel.HSSFWorkbook(s).GetSheetAt(0)
                Assert.Equal({700, "part 501"}, {sheet.LastRowNum, sheet.GetRow(1).GetCell(1).StringCellValue.TrimEnd})
            End Using
            Assert.Empty(p.Messages.Where(Function(m) Not m.Contains("File exported")))
        Finally
            p.Stop()
        End Try
    End Sub
End Class
