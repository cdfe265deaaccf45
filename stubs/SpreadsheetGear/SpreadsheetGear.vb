' Stand-in for SpreadsheetGear (no registry serves it): workbooks opened through NPOI, and a WorkbookView control
' (a read-only grid) that shows the active worksheet's cells as they are formatted.
Imports System.IO
Imports System.Windows.Forms
Imports NPOI.SS.UserModel

Namespace SpreadsheetGear
    Public Enum SheetVisibility
        Visible
        Hidden
        VeryHidden
    End Enum

    Public Class Factory
        Public Shared Function GetWorkbook(fileName As String) As IWorkbook
            Using fs As New FileStream(fileName, FileMode.Open, FileAccess.Read, FileShare.Read)
                Return New Workbook(WorkbookFactory.Create(fs), fileName)
            End Using
        End Function

        Public Shared Function GetWorkbookSet() As IWorkbookSet
            Return New WorkbookSet
        End Function
    End Class

    ''' <summary>Workbooks opened together; Calculate recalculates the formulas of them all.</summary>
    Public Interface IWorkbookSet
        ReadOnly Property Workbooks As IWorkbooks
        Property NeverRecalc As Boolean
        Sub Calculate()
    End Interface

    Public Interface IWorkbooks
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As IWorkbook
        Default ReadOnly Property Item(name As String) As IWorkbook
        Function Open(fileName As String) As IWorkbook
        Sub Close()
    End Interface

    Public Interface IWorkbook
        ReadOnly Property Worksheets As IWorksheets
        Sub Save()
    End Interface

    Public Interface IWorksheets
        Inherits IEnumerable
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As IWorksheet
        Default ReadOnly Property Item(name As String) As IWorksheet
    End Interface

    Public Interface IWorksheet
        ReadOnly Property Name As String
        ReadOnly Property Index As Integer
        Property Visible As SheetVisibility
        ReadOnly Property WindowInfo As IWorksheetWindowInfo
        ReadOnly Property Cells As IRange
    End Interface

    ''' <summary>A block of cells on a sheet; its default member gives the block at an address such as "B3" or "B3:D7".</summary>
    Public Interface IRange
        Default ReadOnly Property Item(address As String) As IRange
        ReadOnly Property Address As String
        WriteOnly Property Value As Object
        Sub [Select]()
    End Interface

    Friend Class WorkbookSet
        Implements IWorkbookSet, IWorkbooks, IDisposable
        Private ReadOnly m_Books As New List(Of Workbook)

        Public ReadOnly Property Workbooks As IWorkbooks Implements IWorkbookSet.Workbooks
            Get
                Return Me
            End Get
        End Property

        Public Property NeverRecalc As Boolean Implements IWorkbookSet.NeverRecalc

        Public Sub Calculate() Implements IWorkbookSet.Calculate
            For Each wb As Workbook In m_Books
                wb.Book.GetCreationHelper().CreateFormulaEvaluator().EvaluateAll()
            Next
        End Sub

        Public ReadOnly Property Count As Integer Implements IWorkbooks.Count
            Get
                Return m_Books.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As IWorkbook Implements IWorkbooks.Item
            Get
                Return m_Books(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As IWorkbook Implements IWorkbooks.Item
            Get
                Return m_Books.Find(Function(b) String.Equals(b.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Function Open(fileName As String) As IWorkbook Implements IWorkbooks.Open
            Dim wb As Workbook = DirectCast(Factory.GetWorkbook(fileName), Workbook)
            m_Books.Add(wb)
            Return wb
        End Function

        Public Sub Close() Implements IWorkbooks.Close
            For Each wb As Workbook In m_Books
                wb.Book.Close()
            Next
            m_Books.Clear()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Interface IWorksheetWindowInfo
        Property DisplayHeadings As Boolean
    End Interface

    Friend Class Workbook
        Implements IWorkbook, IWorksheets
        Friend ReadOnly Book As NPOI.SS.UserModel.IWorkbook
        Private ReadOnly m_Sheets As New List(Of Worksheet)
        Private ReadOnly m_FileName As String

        Friend Sub New(book As NPOI.SS.UserModel.IWorkbook, fileName As String)
            Me.Book = book
            m_FileName = fileName
            For i As Integer = 0 To book.NumberOfSheets - 1
                m_Sheets.Add(New Worksheet(Me, i))
            Next
        End Sub

        Public ReadOnly Property Worksheets As IWorksheets Implements IWorkbook.Worksheets
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Count As Integer Implements IWorksheets.Count
            Get
                Return m_Sheets.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As IWorksheet Implements IWorksheets.Item
            Get
                Return m_Sheets(index)
            End Get
        End Property

        ''' <summary>The sheet of that name in any case, or Nothing.</summary>
        Default Public ReadOnly Property Item(name As String) As IWorksheet Implements IWorksheets.Item
            Get
                Return m_Sheets.Find(Function(ws) String.Equals(ws.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        ''' <summary>The file name, without its folder.</summary>
        Friend ReadOnly Property Name As String
            Get
                Return Path.GetFileName(m_FileName)
            End Get
        End Property

        ''' <summary>Writes the workbook back to the file it was opened from.</summary>
        Public Sub Save() Implements IWorkbook.Save
            Using fs As New FileStream(m_FileName, FileMode.Create, FileAccess.Write)
                Book.Write(fs)
            End Using
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Sheets.GetEnumerator()
        End Function
    End Class

    Friend Class Worksheet
        Implements IWorksheet, IWorksheetWindowInfo
        Friend ReadOnly Wb As Workbook
        Friend ReadOnly Sheet As ISheet
        Private m_Index As Integer

        Friend Sub New(wb As Workbook, index As Integer)
            Me.Wb = wb
            m_Index = index
            Sheet = wb.Book.GetSheetAt(index)
        End Sub

        Public ReadOnly Property Name As String Implements IWorksheet.Name
            Get
                Return Sheet.SheetName
            End Get
        End Property

        Public ReadOnly Property Index As Integer Implements IWorksheet.Index
            Get
                Return m_Index
            End Get
        End Property

        Public Property Visible As SheetVisibility Implements IWorksheet.Visible
            Get
                If Wb.Book.IsSheetVeryHidden(m_Index) Then Return SheetVisibility.VeryHidden
                Return If(Wb.Book.IsSheetHidden(m_Index), SheetVisibility.Hidden, SheetVisibility.Visible)
            End Get
            Set(value As SheetVisibility)
                Wb.Book.SetSheetHidden(m_Index, CType(CInt(value), SheetState))
            End Set
        End Property

        Public ReadOnly Property WindowInfo As IWorksheetWindowInfo Implements IWorksheet.WindowInfo
            Get
                Return Me
            End Get
        End Property

        Public Property DisplayHeadings As Boolean Implements IWorksheetWindowInfo.DisplayHeadings
            Get
                Return Sheet.DisplayRowColHeadings
            End Get
            Set(value As Boolean)
                Sheet.DisplayRowColHeadings = value
            End Set
        End Property

        Public ReadOnly Property Cells As IRange Implements IWorksheet.Cells
            Get
                Return New Range(Me, New NPOI.SS.Util.CellRangeAddress(0, 65535, 0, 255))
            End Get
        End Property

        ''' <summary>Raised when a range of this sheet is selected; the view that shows the sheet follows it.</summary>
        Friend Event RangeSelected(area As NPOI.SS.Util.CellRangeAddress)
        Friend Sub SelectRange(area As NPOI.SS.Util.CellRangeAddress)
            RaiseEvent RangeSelected(area)
        End Sub
    End Class

    Friend Class Range
        Implements IRange
        Private ReadOnly m_Sheet As Worksheet
        Friend ReadOnly Area As NPOI.SS.Util.CellRangeAddress

        Friend Sub New(sheet As Worksheet, area As NPOI.SS.Util.CellRangeAddress)
            m_Sheet = sheet
            Me.Area = area
        End Sub

        Default Public ReadOnly Property Item(address As String) As IRange Implements IRange.Item
            Get
                Dim a As NPOI.SS.Util.CellRangeAddress = NPOI.SS.Util.CellRangeAddress.ValueOf(address.Replace("$", ""))
                Return New Range(m_Sheet, New NPOI.SS.Util.CellRangeAddress(Area.FirstRow + a.FirstRow, Area.FirstRow + a.LastRow, Area.FirstColumn + a.FirstColumn, Area.FirstColumn + a.LastColumn))
            End Get
        End Property

        ''' <summary>The absolute address, e.g. "$B$3:$D$7", or "$B$3" for one cell.</summary>
        Public ReadOnly Property Address As String Implements IRange.Address
            Get
                Dim first As New NPOI.SS.Util.CellReference(Area.FirstRow, Area.FirstColumn, True, True)
                If Area.FirstRow = Area.LastRow AndAlso Area.FirstColumn = Area.LastColumn Then Return first.FormatAsString()
                Return first.FormatAsString() & ":" & New NPOI.SS.Util.CellReference(Area.LastRow, Area.LastColumn, True, True).FormatAsString()
            End Get
        End Property

        ''' <summary>Writes every cell of the range (numbers, dates and texts).</summary>
        Public WriteOnly Property Value As Object Implements IRange.Value
            Set(value As Object)
                For r As Integer = Area.FirstRow To Area.LastRow
                    Dim row As IRow = If(m_Sheet.Sheet.GetRow(r), m_Sheet.Sheet.CreateRow(r))
                    For c As Integer = Area.FirstColumn To Area.LastColumn
                        Dim cell As ICell = If(row.GetCell(c), row.CreateCell(c))
                        If value Is Nothing Then
                            cell.SetBlank()
                        ElseIf TypeOf value Is Date Then
                            cell.SetCellValue(CDate(value))
                            If Not DateUtil.IsCellDateFormatted(cell) Then
                                Dim st As ICellStyle = m_Sheet.Wb.Book.CreateCellStyle()
                                st.CloneStyleFrom(cell.CellStyle)
                                st.DataFormat = m_Sheet.Wb.Book.CreateDataFormat().GetFormat("m/d/yyyy")
                                cell.CellStyle = st
                            End If
                        ElseIf TypeOf value Is Boolean Then
                            cell.SetCellValue(CBool(value))
                        ElseIf TypeOf value Is String Then
                            cell.SetCellValue(CStr(value))
                        Else
                            cell.SetCellValue(Convert.ToDouble(value))
                        End If
                    Next
                Next
            End Set
        End Property

        Public Sub [Select]() Implements IRange.Select
            m_Sheet.SelectRange(Area)
        End Sub
    End Class
End Namespace

Namespace SpreadsheetGear.Shapes
    ''' <summary>A drawing object on a sheet (the stand-in's view shows cells only, so none is ever selected).</summary>
    Public Interface IShape
        ReadOnly Property Name As String
        ReadOnly Property HasChart As Boolean
    End Interface

    Public Interface IShapeRange
        Inherits IEnumerable
        ReadOnly Property Count As Integer
    End Interface

    Friend Class ShapeRange
        Inherits List(Of IShape)
        Implements IShapeRange
        Public Shadows ReadOnly Property Count As Integer Implements IShapeRange.Count
            Get
                Return MyBase.Count
            End Get
        End Property
        Public Shadows Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return MyBase.GetEnumerator()
        End Function
    End Class
End Namespace

Namespace SpreadsheetGear.Windows.Forms
    Public Class RangeSelectionChangedEventArgs
        Inherits EventArgs
    End Class

    Public Class ShapeSelectionChangedEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub RangeSelectionChangedEventHandler(sender As Object, e As RangeSelectionChangedEventArgs)
    Public Delegate Sub ShapeSelectionChangedEventHandler(sender As Object, e As ShapeSelectionChangedEventArgs)

    ''' <summary>Shows the active worksheet of a workbook, read-only, with the cell texts as Excel formats them; the
    ''' cells the user selects are its RangeSelection.</summary>
    Public Class WorkbookView
        Inherits DataGridView
        Private m_Active As IWorksheet
        Private m_Workbook As IWorkbook
        Private ReadOnly m_Lock As New Object
        Public Event RangeSelectionChanged As RangeSelectionChangedEventHandler
        Public Event ShapeSelectionChanged As ShapeSelectionChangedEventHandler

        Public Sub New()
            Me.ReadOnly = True
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            SelectionMode = DataGridViewSelectionMode.CellSelect
            BackgroundColor = System.Drawing.SystemColors.Window
        End Sub

        Public Sub New(workbook As IWorkbook)
            Me.New()
            m_Workbook = workbook
            If workbook.Worksheets.Count > 0 Then ActiveWorksheet = workbook.Worksheets(0)
        End Sub

        Public Property ActiveWorkbook As IWorkbook
            Get
                Return m_Workbook
            End Get
            Set(value As IWorkbook)
                m_Workbook = value
            End Set
        End Property

        ''' <summary>The designer's saved state of the workbook set; the stand-in keeps it only.</summary>
        Public Property WorkbookSetState As String

        ''' <summary>The selected cells of the active sheet as one block (the current cell when none is selected).</summary>
        Public ReadOnly Property RangeSelection As IRange
            Get
                Dim ws As Worksheet = TryCast(m_Active, Worksheet)
                If ws Is Nothing Then Return Nothing
                Dim r1 As Integer = Integer.MaxValue, c1 As Integer = Integer.MaxValue, r2 As Integer = -1, c2 As Integer = -1
                For Each cell As DataGridViewCell In SelectedCells
                    r1 = Math.Min(r1, cell.RowIndex) : r2 = Math.Max(r2, cell.RowIndex)
                    c1 = Math.Min(c1, cell.ColumnIndex) : c2 = Math.Max(c2, cell.ColumnIndex)
                Next
                If r2 < 0 Then
                    r1 = If(CurrentCell Is Nothing, 0, CurrentCell.RowIndex) : r2 = r1
                    c1 = If(CurrentCell Is Nothing, 0, CurrentCell.ColumnIndex) : c2 = c1
                End If
                Return New Range(ws, New NPOI.SS.Util.CellRangeAddress(r1, r2, c1, c2))
            End Get
        End Property

        Public ReadOnly Property ShapeSelection As Shapes.IShapeRange
            Get
                Return New Shapes.ShapeRange
            End Get
        End Property

        Protected Overrides Sub OnSelectionChanged(e As EventArgs)
            MyBase.OnSelectionChanged(e)
            If m_Active IsNot Nothing Then RaiseEvent RangeSelectionChanged(Me, New RangeSelectionChangedEventArgs)
        End Sub

        Private Sub Sheet_RangeSelected(area As NPOI.SS.Util.CellRangeAddress)
            ClearSelection()
            For r As Integer = area.FirstRow To Math.Min(area.LastRow, RowCount - 1)
                For c As Integer = area.FirstColumn To Math.Min(area.LastColumn, ColumnCount - 1)
                    Rows(r).Cells(c).Selected = True
                Next
            Next
        End Sub
        Public Property AllowChartExplorer As Boolean = True
        Public Property AllowEditCommands As Boolean = True
        Public Property AllowRangeExplorer As Boolean = True
        Public Property AllowShapeExplorer As Boolean = True
        Public Property AllowWorkbookDesigner As Boolean = True
        Public Property AllowWorkbookExplorer As Boolean = True

        Public Sub GetLock()
            System.Threading.Monitor.Enter(m_Lock)
        End Sub

        Public Sub ReleaseLock()
            System.Threading.Monitor.Exit(m_Lock)
        End Sub

        Public Property ActiveWorksheet As IWorksheet
            Get
                Return m_Active
            End Get
            Set(value As IWorksheet)
                If m_Active IsNot Nothing Then RemoveHandler DirectCast(m_Active, Worksheet).RangeSelected, AddressOf Sheet_RangeSelected
                m_Active = value
                Dim ws As Worksheet = DirectCast(value, Worksheet)
                If ws IsNot Nothing Then
                    m_Workbook = ws.Wb
                    AddHandler ws.RangeSelected, AddressOf Sheet_RangeSelected
                End If
                ShowSheet(ws)
            End Set
        End Property

        Private Sub ShowSheet(ws As Worksheet)
            Rows.Clear()
            Columns.Clear()
            If ws Is Nothing Then Return
            Dim fmt As New DataFormatter()
            Dim eval As IFormulaEvaluator = ws.Wb.Book.GetCreationHelper().CreateFormulaEvaluator()
            Dim lastCol As Integer = 0
            For r As Integer = 0 To ws.Sheet.LastRowNum
                Dim row As IRow = ws.Sheet.GetRow(r)
                If row IsNot Nothing Then lastCol = Math.Max(lastCol, CInt(row.LastCellNum))
            Next
            For c As Integer = 0 To lastCol - 1
                Columns.Add("C" & c, NPOI.SS.Util.CellReference.ConvertNumToColString(c))
            Next
            If lastCol = 0 Then Return
            For r As Integer = 0 To ws.Sheet.LastRowNum
                Dim values(lastCol - 1) As Object
                Dim row As IRow = ws.Sheet.GetRow(r)
                If row IsNot Nothing Then
                    For c As Integer = 0 To lastCol - 1
                        Dim cell As ICell = row.GetCell(c)
                        If cell IsNot Nothing Then values(c) = fmt.FormatCellValue(cell, eval)
                    Next
                End If
                Rows.Add(values)
                Rows(Rows.Count - 1).HeaderCell.Value = (r + 1).ToString()
            Next
            ColumnHeadersVisible = ws.DisplayHeadings
            RowHeadersVisible = ws.DisplayHeadings
        End Sub
    End Class
End Namespace
