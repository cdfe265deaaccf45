' Stand-in for smaller DevExpress types the stand-in lacked (no registry serves DevExpress): data enums, grid event
' arguments, a bar list item, a tree-list node event, a date navigator, grid export options, and grid printing (paper,
' margins, page header and footer texts) handed on to Windows Forms.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevExpress.Data
    Public Enum UnboundColumnType
        Bound
        [Integer]
        [Decimal]
        [DateTime]
        [String]
        [Boolean]
        [Object]
    End Enum

    Public Enum ColumnSortOrder
        None
        Ascending
        Descending
    End Enum

    Public Enum SummaryItemType
        Sum
        Min
        Max
        Count
        Average
        None
    End Enum

    Public Class SelectionChangedEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub SelectionChangedEventHandler(sender As Object, e As SelectionChangedEventArgs)
End Namespace

Namespace DevExpress.Utils
    Public Enum HorzAlignment
        [Default]
        Near
        Center
        Far
    End Enum
End Namespace

Namespace DevExpress.XtraGrid.Columns
    Public Enum FixedStyle
        None
        Left
        Right
    End Enum
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum TextEditStyles
        Standard
        DisableTextEditor
        HideTextEditor
    End Enum
End Namespace

Namespace DevExpress.XtraGrid.Views.Grid
    Public Enum NewItemRowPosition
        None
        Top
        Bottom
    End Enum

    Public Class GridOptionsNavigation
        Public Property AutoMoveRowFocus As Boolean = True
        Public Property AutoFocusNewRow As Boolean
        Public Property EnterMoveNextColumn As Boolean
    End Class
End Namespace

Namespace DevExpress.XtraGrid.Views.Base
    Public Enum ScrollVisibility
        Never
        Always
        Auto
    End Enum

    Public Enum ShowFilterPanelMode
        [Default]
        ShowAlways
        Never
    End Enum

    ''' <summary>Raised before a row's edits are kept; Valid False keeps the user on the row.</summary>
    Public Class ValidateRowEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer, row As Object)
            Me.RowHandle = rowHandle
            Me.Row = row
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Row As Object
        Public Property Valid As Boolean = True
        Public Property ErrorText As String = ""
    End Class

    Public Delegate Sub ValidateRowEventHandler(sender As Object, e As ValidateRowEventArgs)

    ''' <summary>Raised for each cell before it is painted; the handler may change its Appearance.</summary>
    Public Class RowCellCustomDrawEventArgs
        Inherits EventArgs
        Public Sub New(rowHandle As Integer, column As DevExpress.XtraGrid.Columns.GridColumn, cellValue As Object, appearance As DevExpress.Utils.AppearanceObject)
            Me.RowHandle = rowHandle
            Me.Column = column
            Me.CellValue = cellValue
            Me.Appearance = appearance
        End Sub
        Public ReadOnly Property RowHandle As Integer
        Public ReadOnly Property Column As DevExpress.XtraGrid.Columns.GridColumn
        Public ReadOnly Property CellValue As Object
        Public ReadOnly Property Appearance As DevExpress.Utils.AppearanceObject
        Public Property Handled As Boolean
    End Class

    Public Delegate Sub RowCellCustomDrawEventHandler(sender As Object, e As RowCellCustomDrawEventArgs)
End Namespace

Namespace DevExpress.XtraTreeList
    Public Class NodeEventArgs
        Inherits EventArgs
        Public Sub New(node As DevExpress.XtraTreeList.Nodes.TreeListNode)
            Me.Node = node
        End Sub
        Public ReadOnly Property Node As DevExpress.XtraTreeList.Nodes.TreeListNode
    End Class

    Public Delegate Sub NodeEventHandler(sender As Object, e As NodeEventArgs)
End Namespace

Namespace DevExpress.XtraBars
    ''' <summary>A drop-down of the texts in Strings.</summary>
    Public Class BarListItem
        Inherits BarItem
        Public ReadOnly Property Strings As New List(Of Object)

        Friend Overrides Function MakeToolItem(images As ImageList) As ToolStripItem
            Dim b As New ToolStripDropDownButton(Caption) With {.Enabled = Enabled}
            For Each s As String In Strings
                b.DropDownItems.Add(s)
            Next
            AddHandler b.DropDownItemClicked, Sub() PerformClick()
            Return b
        End Function
    End Class
End Namespace

Namespace DevExpress.XtraScheduler
    ''' <summary>A month calendar whose DateTime is the selected day.</summary>
    Public Class DateNavigator
        Inherits MonthCalendar
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Property View As DevExpress.XtraEditors.Controls.DateEditCalendarViewType

        Public Sub New()
            MaxSelectionCount = 1
        End Sub

        Public Property DateTime As Date
            Get
                Return SelectionStart
            End Get
            Set(value As Date)
                SetDate(value)
            End Set
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraPrinting
    Public Enum TextExportMode
        Value
        Text
    End Enum

    Public Class TextExportOptions
        Public Sub New(separator As String)
            Me.Separator = separator
        End Sub
        Public Property Separator As String
        Public Property QuoteStringsWithSeparators As Boolean
    End Class

    ''' <summary>Value mode writes the cells' values (numbers and dates as such), Text mode the texts the grid shows; the
    ''' sheet takes SheetName. Grid lines are not kept.</summary>
    Public Class XlsExportOptions
        Public Sub New()
        End Sub
        Public Sub New(mode As TextExportMode, showGridLines As Boolean)
            TextExportMode = mode
        End Sub
        Public Property TextExportMode As TextExportMode = TextExportMode.Value
        Public Property SheetName As String = ""
    End Class

    Public Class XlsxExportOptions
        Inherits XlsExportOptions
        Public Sub New()
        End Sub
        Public Sub New(mode As TextExportMode, showGridLines As Boolean)
            MyBase.New(mode, showGridLines)
        End Sub
    End Class

    ''' <summary>The printed document's scaling: ScaleFactor, or with AutoFitToPagesWidth 1 the page width.</summary>
    Public Class PrintingDocument
        Public Property AutoFitToPagesWidth As Integer
        Public Property ScaleFactor As Single = 1
    End Class

    Public Class PrintingSystem
        Inherits Component
        Friend Link As PrintableComponentLink
        Private m_PreviewForm As PrintPreviewDialog
        Public ReadOnly Property Document As New PrintingDocument

        ''' <summary>The preview window ShowPreview opens.</summary>
        Public ReadOnly Property PreviewFormEx As PrintPreviewDialog
            Get
                If m_PreviewForm Is Nothing OrElse m_PreviewForm.IsDisposed Then m_PreviewForm = New PrintPreviewDialog
                Return m_PreviewForm
            End Get
        End Property

        Public Sub Print()
            If Link IsNot Nothing Then Link.MakeDocument().Print()
        End Sub
    End Class

    ''' <summary>Left, centre and right texts of a page header or footer.</summary>
    Public Class PageArea
        Public ReadOnly Property Content As New System.Collections.Specialized.StringCollection
    End Class

    Public Class PageHeaderFooter
        Public ReadOnly Property Header As New PageArea
        Public ReadOnly Property Footer As New PageArea
    End Class

    ''' <summary>Prints a control (the grid) as it is drawn on the screen, on the paper, orientation and margins set, with
    ''' the page header and footer texts at the top and bottom of each page.</summary>
    Public Class PrintableComponentLink
        Inherits Component
        Private m_PrintingSystem As PrintingSystem
        Public Property Component As Object
        Public ReadOnly Property PageHeaderFooter As New PageHeaderFooter
        Public Property Landscape As Boolean
        Public Property PaperKind As System.Drawing.Printing.PaperKind = System.Drawing.Printing.PaperKind.Letter
        Public ReadOnly Property Margins As New System.Drawing.Printing.Margins(100, 100, 100, 100)

        Public Property PrintingSystem As PrintingSystem
            Get
                Return m_PrintingSystem
            End Get
            Set(value As PrintingSystem)
                m_PrintingSystem = value
                If value IsNot Nothing Then value.Link = Me
            End Set
        End Property

        Public Sub CreateDocument()
        End Sub

        Friend Function MakeDocument() As System.Drawing.Printing.PrintDocument
            Dim doc As New System.Drawing.Printing.PrintDocument
            Dim ps As System.Drawing.Printing.PageSettings = doc.DefaultPageSettings
            ps.Landscape = Landscape
            ps.Margins = New System.Drawing.Printing.Margins(Margins.Left, Margins.Right, Margins.Top, Margins.Bottom)
            For Each size As System.Drawing.Printing.PaperSize In doc.PrinterSettings.PaperSizes
                If size.Kind = PaperKind Then ps.PaperSize = size : Exit For
            Next
            AddHandler doc.PrintPage, Sub(s, e)
                                          Dim b As Rectangle = e.MarginBounds
                                          DrawArea(e.Graphics, PageHeaderFooter.Header, New Rectangle(b.Left, e.PageBounds.Top, b.Width, b.Top - e.PageBounds.Top))
                                          DrawArea(e.Graphics, PageHeaderFooter.Footer, New Rectangle(b.Left, b.Bottom, b.Width, e.PageBounds.Bottom - b.Bottom))
                                          Dim c As Control = TryCast(Component, Control)
                                          If c Is Nothing Then Return
                                          Using bmp As New Bitmap(Math.Max(1, c.Width), Math.Max(1, c.Height))
                                              c.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
                                              Dim doc0 As PrintingDocument = If(PrintingSystem Is Nothing, New PrintingDocument, PrintingSystem.Document)
                                              Dim scale As Single = If(doc0.AutoFitToPagesWidth > 0, CSng(b.Width * doc0.AutoFitToPagesWidth / bmp.Width), If(doc0.ScaleFactor > 0, doc0.ScaleFactor, 1.0F))
                                              e.Graphics.DrawImage(bmp, b.Left, b.Top, bmp.Width * scale, bmp.Height * scale)
                                          End Using
                                      End Sub
            Return doc
        End Function

        ''' <summary>The area's texts (left, centre, right) in the band.</summary>
        Private Shared Sub DrawArea(g As Graphics, area As PageArea, band As Rectangle)
            Dim flags() As TextFormatFlags = {TextFormatFlags.Left, TextFormatFlags.HorizontalCenter, TextFormatFlags.Right}
            For i As Integer = 0 To Math.Min(2, area.Content.Count - 1)
                TextRenderer.DrawText(g, area.Content(i), SystemFonts.DefaultFont, band, Color.Black, flags(i) Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
            Next
        End Sub

        ''' <summary>Opens the printing system's preview window on the document; its Page Setup button sets the link's
        ''' paper, orientation and margins and shows the pages again.</summary>
        Public Sub ShowPreview()
            Dim dlg As PrintPreviewDialog = If(PrintingSystem Is Nothing, New PrintPreviewDialog, PrintingSystem.PreviewFormEx)
            dlg.Document = MakeDocument()
            ' Beside Mono's Close button and page number on the preview's tool bar.
            Dim bar As ToolBar = dlg.Controls.OfType(Of ToolBar).First
            Dim setup As New Button With {.Text = "Page Setup", .Left = bar.Controls.OfType(Of Button).First.Right + 6, .Top = 2, .Width = 80, .Height = 20}
            bar.Controls.Add(setup)
            dlg.Width += setup.Width
            AddHandler setup.Click, Sub()
                                            Using ps As New PageSetupDialog With {.Document = dlg.Document}
                                                If ps.ShowDialog(dlg) <> DialogResult.OK Then Return
                                                Dim page As System.Drawing.Printing.PageSettings = dlg.Document.DefaultPageSettings
                                                Landscape = page.Landscape
                                                PaperKind = page.PaperSize.Kind
                                                Margins.Left = page.Margins.Left : Margins.Right = page.Margins.Right
                                                Margins.Top = page.Margins.Top : Margins.Bottom = page.Margins.Bottom
                                            End Using
                                            dlg.Document = MakeDocument()
                                            dlg.PrintPreviewControl.InvalidatePreview()
                                        End Sub
            dlg.ShowDialog()
        End Sub

        ''' <summary>The preview as a modal window: ShowPreview here is modal already.</summary>
        Public Sub ShowPreviewDialog()
            ShowPreview()
        End Sub
    End Class
End Namespace
