' Stand-in for smaller DevExpress types the stand-in lacked (no registry serves DevExpress): data enums, grid event
' arguments, a bar list item, a tree-list node event, a date navigator, and grid printing handed on to Windows Forms.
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

    ''' <summary>The export writes cell texts as the grid shows them; the mode and grid lines are not kept.</summary>
    Public Class XlsExportOptions
        Public Sub New(mode As TextExportMode, showGridLines As Boolean)
        End Sub
    End Class

    Public Class XlsxExportOptions
        Inherits XlsExportOptions
        Public Sub New(mode As TextExportMode, showGridLines As Boolean)
            MyBase.New(mode, showGridLines)
        End Sub
    End Class

    Public Class PrintingSystem
        Inherits Component
        Friend Link As PrintableComponentLink

        Public Sub Print()
            If Link IsNot Nothing Then Link.MakeDocument().Print()
        End Sub
    End Class

    ''' <summary>Prints a control (the grid) as it is drawn on the screen.</summary>
    Public Class PrintableComponentLink
        Inherits Component
        Private m_PrintingSystem As PrintingSystem
        Public Property Component As Object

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
            AddHandler doc.PrintPage, Sub(s, e)
                                          Dim c As Control = TryCast(Component, Control)
                                          If c Is Nothing Then Return
                                          Using bmp As New Bitmap(Math.Max(1, c.Width), Math.Max(1, c.Height))
                                              c.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
                                              e.Graphics.DrawImage(bmp, e.MarginBounds.Location)
                                          End Using
                                      End Sub
            Return doc
        End Function

        Public Sub ShowPreview()
            Using dlg As New PrintPreviewDialog With {.Document = MakeDocument()}
                dlg.ShowDialog()
            End Using
        End Sub
    End Class
End Namespace
