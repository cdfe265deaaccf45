' Stand-in for the rows and cells of Infragistics.Win.UltraWinGrid (no registry serves Infragistics): data rows over
' the bound list's items, group-by rows over the rows that share a value, their cells, the event arguments the code
' handles, and the grid's selection.
Imports System.ComponentModel
Imports System.Data
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinGrid

    Public Enum UltraGridAction
        AboveCell
        BelowCell
        EnterEditMode
        ExitEditMode
        FirstCellInGrid
        LastCellInGrid
        FirstCellInRow
        LastCellInRow
        FirstColInBand
        LastColInBand
        FirstColumnInGrid
        LastColumnInGrid
        FirstRowInGrid
        LastRowInGrid
        NextCell
        PrevCell
        NextCellByTab
        PrevCellByTab
    End Enum

    Public Enum SiblingRow
        [Next]
    End Enum

    ''' <summary>A list of rows: the grid's top level, or the rows of one group.</summary>
    Public Class RowsCollection

        Private ReadOnly m_Grid As UltraGrid
        Private ReadOnly m_Items As New List(Of UltraGridRow)

        Friend Sub New(grid As UltraGrid)
            m_Grid = grid
        End Sub

        Friend ReadOnly Property Items As List(Of UltraGridRow)
            Get
                Return m_Items
            End Get
        End Property

        Friend Sub SetItems(rows As IEnumerable(Of UltraGridRow))
            m_Items.Clear()
            m_Items.AddRange(rows)
            For Each r As UltraGridRow In m_Items
                r.ParentCollection = Me
            Next
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As UltraGridRow
            Get
                Return m_Items(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return m_Items.Count
            End Get
        End Property

        Friend Function IndexOf(r As UltraGridRow) As Integer
            Return m_Items.IndexOf(r)
        End Function

        ''' <summary>Opens every group row here (and, with recursive, the groups inside them).</summary>
        Public Sub ExpandAll(recursive As Boolean)
            SetExpanded(True, recursive)
        End Sub

        Public Sub CollapseAll(recursive As Boolean)
            SetExpanded(False, recursive)
        End Sub

        Private Sub SetExpanded(value As Boolean, recursive As Boolean)
            m_Grid.SuspendDisplay()
            Try
                For Each r As UltraGridRow In Items
                    Dim g As UltraGridGroupByRow = TryCast(r, UltraGridGroupByRow)
                    If g Is Nothing Then Continue For
                    g.Expanded = value
                    If recursive Then g.Rows.SetExpanded(value, True)
                Next
            Finally
                m_Grid.ResumeDisplay()
            End Try
        End Sub
    End Class

    ''' <summary>A row of the grid: one item of the bound list (or, as UltraGridGroupByRow, a group of rows).</summary>
    Public Class UltraGridRow
        Friend ReadOnly Grid As UltraGrid
        Friend ParentCollection As RowsCollection
        Private m_Cells As CellsCollection

        Friend ReadOnly Band As UltraGridBand
        Friend ReadOnly ListObject As Object

        Friend Sub New(grid As UltraGrid, band As UltraGridBand, listObject As Object)
            Me.Grid = grid
            Me.Band = band
            Me.ListObject = listObject
        End Sub

        Public ReadOnly Property Cells As CellsCollection
            Get
                If m_Cells Is Nothing Then m_Cells = New CellsCollection(Me)
                Return m_Cells
            End Get
        End Property

        ''' <summary>The row's place among its siblings (the grid's rows, or its group's).</summary>
        Public ReadOnly Property Index As Integer
            Get
                Return If(ParentCollection Is Nothing, -1, ParentCollection.IndexOf(Me))
            End Get
        End Property

        Public ReadOnly Property Height As Integer
            Get
                Return Grid.RowHeight(Me)
            End Get
        End Property

        Public Function HasNextSibling() As Boolean
            Return ParentCollection IsNot Nothing AndAlso Index < ParentCollection.Count - 1
        End Function

        Public Function HasPrevSibling() As Boolean
            Return ParentCollection IsNot Nothing AndAlso Index > 0
        End Function

        Public Property Selected As Boolean
            Get
                Return Grid.IsSelected(Me, Nothing)
            End Get
            Set(value As Boolean)
                Grid.SetSelected(Me, Nothing, value)
            End Set
        End Property

        Public Function GetSibling(sibling As SiblingRow) As UltraGridRow
            If Not HasNextSibling() Then Return Nothing
            Return ParentCollection(Index + 1)
        End Function

        Friend Overridable ReadOnly Property IsGroupRow As Boolean
            Get
                Return False
            End Get
        End Property
    End Class

    ''' <summary>A row that heads the rows sharing one value of a group-by column.</summary>
    Public Class UltraGridGroupByRow
        Inherits UltraGridRow

        Private m_Expanded As Boolean
        Friend ReadOnly Level As Integer

        Friend ReadOnly Column As UltraGridColumn
        Public ReadOnly Property Value As Object
        Public ReadOnly Property Rows As RowsCollection
        Public Property Description As String

        Friend Sub New(grid As UltraGrid, column As UltraGridColumn, value As Object, level As Integer)
            MyBase.New(grid, column.Band, Nothing)
            Me.Column = column
            Me.Value = value
            Me.Level = level
            Rows = New RowsCollection(grid)
        End Sub

        Friend Overrides ReadOnly Property IsGroupRow As Boolean
            Get
                Return True
            End Get
        End Property

        Public Property Expanded As Boolean
            Get
                Return m_Expanded
            End Get
            Set(value As Boolean)
                If m_Expanded = value Then Return
                m_Expanded = value
                Grid.DisplayChanged()
            End Set
        End Property

        Friend Sub SetExpandedQuietly(value As Boolean)
            m_Expanded = value
        End Sub
    End Class

    Public Class CellsCollection

        Private ReadOnly m_Row As UltraGridRow
        Private ReadOnly m_Items As New List(Of UltraGridCell)

        Friend Sub New(row As UltraGridRow)
            m_Row = row
            If row.IsGroupRow Then Return
            For Each c As UltraGridColumn In row.Band.Columns
                m_Items.Add(New UltraGridCell(row, c))
            Next
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As UltraGridCell
            Get
                Return m_Items(index)
            End Get
        End Property

        Default Public ReadOnly Property Item(key As String) As UltraGridCell
            Get
                Return m_Items(m_Row.Band.Columns(key).Index)
            End Get
        End Property

        Friend Function CellOf(column As UltraGridColumn) As UltraGridCell
            Return m_Items(column.Index)
        End Function

        Public ReadOnly Property Count As Integer
            Get
                Return m_Items.Count
            End Get
        End Property
    End Class

    ''' <summary>One value of a row: read from and written to the row's list item.</summary>
    Public Class UltraGridCell
        Private m_Appearance As Appearance

        Public ReadOnly Property Row As UltraGridRow
        Public ReadOnly Property Column As UltraGridColumn

        Friend Sub New(row As UltraGridRow, column As UltraGridColumn)
            Me.Row = row
            Me.Column = column
        End Sub

        Public Property Appearance As Appearance
            Get
                If m_Appearance Is Nothing Then m_Appearance = New Appearance
                Return m_Appearance
            End Get
            Set(value As Appearance)
                m_Appearance = value
            End Set
        End Property

        Friend ReadOnly Property AppearanceIfSet As Appearance
            Get
                Return m_Appearance
            End Get
        End Property

        ''' <summary>The item's value (DBNull where a table holds none); setting it writes the item and shows it.</summary>
        Public Property Value As Object
            Get
                Return Column.Descriptor.GetValue(Row.ListObject)
            End Get
            Set(value As Object)
                Row.Grid.WriteValue(Me, value)
            End Set
        End Property

        ''' <summary>The text shown: the editor's text while the cell is edited, else the value as text.</summary>
        Public ReadOnly Property Text As String
            Get
                Return Row.Grid.CellText(Me)
            End Get
        End Property

        ''' <summary>The length of the text selected in the cell's editor; a cell not in edit counts as all selected.</summary>
        Public ReadOnly Property SelLength As Integer
            Get
                Return Row.Grid.CellSelLength(Me)
            End Get
        End Property

        Public Property Selected As Boolean
            Get
                Return Row.Grid.IsSelected(Row, Column)
            End Get
            Set(value As Boolean)
                Row.Grid.SetSelected(Row, Column, value)
            End Set
        End Property

        Public Property Activated As Boolean
            Get
                Return Row.Grid.ActiveCell Is Me
            End Get
            Set(value As Boolean)
                If value Then
                    Row.Grid.ActiveCell = Me
                ElseIf Activated Then
                    Row.Grid.ActiveCell = Nothing
                End If
            End Set
        End Property
    End Class

    Public Class SelectedCellsCollection
        Implements IEnumerable

        Private ReadOnly m_Items As List(Of UltraGridCell)

        Friend Sub New(items As List(Of UltraGridCell))
            m_Items = items
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_Items.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Items.GetEnumerator()
        End Function
    End Class

    ''' <summary>What is selected in the grid.</summary>
    Public Class Selected
        Private ReadOnly m_Grid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            m_Grid = grid
        End Sub

        Public ReadOnly Property Cells As SelectedCellsCollection
            Get
                Return New SelectedCellsCollection(m_Grid.SelectedDataCells())
            End Get
        End Property
    End Class

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs

        Public ReadOnly Property Layout As UltraGridLayout

        Friend Sub New(layout As UltraGridLayout)
            Me.Layout = layout
        End Sub
    End Class

    Public Class InitializeRowEventArgs
        Inherits EventArgs

        Public ReadOnly Property Row As UltraGridRow

        Friend Sub New(row As UltraGridRow)
            Me.Row = row
        End Sub
    End Class

    Public Class InitializeGroupByRowEventArgs
        Inherits EventArgs

        Public ReadOnly Property Row As UltraGridGroupByRow

        Friend Sub New(row As UltraGridGroupByRow)
            Me.Row = row
        End Sub
    End Class

    Public Class CellEventArgs
        Inherits EventArgs

        Public ReadOnly Property Cell As UltraGridCell

        Friend Sub New(cell As UltraGridCell)
            Me.Cell = cell
        End Sub
    End Class

End Namespace
