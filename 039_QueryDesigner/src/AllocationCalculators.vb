''' <summary>
''' Rescales numeric cells of a DevExpress grid view in place, either by a percentage down one
''' column or in proportion to a new total down a column or across one row. Both allocation methods
''' reuse one AllocationValue, whose Calculate gives each cell its share of the current total,
''' applies that share to the new total and rounds to two places.
''' </summary>
Public Class ForecastAllocationsHelper

    ''' <summary>
    ''' Each of the view's RowCount rows is changed and rounded to cents; for example 200 at 10
    ''' percent becomes 220, and at -10 it becomes 180.
    ''' </summary>
    Public Sub AdjustByPercent(ByVal col As DevExpress.XtraGrid.Columns.GridColumn, ByVal Percentage As Decimal)
        Dim i As Integer
        Dim curValue As Decimal
        For i = 0 To col.View.RowCount - 1
            curValue = CDec(col.View.GetRowCellValue(i, col))
            curValue = curValue + (curValue * (Percentage / 100))
            curValue = Math.Round(curValue, 2)
            col.View.SetRowCellValue(i, col, curValue)
        Next
    End Sub

    Public Sub AllocateToNewTotalColumnar(ByVal col As DevExpress.XtraGrid.Columns.GridColumn, ByVal CurrentTotal As Decimal, ByVal NewTotal As Decimal)
        Dim av As New AllocationValue
        For i As Integer = 0 To col.View.RowCount - 1
            ' A row whose value fails to convert keeps its old value and the loop goes on; because
            ' each share is rounded on its own, the new column sum can differ from NewTotal by a
            ' few cents.
            Try
                av.Calculate(CDec(col.View.GetRowCellValue(i, col)), CurrentTotal, NewTotal)
                col.View.SetRowCellValue(i, col, av.NewValue)
            Catch ex As Exception

            End Try
        Next


    End Sub
    Public Sub AllocateToNewTotalRowBased(ByRef gv As DevExpress.XtraGrid.Views.Grid.GridView, ByVal RowHandle As Integer, ByVal StartingColIndex As Integer, ByVal CurrentTotal As Decimal, ByVal NewTotal As Decimal)
        Dim av As New AllocationValue
        Dim col As DevExpress.XtraGrid.Columns.GridColumn
        Dim curVal As Decimal = 0
        For i As Integer = StartingColIndex To gv.Columns.Count - 1
            col = gv.Columns(i)
            ' The record key column is skipped, compared without regard to case; failures here are
            ' not caught and stop the remaining columns.
            If col.FieldName.ToUpper <> "RECORD_ID" Then
                av.Calculate(CDec(gv.GetRowCellValue(RowHandle, col)), CurrentTotal, NewTotal)
                gv.SetRowCellValue(RowHandle, col, av.NewValue)
            End If
        Next

    End Sub
End Class
Public Class AllocationValue
    Public CurrentValue As Decimal
    Public CurrentTotal As Decimal
    Public Percentage As Decimal
    Public NewValue As Decimal
    Public NewTotalValue As Decimal
    Public Sub New()
        CurrentValue = 0
        CurrentTotal = 0
        NewTotalValue = 0
        NewValue = 0
    End Sub
    Public Sub New(ByVal CurVal As Decimal, ByVal CurTotal As Decimal, ByVal NewTotal As Decimal)
        CurrentValue = CurVal
        CurrentTotal = CurTotal
        NewTotalValue = NewTotal
        NewValue = CurVal ' Prep for exception
        Calculate()
    End Sub
    Public Sub Calculate(ByVal CurVal As Decimal, ByVal CurTotal As Decimal, ByVal NewTotal As Decimal)
        CurrentValue = CurVal
        CurrentTotal = CurTotal
        NewTotalValue = NewTotal
        NewValue = CurVal ' Prep for exception
        Calculate()
    End Sub
    Private Sub Calculate()
        ' A zero or negative total or value gives a zero share, so the cell becomes 0 and no
        ' division by zero occurs; for example, 25 of 100 with a new total of 200 gives 0.25 and
        ' then 50.
        If CurrentTotal > 0 And CurrentValue > 0 Then
            Percentage = CurrentValue / CurrentTotal
        Else
            Percentage = 0
        End If
        NewValue = Math.Round(NewTotalValue * Percentage, 2)
    End Sub

End Class
