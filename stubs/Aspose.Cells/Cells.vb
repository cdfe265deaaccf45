' Stand-in for Aspose.Cells (no registry serves it): workbooks, sheets, cells and styles with the members the parts
' call, read and written through NPOI. License.SetLicense refuses every licence, as a licence check must here.
Imports System.Data
Imports System.IO
Imports NPOI.SS.UserModel

Namespace Aspose.Cells
    Public Class License
        ''' <summary>Always refuses: no licence file can be checked here, so none is taken as valid.</summary>
        Public Sub SetLicense(licenseName As String)
            If Not File.Exists(licenseName) AndAlso Not File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, licenseName)) Then
                Throw New FileNotFoundException("Cannot find license '" & licenseName & "'.", licenseName)
            End If
            Throw New InvalidOperationException("The license '" & licenseName & "' is not valid.")
        End Sub
    End Class

    Public Class Workbook
        Friend ReadOnly Book As IWorkbook

        ''' <summary>A new workbook holds one empty sheet, "Sheet1".</summary>
        Public Sub New()
            Book = New NPOI.HSSF.UserModel.HSSFWorkbook()
            Book.CreateSheet("Sheet1")
            Worksheets = New WorksheetCollection(Me)
        End Sub

        Public Sub New(fileName As String)
            Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read)
                Book = WorkbookFactory.Create(fs)
            End Using
            Worksheets = New WorksheetCollection(Me)
        End Sub

        Public ReadOnly Property Worksheets As WorksheetCollection

        Public Sub Save(fileName As String)
            Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                Book.Write(fs)
            End Using
        End Sub
    End Class

    Public Class WorksheetCollection
        Private ReadOnly m_Wb As Workbook
        Friend Sub New(wb As Workbook)
            m_Wb = wb
        End Sub

        ''' <summary>The sheet with this name, or Nothing.</summary>
        Default Public ReadOnly Property Item(name As String) As Worksheet
            Get
                Dim i As Integer = m_Wb.Book.GetSheetIndex(name)
                Return If(i < 0, Nothing, New Worksheet(m_Wb, i))
            End Get
        End Property

        Public Function Add(sheetName As String) As Worksheet
            m_Wb.Book.CreateSheet(sheetName)
            Return New Worksheet(m_Wb, m_Wb.Book.NumberOfSheets - 1)
        End Function

        Public Sub RemoveAt(name As String)
            Dim i As Integer = m_Wb.Book.GetSheetIndex(name)
            If i >= 0 Then m_Wb.Book.RemoveSheetAt(i)
        End Sub

        Public WriteOnly Property ActiveSheetIndex As Integer
            Set(value As Integer)
                m_Wb.Book.SetActiveSheet(value)
                m_Wb.Book.SetSelectedTab(value)
            End Set
        End Property
    End Class

    Public Class Worksheet
        Friend ReadOnly Wb As Workbook
        Friend ReadOnly Sheet As ISheet
        Friend Sub New(wb As Workbook, index As Integer)
            Me.Wb = wb
            Sheet = wb.Book.GetSheetAt(index)
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return Wb.Book.GetSheetIndex(Sheet)
            End Get
        End Property

        Public ReadOnly Property Cells As Cells
            Get
                Return New Cells(Me)
            End Get
        End Property

        Public WriteOnly Property Name As String
            Set(value As String)
                Wb.Book.SetSheetName(Index, value)
            End Set
        End Property

        ''' <summary>Widens every column that holds a cell to fit its contents.</summary>
        Public Sub AutoFitColumns()
            For c As Integer = 0 To Cells.MaxColumn
                Sheet.AutoSizeColumn(c)
            Next
        End Sub
    End Class

    Public Class Cells
        Private ReadOnly m_Ws As Worksheet
        Friend Sub New(ws As Worksheet)
            m_Ws = ws
        End Sub

        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
            Get
                Dim r As IRow = If(m_Ws.Sheet.GetRow(row), m_Ws.Sheet.CreateRow(row))
                Return New Cell(m_Ws, If(r.GetCell(column), r.CreateCell(column)))
            End Get
        End Property

        ''' <summary>The highest column index that holds a cell, or -1 on an empty sheet.</summary>
        Public ReadOnly Property MaxDataColumn As Integer
            Get
                Dim max As Integer = -1
                For i As Integer = m_Ws.Sheet.FirstRowNum To m_Ws.Sheet.LastRowNum
                    Dim r As IRow = m_Ws.Sheet.GetRow(i)
                    If r IsNot Nothing AndAlso r.LastCellNum > 0 Then max = Math.Max(max, r.LastCellNum - 1)
                Next
                Return max
            End Get
        End Property

        ''' <summary>The highest column index of any cell, written or styled (a cell exists here once it is read or
        ''' written, and MaxDataColumn counts every one), or -1 on an empty sheet.</summary>
        Public ReadOnly Property MaxColumn As Integer
            Get
                Return MaxDataColumn
            End Get
        End Property

        ''' <summary>Sets the row's height in screen pixels (96 to the inch; the sheet keeps points).</summary>
        Public Sub SetRowHeightPixel(row As Integer, pixels As Integer)
            Dim r As IRow = If(m_Ws.Sheet.GetRow(row), m_Ws.Sheet.CreateRow(row))
            r.HeightInPoints = CSng(pixels * 72.0 / 96.0)
        End Sub

        Public Sub Clear()
            For i As Integer = m_Ws.Sheet.LastRowNum To 0 Step -1
                Dim r As IRow = m_Ws.Sheet.GetRow(i)
                If r IsNot Nothing Then m_Ws.Sheet.RemoveRow(r)
            Next
        End Sub

        ''' <summary>Writes rowNumber rows and columnNumber columns of the table from (firstRow, firstColumn), with the
        ''' column names first when isFieldNameShown; dates take dateFormatString, numbers stay numbers.</summary>
        Public Function ImportDataTable(dataTable As DataTable, isFieldNameShown As Boolean, firstRow As Integer, firstColumn As Integer, rowNumber As Integer, columnNumber As Integer, convertStringToNumber As Boolean, dateFormatString As String) As Integer
            Dim sheet As ISheet = m_Ws.Sheet
            Dim dateStyle As ICellStyle = m_Ws.Wb.Book.CreateCellStyle()
            dateStyle.DataFormat = m_Ws.Wb.Book.CreateDataFormat().GetFormat(dateFormatString)
            Dim r As Integer = firstRow
            Dim cols As Integer = Math.Min(columnNumber, dataTable.Columns.Count)
            If isFieldNameShown Then
                Dim hr As IRow = If(sheet.GetRow(r), sheet.CreateRow(r))
                For c As Integer = 0 To cols - 1
                    hr.CreateCell(firstColumn + c).SetCellValue(dataTable.Columns(c).ColumnName)
                Next
                r += 1
            End If
            For i As Integer = 0 To Math.Min(rowNumber, dataTable.Rows.Count) - 1
                Dim row As IRow = If(sheet.GetRow(r), sheet.CreateRow(r))
                For c As Integer = 0 To cols - 1
                    Dim v As Object = dataTable.Rows(i)(c)
                    Dim cell As ICell = row.CreateCell(firstColumn + c)
                    If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
                    If TypeOf v Is Date Then
                        cell.SetCellValue(CDate(v))
                        cell.CellStyle = dateStyle
                    ElseIf TypeOf v Is Boolean Then
                        cell.SetCellValue(CBool(v))
                    ElseIf TypeOf v Is IConvertible AndAlso IsNumericType(v) Then
                        cell.SetCellValue(Convert.ToDouble(v))
                    ElseIf convertStringToNumber AndAlso IsNumeric(v) Then
                        cell.SetCellValue(CDbl(v))
                    Else
                        cell.SetCellValue(v.ToString())
                    End If
                Next
                r += 1
            Next
            Return r - firstRow
        End Function

        ''' <summary>The whole table from (firstRow, firstColumn); with insertRows the rows already there move down below it.</summary>
        Public Function ImportDataTable(dataTable As DataTable, isFieldNameShown As Boolean, firstRow As Integer, firstColumn As Integer, insertRows As Boolean, convertStringToNumber As Boolean) As Integer
            Dim count As Integer = dataTable.Rows.Count + If(isFieldNameShown, 1, 0)
            If insertRows AndAlso count > 0 AndAlso firstRow <= m_Ws.Sheet.LastRowNum Then m_Ws.Sheet.ShiftRows(firstRow, m_Ws.Sheet.LastRowNum, count)
            Return ImportDataTable(dataTable, isFieldNameShown, firstRow, firstColumn, dataTable.Rows.Count, dataTable.Columns.Count, convertStringToNumber, DefaultDateFormat)
        End Function

        ''' <summary>The whole table from the named cell ("A2" is row 1, column 0).</summary>
        Public Function ImportDataTable(dataTable As DataTable, isFieldNameShown As Boolean, startCell As String) As Integer
            Dim ref As New NPOI.SS.Util.CellReference(startCell)
            Return ImportDataTable(dataTable, isFieldNameShown, ref.Row, ref.Col, False, False)
        End Function

        ''' <summary>Excel's built-in short date, for imports that name no date format.</summary>
        Private Const DefaultDateFormat As String = "m/d/yy"

        Friend Shared Function IsNumericType(v As Object) As Boolean
            Select Case Type.GetTypeCode(v.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                     TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                    Return True
            End Select
            Return False
        End Function
    End Class

    Public Class Cell
        Private ReadOnly m_Ws As Worksheet
        Private ReadOnly m_Cell As ICell
        Friend Sub New(ws As Worksheet, cell As ICell)
            m_Ws = ws
            m_Cell = cell
        End Sub

        ''' <summary>Writes the value as the sheet keeps it: dates, booleans and numbers as such, anything else as text.</summary>
        Public WriteOnly Property Value As Object
            Set(v As Object)
                If v Is Nothing OrElse TypeOf v Is DBNull Then
                    m_Cell.SetBlank()
                ElseIf TypeOf v Is Date Then
                    m_Cell.SetCellValue(CDate(v))
                ElseIf TypeOf v Is Boolean Then
                    m_Cell.SetCellValue(CBool(v))
                ElseIf Cells.IsNumericType(v) Then
                    m_Cell.SetCellValue(Convert.ToDouble(v))
                Else
                    m_Cell.SetCellValue(v.ToString())
                End If
            End Set
        End Property

        Public Function GetStyle() As Style
            Dim f As IFont = m_Cell.CellStyle.GetFont(m_Ws.Wb.Book)
            Return New Style With {.Font = New Font With {.IsBold = f IsNot Nothing AndAlso f.IsBold,
                                                          .Size = If(f Is Nothing, 0, CInt(f.FontHeightInPoints))}}
        End Function

        Public Sub SetStyle(style As Style)
            Dim book As IWorkbook = m_Ws.Wb.Book
            Dim cs As ICellStyle = book.CreateCellStyle()
            cs.CloneStyleFrom(m_Cell.CellStyle)
            Dim f As IFont = book.CreateFont()
            f.IsBold = style.Font.IsBold
            If style.Font.Size > 0 Then f.FontHeightInPoints = style.Font.Size
            cs.SetFont(f)
            m_Cell.CellStyle = cs
        End Sub
    End Class

    Public Class Style
        Public Property Font As New Font
    End Class

    Public Class Font
        Public Property IsBold As Boolean
        ''' <summary>In points.</summary>
        Public Property Size As Integer
    End Class
End Namespace
