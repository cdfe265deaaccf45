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
                Return New Workbook(WorkbookFactory.Create(fs))
            End Using
        End Function
    End Class

    Public Interface IWorkbook
        ReadOnly Property Worksheets As IWorksheets
    End Interface

    Public Interface IWorksheets
        Inherits IEnumerable
        ReadOnly Property Count As Integer
        Default ReadOnly Property Item(index As Integer) As IWorksheet
    End Interface

    Public Interface IWorksheet
        ReadOnly Property Name As String
        ReadOnly Property Index As Integer
        Property Visible As SheetVisibility
        ReadOnly Property WindowInfo As IWorksheetWindowInfo
    End Interface

    Public Interface IWorksheetWindowInfo
        Property DisplayHeadings As Boolean
    End Interface

    Friend Class Workbook
        Implements IWorkbook, IWorksheets
        Friend ReadOnly Book As NPOI.SS.UserModel.IWorkbook
        Private ReadOnly m_Sheets As New List(Of Worksheet)

        Friend Sub New(book As NPOI.SS.UserModel.IWorkbook)
            Me.Book = book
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
    End Class
End Namespace

Namespace SpreadsheetGear.Windows.Forms
    ''' <summary>Shows the active worksheet of a workbook, read-only, with the cell texts as Excel formats them.</summary>
    Public Class WorkbookView
        Inherits DataGridView
        Private m_Active As IWorksheet

        Public Sub New(workbook As IWorkbook)
            Me.ReadOnly = True
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            BackgroundColor = System.Drawing.SystemColors.Window
            Me.ActiveWorkbook = workbook
            If workbook.Worksheets.Count > 0 Then ActiveWorksheet = workbook.Worksheets(0)
        End Sub

        Public ReadOnly Property ActiveWorkbook As IWorkbook
        Public Property AllowChartExplorer As Boolean = True
        Public Property AllowEditCommands As Boolean = True
        Public Property AllowRangeExplorer As Boolean = True
        Public Property AllowShapeExplorer As Boolean = True
        Public Property AllowWorkbookDesigner As Boolean = True
        Public Property AllowWorkbookExplorer As Boolean = True

        Public Sub GetLock()
            System.Threading.Monitor.Enter(ActiveWorkbook)
        End Sub

        Public Sub ReleaseLock()
            System.Threading.Monitor.Exit(ActiveWorkbook)
        End Sub

        Public Property ActiveWorksheet As IWorksheet
            Get
                Return m_Active
            End Get
            Set(value As IWorksheet)
                m_Active = value
                ShowSheet(DirectCast(value, Worksheet))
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
                Columns.Add("C" & c, CellReferenceColumn(c))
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

        Private Shared Function CellReferenceColumn(c As Integer) As String
            Return NPOI.SS.Util.CellReference.ConvertNumToColString(c)
        End Function
    End Class
End Namespace
