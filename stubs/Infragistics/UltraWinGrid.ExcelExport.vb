' Stand-in for Infragistics.Win.UltraWinGrid.ExcelExport and Infragistics.Documents.Excel (no registry serves
' Infragistics): the grid's Excel exporter writes the grid's shown columns and all its rows (a group row as a line of
' its own, its rows below it) to a workbook through NPOI.
Imports System.ComponentModel
Imports Infragistics.Win.UltraWinGrid

Namespace Infragistics.Documents.Excel
    Public Enum WorkbookFormat
        Excel97To2003
    End Enum
End Namespace

Namespace Infragistics.Win.UltraWinGrid.ExcelExport

    Public Class UltraGridExcelExporter
        Inherits Component

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>Writes the grid to a .xls workbook (an .xlsx one when the name ends in .xlsx).</summary>
        Public Sub Export(grid As UltraGrid, fileName As String)
            If fileName.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase) Then
                Write(grid, fileName, New NPOI.XSSF.UserModel.XSSFWorkbook)
            Else
                Write(grid, fileName, New NPOI.HSSF.UserModel.HSSFWorkbook)
            End If
        End Sub

        Public Sub Export(grid As UltraGrid, fileName As String, format As Infragistics.Documents.Excel.WorkbookFormat)
            Write(grid, fileName, New NPOI.HSSF.UserModel.HSSFWorkbook)
        End Sub

        Private Shared Sub Write(grid As UltraGrid, fileName As String, book As NPOI.SS.UserModel.IWorkbook)
            Dim sheet As NPOI.SS.UserModel.ISheet = book.CreateSheet(If(String.IsNullOrEmpty(grid.Text), "Sheet1", Left31(grid.Text)))
            Dim cols As List(Of UltraGridColumn) = grid.ExportColumns()
            Dim bold As NPOI.SS.UserModel.ICellStyle = book.CreateCellStyle()
            Dim font As NPOI.SS.UserModel.IFont = book.CreateFont()
            font.IsBold = True
            bold.SetFont(font)
            Dim dateStyle As NPOI.SS.UserModel.ICellStyle = book.CreateCellStyle()
            dateStyle.DataFormat = book.CreateDataFormat().GetFormat("yyyy-mm-dd hh:mm:ss")
            Dim header As NPOI.SS.UserModel.IRow = sheet.CreateRow(0)
            For i As Integer = 0 To cols.Count - 1
                Dim cell As NPOI.SS.UserModel.ICell = header.CreateCell(i)
                cell.SetCellValue(cols(i).Header.Caption)
                cell.CellStyle = bold
                sheet.SetColumnWidth(i, Math.Min(255 * 256, Math.Max(8, cols(i).Width \ 7) * 256))
            Next
            Dim n As Integer = 1
            WriteRows(grid.Rows, cols, sheet, n, bold, dateStyle)
            Using fs As New IO.FileStream(fileName, IO.FileMode.Create, IO.FileAccess.Write)
                book.Write(fs)
            End Using
        End Sub

        Private Shared Function Left31(name As String) As String
            For Each ch As Char In "\/?*[]:"
                name = name.Replace(ch, "_"c)
            Next
            Return If(name.Length > 31, name.Substring(0, 31), name)
        End Function

        Private Shared Sub WriteRows(rows As RowsCollection, cols As List(Of UltraGridColumn), sheet As NPOI.SS.UserModel.ISheet, ByRef n As Integer,
                                     bold As NPOI.SS.UserModel.ICellStyle, dateStyle As NPOI.SS.UserModel.ICellStyle)
            For Each r As UltraGridRow In rows.Items
                Dim line As NPOI.SS.UserModel.IRow = sheet.CreateRow(n)
                n += 1
                Dim g As UltraGridGroupByRow = TryCast(r, UltraGridGroupByRow)
                If g IsNot Nothing Then
                    Dim cell As NPOI.SS.UserModel.ICell = line.CreateCell(0)
                    cell.SetCellValue(g.Description)
                    cell.CellStyle = bold
                    WriteRows(g.Rows, cols, sheet, n, bold, dateStyle)
                    Continue For
                End If
                For i As Integer = 0 To cols.Count - 1
                    Dim v As Object = r.Cells(cols(i).Index).Value
                    If v Is Nothing OrElse IsDBNull(v) OrElse TypeOf v Is Drawing.Image Then Continue For
                    Dim cell As NPOI.SS.UserModel.ICell = line.CreateCell(i)
                    Select Case Type.GetTypeCode(v.GetType())
                        Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                             TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                            cell.SetCellValue(Convert.ToDouble(v))
                        Case TypeCode.Boolean
                            cell.SetCellValue(CBool(v))
                        Case TypeCode.DateTime
                            cell.SetCellValue(CDate(v))
                            cell.CellStyle = dateStyle
                        Case Else
                            cell.SetCellValue(r.Cells(cols(i).Index).Text)
                    End Select
                Next
            Next
        End Sub
    End Class

End Namespace
