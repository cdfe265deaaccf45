' Extends the DevExpress pivot grid so that Tab and Shift+Tab move the focused cell rather than
' going through the base dialog-key handling. It also plugs in MyPivotGridViewInfoData, which in
' turn creates MyPivotGridViewInfo.
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPivotGrid.Data
Imports DevExpress.XtraEditors


Public Class MyPivotGridControl
    Inherits PivotGridControl

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal viewInfoData As PivotGridViewInfoData)
        MyBase.New(viewInfoData)
    End Sub

    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' Masking with KeyCode strips the modifier bits, so Shift+Tab also lands in the Tab case.
        Select Case keyData And Keys.KeyCode
            Case Keys.Tab
                ' Only while an in-place TextEdit is editing is the value posted before the editor
                ' is closed, so the typed text is kept before focus moves.
                If (Not Me.ActiveEditor Is Nothing AndAlso TypeOf Me.ActiveEditor Is TextEdit AndAlso CType(Me.ActiveEditor, TextEdit).IsEditorActive) Then
                    PostEditor()
                    CloseEditor()
                    ProcessTheTabKey((keyData And Keys.Shift) = Keys.Shift)
                End If
                ' Every Tab, with or without an editor, returns False here, so the base
                ' ProcessDialogKey never sees it.
                Return False
        End Select
        Return MyBase.ProcessDialogKey(keyData)
    End Function

    ''' <summary>
    ''' Row-major wrap, e.g. with 3 columns: Tab at (2,0) goes to (0,1), and Shift+Tab at (0,1) goes
    ''' to (2,0). At the last cell with Tab, or at (0,0) with Shift+Tab, the cell stays as it is.
    ''' </summary>
    Private Sub ProcessTheTabKey(ByVal shift As Boolean)
        Dim cell As Point = Me.Cells.FocusedCell
        If shift Then
            If cell.X = 0 AndAlso cell.Y > 0 Then
                cell.X = Me.Cells.ColumnCount - 1
                cell.Y = cell.Y - 1
            ElseIf cell.X > 0 Then
                cell.X = cell.X - 1
            End If
        ElseIf cell.X = Me.Cells.ColumnCount - 1 AndAlso cell.Y < Me.Cells.RowCount - 1 Then
            cell.X = 0
            cell.Y = cell.Y + 1
        ElseIf cell.X < Me.Cells.ColumnCount - 1 Then
            cell.X = cell.X + 1
        End If
        Me.Cells.FocusedCell = cell
    End Sub

    Protected Overrides Function CreateData() As PivotGridViewInfoData
        Return New MyPivotGridViewInfoData(Me)
    End Function

End Class
