Imports System.IO
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports Xunit

''' <summary>Export grid data, opened as 039's report screens open it: the grid handed in, a type and a file picked, OK.</summary>
Public Class ExportGridDataTests

    ''' <summary>Runs the wizard on a two-row grid (a value with a comma in it) with the export type and file given.</summary>
    Private Shared Function Export(ByVal typeIndex As Integer, ByVal file As String, Optional ByVal delimiter As String = "") As BrasaZa.ExportGridDataWizard
        Dim dt As New DataTable
        dt.Columns.Add("REGION", GetType(String))
        dt.Columns.Add("SALES", GetType(Double))
        dt.Rows.Add("North, East", 1200.5)
        dt.Rows.Add("South", 80)
        Dim host As New Form
        Dim grd As New GridControl With {.Dock = DockStyle.Fill, .MainView = New Views.Grid.GridView}
        host.Controls.Add(grd)
        host.Show()
        grd.DataSource = dt
        Application.DoEvents()

        Dim wiz As New BrasaZa.ExportGridDataWizard With {.Grid = grd, .StartingTypeIndex = typeIndex}
        wiz.Show()
        Application.DoEvents()
        Field(Of TextBox)(wiz, "txtFilename").Text = file
        If delimiter <> "" Then Field(Of ComboBoxEdit)(wiz, "cboDelimiters").Text = delimiter
        Field(Of SimpleButton)(wiz, "btnOK").PerformClick()
        Application.DoEvents()
        host.Close()
        Return wiz
    End Function

    Private Shared Function TempName(ByVal ext As String) As String
        Return Path.Combine(Path.GetTempPath(), "BrasaZaTests_" & Guid.NewGuid.ToString("N") & ext)
    End Function

    <Fact>
    Public Sub WritesTheRowsAsCSVAndQuotesAValueHoldingTheComma()
        Dim messages = AnswerMessageBoxes()
        Dim file As String = TempName(".txt")
        Dim wiz = Export(1, file, "Comma (CSV)")
        ' Picking the comma renames the file to .csv.
        Dim csv As String = Path.ChangeExtension(file, ".csv")
        Assert.True(wiz.Status, String.Join("; ", messages))
        Assert.Equal(New String() {"REGION,SALES", """North, East"",1200.5", "South,80"}, IO.File.ReadAllLines(csv))
        Assert.Contains(messages, Function(m) m.StartsWith("File created!"))
    End Sub

    <Fact>
    Public Sub AnExcelNameWithoutExtensionGetsXLSXAndAWorkbookWithTheRows()
        Dim messages = AnswerMessageBoxes()
        Dim file As String = TempName("")
        Dim wiz = Export(0, file)
        Assert.True(wiz.Status, String.Join("; ", messages))
        Using fs As New FileStream(file & ".XLSX", FileMode.Open, FileAccess.Read)
            Dim sheet = New NPOI.XSSF.UserModel.XSSFWorkbook(fs).GetSheetAt(0)
            Assert.Equal("REGION", sheet.GetRow(0).GetCell(0).StringCellValue)
            Assert.Equal("North, East", sheet.GetRow(1).GetCell(0).StringCellValue)
            Assert.Equal(80, sheet.GetRow(2).GetCell(1).NumericCellValue)
        End Using
    End Sub
End Class
