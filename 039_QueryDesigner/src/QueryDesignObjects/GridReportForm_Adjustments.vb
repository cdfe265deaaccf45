' Lets the user change forecast figures in GridView1 through GetForecastValueForm dialogs: adding
' a value or a percentage to one cell or a whole row, scaling a column by a percentage from its
' summary, or spreading a new column total over the rows. Each handler reads the current values,
' treating nulls as 0, and shows the dialog. It writes only when the dialog's Status is true,
' either straight into the grid with SetRowCellValue or by RECORD_ID into the FORECAST table of
' m_Report.DatasetResultsDS through UpdateDataSetCell, and then calls RefreshData. Row handlers
' treat the columns after the group fields as value columns and skip RECORD_ID. The two grid event
' handlers keep the total summary and the chart in step with edits.
Option Strict Off
Imports NorteVo
Imports QueryDesigner.Documents

Namespace QueryDesignObjects
Partial Public Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' The focused column sets the scope. A group field, FORECASTYEAR or INFO (compared
    ''' case-insensitively) means the whole row is changed, using the spread option picked in the
    ''' dialog. Any other column means only the focused cell gets the entered amount added. Nothing
    ''' happens when no column is focused.
    ''' </summary>
    Private Sub AdjustByValueAtRow(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = GridView1.FocusedColumn
        Dim val As Decimal
        Dim f As GetForecastValueForm
        Dim vals As String = ""
        Dim fName As String = ""
        Dim prevValue As Decimal
        Dim nFieldInGrid As String = ""
        Dim havefield As Boolean = False
        Dim firstScenarioFieldColumn As Integer = 0
        Dim temp As String = ""
        Dim allFilters As String = ""
        Dim fVal As String = ""
        Dim rowHandle As Integer
        Dim IsFirstField As Boolean = True
        Dim addedVal As String = ""
        Dim fldVal As String = ""
        Dim firstScenarioFieldIndex As Integer
        Dim recNum As Integer
        Dim newValue As Decimal = 0
        Dim totalToSpreadOver As Decimal = 0

        Try
            If col IsNot Nothing Then
                fName = col.FieldName
                ' The focused data-source row index is turned back into a row handle, and every
                ' read and write below uses that handle.
                rowHandle = GridView1.GetRowHandle(GridView1.GetFocusedDataSourceRowIndex)
                ' Joins the focused row's group values into one caption line for the dialog. For
                ' example, group fields with values "East" and null give "East, ", because a null
                ' becomes an empty string while its separator stays.
                For Each nFieldInGrid In m_ForecastDefinition.GroupFields
                    If IsFirstField Then
                        IsFirstField = False
                        addedVal = ""
                    Else
                        addedVal = ", "
                    End If
                    If Not IsDBNull(GridView1.GetRowCellValue(rowHandle, nFieldInGrid)) Then
                        fldVal = GridView1.GetRowCellValue(rowHandle, nFieldInGrid)
                    Else
                        fldVal = ""
                    End If
                    allFilters &= addedVal & fldVal
                Next

                'See if the field that we want to apply workflow to is in our list of fields that we are only using to group by
                For Each nFieldInGrid In m_ForecastDefinition.GroupFields
                    If nFieldInGrid.ToUpper = fName.ToUpper Then
                        havefield = True
                        Exit For
                    End If
                Next
                ' FORECASTYEAR and INFO are not group fields, yet they still count as row-level
                ' columns, so focusing them also adjusts the whole row.
                If (havefield = False) And fName.ToUpper = "FORECASTYEAR" Then
                    havefield = True
                End If
                If (havefield = False) And fName.ToUpper = "INFO" Then
                    havefield = True
                End If

                If havefield Then
                    'Get the new value from the user
                    fVal = allFilters
                    fVal &= vbNewLine & "Whole Row"
                    ' Only this call passes True as the last argument, and only this path reads
                    ' SpreadOption afterwards. The extra "Whole Row" line tells the user the
                    ' scope.
                    f = New GetForecastValueForm(0, "Adjust Row by Value", "Enter the +/- Value adjustment:", fVal, True)
                    f.ShowDialog()
                    If f.Status Then
                        'Set the new value in the grid
                        firstScenarioFieldIndex = m_ForecastDefinition.GroupFields.Count + 1
                        ' Allocation sums the row's current values (nulls as 0, RECORD_ID
                        ' skipped). It then hands ForecastAllocationsHelper both the old total and
                        ' the old total plus the entry. For example, cells 10 and 30 with an entry
                        ' of 20 pass 40 and 60.
                        If f.SpreadOption = GetForecastValueForm.SpreadOptions.Allocation Then
                            Dim spreadHlpr As New ForecastAllocationsHelper
                            'Find the total that we need to allocate
                            For index As Integer = firstScenarioFieldIndex To GridView1.Columns.Count - 1
                                col = GridView1.Columns(index)
                                If col.FieldName.ToUpper <> "RECORD_ID" Then
                                    If Not IsDBNull(GridView1.GetRowCellValue(rowHandle, col)) Then
                                        prevValue = CDec(GridView1.GetRowCellValue(rowHandle, col))
                                    Else
                                        prevValue = 0
                                    End If
                                    totalToSpreadOver += prevValue
                                End If
                            Next

                            spreadHlpr.AllocateToNewTotalRowBased(GridView1, rowHandle, firstScenarioFieldIndex, totalToSpreadOver, totalToSpreadOver + f.NewValue)
                            GridView1.RefreshData()

                            spreadHlpr = Nothing
                        End If

                        ' Evenly divides the entry by the number of value columns and adds the
                        ' share to every one of them, null cells included. For example, +100 over
                        ' four columns adds 25 each, so a null cell becomes 25.
                        If f.SpreadOption = GetForecastValueForm.SpreadOptions.Evenly Then
                            'Find the occurances in the row
                            newValue = 0
                            For index As Integer = firstScenarioFieldIndex To GridView1.Columns.Count - 1
                                col = GridView.Columns(index)
                                If col.FieldName.ToUpper <> "RECORD_ID" Then
                                    newValue += 1
                                End If
                            Next
                            val = Decimal.Divide(f.NewValue, newValue)

                            For index As Integer = firstScenarioFieldIndex To GridView1.Columns.Count - 1
                                col = GridView1.Columns(index)
                                If col.FieldName.ToUpper <> "RECORD_ID" Then
                                    If Not IsDBNull(GridView1.GetRowCellValue(rowHandle, col)) Then
                                        prevValue = CDec(GridView1.GetRowCellValue(rowHandle, col))
                                    Else
                                        prevValue = 0
                                    End If
                                    GridView1.SetRowCellValue(rowHandle, col, prevValue + val)
                                End If
                            Next
                            GridView1.RefreshData()
                        End If

                        ' Only cells above zero are counted and changed, so zero, null and
                        ' negative cells keep their values. For example, cells 10, 0, 5 and -2
                        ' with an entry of 30 give two qualifying cells, and each gets +15.
                        If f.SpreadOption = GetForecastValueForm.SpreadOptions.EvenlyToNonZero Then
                            'Find the occurances in the row
                            newValue = 0
                            For index As Integer = firstScenarioFieldIndex To GridView1.Columns.Count - 1
                                col = GridView.Columns(index)
                                If col.FieldName.ToUpper <> "RECORD_ID" Then
                                    If Not IsDBNull(GridView1.GetRowCellValue(rowHandle, col)) Then
                                        prevValue = CDec(GridView1.GetRowCellValue(rowHandle, col))
                                    Else
                                        prevValue = 0
                                    End If
                                    If prevValue > 0 Then
                                        newValue += 1
                                    End If
                                End If
                            Next
                            val = Decimal.Divide(f.NewValue, newValue)

                            For index As Integer = firstScenarioFieldIndex To GridView1.Columns.Count - 1
                                col = GridView1.Columns(index)
                                If col.FieldName.ToUpper <> "RECORD_ID" Then
                                    If Not IsDBNull(GridView1.GetRowCellValue(rowHandle, col)) Then
                                        prevValue = CDec(GridView1.GetRowCellValue(rowHandle, col))
                                    Else
                                        prevValue = 0
                                    End If
                                    If prevValue > 0 Then
                                        GridView1.SetRowCellValue(rowHandle, col, prevValue + val)
                                    End If
                                End If
                            Next
                            GridView1.RefreshData()
                        End If

                        ' Addition puts the full entry into every value column, so the row total
                        ' grows by the entry times the column count. For example, +5 over 12
                        ' columns adds 60.
                        If f.SpreadOption = GetForecastValueForm.SpreadOptions.Addition Then
                            val = f.NewValue

                            For index As Integer = firstScenarioFieldIndex To GridView1.Columns.Count - 1
                                col = GridView1.Columns(index)
                                If col.FieldName.ToUpper <> "RECORD_ID" Then
                                    If Not IsDBNull(GridView1.GetRowCellValue(rowHandle, col)) Then
                                        prevValue = CDec(GridView1.GetRowCellValue(rowHandle, col))
                                    Else
                                        prevValue = 0
                                    End If
                                    GridView1.SetRowCellValue(rowHandle, col, prevValue + val)
                                End If
                            Next
                            GridView1.RefreshData()
                        End If

                        ' Same as Addition, but only cells holding a value above zero receive the
                        ' entry.
                        If f.SpreadOption = GetForecastValueForm.SpreadOptions.AdditionToNonZero Then
                            val = f.NewValue

                            For index As Integer = firstScenarioFieldIndex To GridView1.Columns.Count - 1
                                col = GridView1.Columns(index)
                                If col.FieldName.ToUpper <> "RECORD_ID" Then
                                    If Not IsDBNull(GridView1.GetRowCellValue(rowHandle, col)) Then
                                        prevValue = CDec(GridView1.GetRowCellValue(rowHandle, col))
                                    Else
                                        prevValue = 0
                                    End If
                                    If prevValue > 0 Then
                                        GridView1.SetRowCellValue(rowHandle, col, prevValue + val)
                                    End If
                                End If
                            Next
                            GridView1.RefreshData()

                        End If

                    End If
                Else
                    'Get the new value from the user
                    fVal = allFilters
                    ' The dialog shows the row's group values plus the caption of the single
                    ' column being changed.
                    fVal &= vbNewLine & "Column: " & col.Caption
                    f = New GetForecastValueForm(0, "Adjust Cell by Value", "Enter the +/- Value adjustment:", fVal, False)
                    f.ShowDialog()
                    If f.Status Then
                        'Set the new value in the grid
                        If Not IsDBNull(GridView1.GetRowCellValue(rowHandle, col)) Then
                            prevValue = CDec(GridView1.GetRowCellValue(rowHandle, col))
                        Else
                            prevValue = 0
                        End If
                        ' The entry is a signed offset, not a replacement. For example, a cell of
                        ' 120 with an entry of -20 becomes 100, and a null cell with +20 becomes
                        ' 20.
                        val = prevValue + f.NewValue
                        GridView1.SetRowCellValue(rowHandle, col, val)

                        'Update the row and recalc the preferred
                        GridView1.RefreshData()
                    End If

                End If

            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub

    ''' <summary>
    ''' This scales every data row that the filter leaves in the column whose summary was clicked,
    ''' also rows of collapsed groups, by one percentage. The column comes from the menu item's Tag.
    ''' </summary>
    Private Sub AdjustByPercentAtSummary(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim f As GetForecastValueForm
        Dim v As DevExpress.Utils.Menu.DXMenuItem = CType(sender, DevExpress.Utils.Menu.DXMenuItem)
        ' The menu item's Tag is an Object and is assigned to a GridColumn without a cast, which
        ' Option Strict Off allows. A Tag of another type throws InvalidCastException, which is
        ' reported by the handler's Catch.
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = v.Tag
        Dim val As Decimal
        Dim vals As String = ""
        Dim recID As Integer
        Dim i As Integer
        Dim aStr As String = ""
        Dim curValue As Decimal
        Dim pks(0) As DataColumn
        Try
            If col IsNot Nothing Then
                ' The summary text must parse as a number once currency symbols are stripped.
                ' Otherwise the handler does nothing and no dialog appears.
                aStr = col.SummaryText
                aStr = CleanUpFormattedNumber(aStr)
                If IsNumeric(aStr) Then
                    val = CDec(aStr)

                    ' The dialog text is the filter panel text, or "All Rows" when no filter
                    ' applies, followed by the column caption, so the user sees which rows will
                    ' change.
                    vals = GridView1.FilterPanelText
                    If vals Is Nothing Then
                        vals = ""
                    End If
                    If vals.Trim = "" Then
                        vals = "All Rows" & vbNewLine
                    Else
                        vals &= vbNewLine
                    End If
                    vals &= "Column: " & col.Caption

                    'Get the new value from the user
                    f = New GetForecastValueForm(0, "Adjust by Percent", "Enter the +/- Percentage adjustment:", vals, False)
                    f.ShowPercentSign()
                    f.ShowDialog()
                    If f.Status Then
                        'Set the new value in the grid
                        pks(0) = m_Report.DatasetResultsDS.Tables("FORECAST").Columns("RECORD_ID")
                        m_Report.DatasetResultsDS.Tables("FORECAST").PrimaryKey = pks

                        'Set the new value in the grid and then update each cell so the rule 
                        'sets the preferred value...
                        For i = 0 To col.View.DataRowCount - 1
                            recID = col.View.GetRowCellValue(i, "RECORD_ID")
                            If Not IsDBNull(col.View.GetRowCellValue(i, col)) Then
                                curValue = CDec(col.View.GetRowCellValue(i, col))
                            Else
                                curValue = 0
                            End If
                            ' Each cell is multiplied by (1 + p/100) and rounded to 2 places. For
                            ' example, 200 with +15 becomes 230. 45.55 with -10 gives 40.995,
                            ' which Math.Round's default round-half-to-even makes 41.00. A null
                            ' cell stays 0.
                            curValue += (curValue * (f.NewValue / 100))
                            curValue = Math.Round(curValue, 2)
                            UpdateDataSetCell(curValue, recID, col.FieldName, "FORECAST")
                        Next

                        'update the display (selectively)
                        col.View.RefreshData()
                    End If

                End If
            End If


        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same whole-row or single-cell scope rule as AdjustByValueAtRow, but applies a
    ''' percentage and offers no spread options. Every value column in the row is scaled by the same
    ''' percentage, nulls counting as 0.
    ''' </summary>
    Private Sub AdjustByPercentAtRow(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = GridView1.FocusedColumn
        Dim val As Decimal
        Dim f As GetForecastValueForm
        Dim vals As String = ""
        Dim fName As String = ""
        Dim Field As String = ""
        Dim havefield As Boolean = False
        Dim firstScenarioFieldColumn As Integer = 0
        Dim temp As String = ""
        Dim allFilters As String = ""
        Dim fVal As String = ""
        Dim rowHandle As Integer
        Dim IsFirstField As Boolean = True
        Dim addedVal As String = ""
        Dim fldVal As String = ""
        Dim firstScenarioFieldIndex As Integer

        Try
            If col IsNot Nothing Then
                fName = col.FieldName
                rowHandle = GridView1.GetRowHandle(GridView1.GetFocusedDataSourceRowIndex)
                For Each Field In m_ForecastDefinition.GroupFields
                    If IsFirstField Then
                        IsFirstField = False
                        addedVal = ""
                    Else
                        addedVal = ", "
                    End If
                    If Not IsDBNull(GridView1.GetRowCellValue(rowHandle, Field)) Then
                        fldVal = GridView1.GetRowCellValue(rowHandle, Field)
                    Else
                        fldVal = ""
                    End If
                    allFilters &= addedVal & fldVal
                Next

                'See if the field that we want to apply workflow to is in our list of fields that we are only using to group by
                For Each Field In m_ForecastDefinition.GroupFields
                    If Field.ToUpper = fName.ToUpper Then
                        havefield = True
                        Exit For
                    End If
                Next
                If (havefield = False) And fName.ToUpper = "FORECASTYEAR" Then
                    havefield = True
                End If
                If (havefield = False) And fName.ToUpper = "INFO" Then
                    havefield = True
                End If

                If havefield Then
                    'Get the new value from the user
                    fVal = allFilters
                    ' Unlike the value handler, the row dialog shows only the group values,
                    ' without a "Whole Row" line.
                    f = New GetForecastValueForm(0, "Adjust Row by Percent", "Enter the +/- Percentage adjustment:", fVal, False)
                    f.ShowPercentSign()
                    f.ShowDialog()
                    If f.Status Then
                        'Set the new value in the grid
                        firstScenarioFieldIndex = m_ForecastDefinition.GroupFields.Count + 1
                        For index As Integer = firstScenarioFieldIndex To GridView1.Columns.Count - 1
                            col = GridView1.Columns(index)
                            If col.FieldName.ToUpper <> "RECORD_ID" Then
                                If Not IsDBNull(GridView1.GetRowCellValue(rowHandle, col)) Then
                                    val = CDec(GridView1.GetRowCellValue(rowHandle, col))
                                Else
                                    val = 0
                                End If
                                ' For example, 80 with +12.5 gives 80 + 10 = 90. Each cell is
                                ' rounded on its own, so the row total can differ from the
                                ' unrounded total by a few cents.
                                val = Math.Round(val + (val * (f.NewValue / 100)), 2)
                                GridView1.SetRowCellValue(rowHandle, col, val)
                            End If
                        Next

                        'update the display (selectively)
                        GridView1.RefreshData()
                    End If
                Else
                    'Get the new value from the user
                    fVal = allFilters
                    fVal &= vbNewLine & "Column: " & col.Caption
                    f = New GetForecastValueForm(0, "Adjust Cell by Percent", "Enter the +/- Percentage adjustment:", fVal, False)
                    f.ShowPercentSign()
                    f.ShowDialog()
                    If f.Status Then
                        'Set the new value in the grid
                        If Not IsDBNull(GridView1.GetRowCellValue(rowHandle, col)) Then
                            val = CDec(GridView1.GetRowCellValue(rowHandle, col))
                        Else
                            val = 0
                        End If
                        val = Math.Round(val + (val * (f.NewValue / 100)), 2)
                        GridView1.SetRowCellValue(rowHandle, col, val)

                        'Update the row and recalc the preferred
                        GridView1.RefreshData()
                    End If
                End If

            End If

        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub

    ''' <summary>
    ''' The column's summary value becomes the old total, and it is also shown as the dialog's
    ''' starting value. Each data row's cell, the old total and the requested new total go to the
    ''' same AllocationValue instance, whose NewValue is written back by RECORD_ID.
    ''' </summary>
    Private Sub AllocateToNewTotalValueAtSummary(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim f As GetForecastValueForm
        Dim v As DevExpress.Utils.Menu.DXMenuItem = CType(sender, DevExpress.Utils.Menu.DXMenuItem)
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = v.Tag
        Dim val As Decimal = 0
        Dim vals As String = ""
        Dim recID As Integer
        Dim i As Integer
        Dim occ As Decimal
        Dim pks(0) As DataColumn
        Dim alloc As New AllocationValue
        Dim aStr As String

        Try
            ' The wait cursor covers the dialog and the per-row loop. It is reset both in the
            ' Catch, before the message box appears, and in the Finally on every exit.
            Me.Cursor = Cursors.WaitCursor

            If col IsNot Nothing Then
                aStr = col.SummaryText
                aStr = CleanUpFormattedNumber(aStr)
                If IsNumeric(aStr) Then
                    occ = CDec(aStr)
                    vals = GridView1.FilterPanelText
                    If vals Is Nothing Then
                        vals = ""
                    End If
                    If vals.Trim = "" Then
                        vals = "All Rows" & vbNewLine
                    Else
                        vals &= vbNewLine
                    End If
                    vals &= "Column: " & col.Caption

                    'Get the new total value from the user
                    f = New GetForecastValueForm(occ, "Allocate - New Total", "What do you want the new total to be?", vals, False)
                    f.ShowDialog()
                    If f.Status Then

                        ' Lets pending window messages, such as repainting the area the dialog
                        ' covered, run before the long per-row loop holds the UI thread.
                        Application.DoEvents()

                        'Set the new value in the grid
                        pks(0) = m_Report.DatasetResultsDS.Tables("FORECAST").Columns("RECORD_ID")
                        m_Report.DatasetResultsDS.Tables("FORECAST").PrimaryKey = pks

                        'Set the new value in the grid and then update each cell so the rule 
                        'sets the preferred value...
                        For i = 0 To col.View.DataRowCount - 1
                            recID = col.View.GetRowCellValue(i, "RECORD_ID")
                            If Not IsDBNull(col.View.GetRowCellValue(i, col)) Then
                                val = CDec(col.View.GetRowCellValue(i, col))
                            Else
                                val = 0
                            End If
                            alloc.Calculate(val, occ, f.NewValue)
                            UpdateDataSetCell(alloc.NewValue, recID, col.FieldName, "FORECAST")
                        Next

                        'update the display (selectively)
                        col.View.RefreshData()
                    End If
                End If

            End If
        Catch ex As Exception
            ' Resetting the cursor here keeps the error box from appearing under a wait cursor.
            ' The Finally sets it again on every exit.
            Me.Cursor = Cursors.Default
            NorteVo.Globals.bsMessageBox(ex.Message, , , "Error")

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Strips only the $, €, £ and ¥ symbols. Thousands separators and other characters stay, and
    ''' callers then decide with IsNumeric. For example, "$1,234.50" becomes "1,234.50". A Nothing
    ''' input makes Replace throw, and the Catch then returns the input unchanged.
    ''' </summary>
    Private Function CleanUpFormattedNumber(ByVal numAsString As String) As String
        Dim s As String = numAsString
        Try
            'check for any symbols and remove them
            s = s.Replace("$", "")
            s = s.Replace("€", "")
            s = s.Replace("£", "")
            s = s.Replace("¥", "")
        Catch ex As Exception
            s = numAsString
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Redraws the chart for the focused row whenever a cell editor opens. Exceptions are ignored
    ''' so that opening an editor is never interrupted.
    ''' </summary>
    Private Sub GridView1_ShownEditor(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            UpdateChart(GridView1.FocusedRowHandle)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' UpdateCurrentRow posts the edited row to the data source. Only if that succeeds are the
    ''' footer totals recomputed. The chart is redrawn for the changed row either way, and
    ''' exceptions are swallowed so the edit itself is not interrupted.
    ''' </summary>
    Private Sub GridView1_CellValueChanged(ByVal sender As System.Object, ByVal e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs)
        Try
            Dim gV As DevExpress.XtraGrid.Views.Grid.GridView = CType(sender, DevExpress.XtraGrid.Views.Grid.GridView)
            If gV.UpdateCurrentRow Then
                gV.UpdateTotalSummary()
            End If
            UpdateChart(e.RowHandle)
        Catch ex As Exception

        End Try
    End Sub

End Class
End Namespace
