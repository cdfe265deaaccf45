' View info for the custom pivot grid: after the base KeyDown runs, a Tab press moves the focused
' cell forward, or back with Shift, wrapping across rows.
Imports DevExpress.XtraPivotGrid.ViewInfo
Imports DevExpress.XtraPivotGrid.Data
Imports System.Windows.Forms

Public Class MyPivotGridViewInfo
    Inherits PivotGridViewInfo

    Public Sub New(ByVal data As PivotGridViewInfoData)
        MyBase.New(data)
    End Sub

    ''' <summary>
    ''' Uses the same wrap rules as MyPivotGridControl.ProcessTheTabKey, but reads the position from
    ''' VisualItems and the bounds from CellsArea.
    ''' </summary>
    Private Sub ProcessTabKey(ByVal shift As Boolean)
        Dim cell As Point = VisualItems.FocusedCell
        If shift Then
            If cell.X = 0 AndAlso cell.Y > 0 Then
                cell.X = CellsArea.ColumnCount - 1
                cell.Y = cell.Y - 1
            ElseIf cell.X > 0 Then
                cell.X = cell.X - 1
            End If
        ElseIf cell.X = CellsArea.ColumnCount - 1 AndAlso cell.Y < CellsArea.RowCount - 1 Then
            cell.X = 0
            cell.Y = cell.Y + 1
        ElseIf cell.X < CellsArea.ColumnCount - 1 Then
            cell.X = cell.X + 1
        End If
        ' StartSelection(True) is called before the new focused cell is assigned.
        VisualItems.StartSelection(True)
        VisualItems.FocusedCell = cell
    End Sub

    Public Overrides Sub KeyDown(ByVal e As KeyEventArgs)
        MyBase.KeyDown(e)
        If e.KeyCode = Keys.Tab Then
            ProcessTabKey(e.Shift)
        End If
    End Sub

End Class
