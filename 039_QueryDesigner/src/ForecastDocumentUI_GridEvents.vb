' Handles the forecast form's pivot grid events. It turns the toolbar toggle buttons into report
' view options and copies the row-area summary sorts into a report view. It paints cell marks and
' field headers itself, and it commits the cell editor and moves the focus on Enter, Up and Down.
' It blocks some expand, collapse and data-area clicks, and keeps the chart and the summation
' label in step with clicks and selection. Most handlers do nothing while m_Busy is set, and
' painting depends on chkCustomPainting and m_UseWhitePrintView.
Imports QueryDesigner.Documents
Imports DevExpress.XtraEditors
Imports DevExpress.XtraPivotGrid
Imports NorteVo

Partial Public Class ForecastDocumentUI
    Inherits DevExpress.XtraEditors.XtraForm

#Region " class-level fields"
    ''' <summary>
    ''' Bold header font cached across paint calls so a new Font is not built for every header; this
    ''' form owns it and disposes the old one whenever it is replaced.
    ''' </summary>
    Private m_BoldHeaderFont As Font = Nothing
#End Region

#Region " constants for adjustment record total lines"
#End Region

#Region " control declarations"
#End Region

#Region " report view option events"

#Region " get view report options"
    ''' <summary>
    ''' Builds a new options object from the Checked state of the toolbar buttons. Subtotals and
    ''' grand totals for single values are always turned off. If anything throws, the caller gets a
    ''' default options object instead of a partly filled one.
    ''' </summary>
    Private Function GetViewReportOptions() As ValtaTecOlapReportViewOptions

        'this API function builds the view options object used as one parameter
        'for the ValtaTecOlapReportView object
        Dim o As ValtaTecOlapReportViewOptions = Nothing
        Try
            o = New ValtaTecOlapReportViewOptions

            o.ShowColumnGrandTotals = Me.btnShowColumnGrandTotals.Checked
            o.ShowColumnHeaders = Me.btnShowColumnHeaders.Checked
            o.ShowColumnTotals = Me.btnShowColumnTotals.Checked
            o.ShowDataHeader = Me.btnShowDataHeaders.Checked
            o.ShowFilterHeader = Me.btnShowFilterHeaders.Checked
            o.ShowGrandTotalsForSingleValues = False
            o.ShowHorizontalLines = Me.btnShowHorizontalLines.Checked()
            o.ShowRowGrandTotals = Me.btnShowRowGrandTotals.Checked
            o.ShowRowHeaders = Me.btnShowRowHeaders.Checked
            o.ShowRowTotals = Me.btnShowRowTotals.Checked
            ' Row totals go to the bottom only when the btnShowTotalsFarB button is checked;
            ' otherwise they stay at the default position.
            If Me.btnShowTotalsFarB.Checked = True Then
                o.ShowRowTotalsAtBottom = True
            Else
                o.ShowRowTotalsAtBottom = False
            End If
            o.ShowSubTotalsForSingleValues = False
            o.ShowVerticalLines = Me.btnShowVerticalLines.Checked()

            o.ShowDataInColumnArea = Me.btnDataItemsInColumnAreaB.Checked
            o.ShowDataInRowArea = Me.btnDataItemsInRowAreaB.Checked
            ' Data items must appear in at least one area, so when neither area is chosen the
            ' column area is used. The button is checked too so the toolbar matches the options.
            If o.ShowDataInColumnArea = False And o.ShowDataInRowArea = False Then
                o.ShowDataInColumnArea = True
                Me.btnDataItemsInColumnAreaB.Checked = True
            End If

        Catch ex As Exception
            o = New ValtaTecOlapReportViewOptions
        End Try
        Return o

    End Function
#End Region

#End Region

    ''' <summary>
    ''' this method updates the sort for the sort fields
    ''' that exist in the row area of the grid
    ''' </summary>
    ''' <param name="v"></param>
    ''' <remarks></remarks>
    Private Sub UpdateSortValues(ByRef v As ValtaTecOlapReportView)

        ' Only fields in the row area that sort by a summary field add an entry. Each entry holds
        ' the summary field's name, the row field it applies to, the sort order as the enum's text
        ' such as "Ascending", and its sort conditions.
        Dim sortedfields As New ValtaTecOlapSortedFields
        Dim sortedfield As ValtaTecOlapSortedField = Nothing
        For Each field As PivotGridField In grd.Fields
            If field.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea Then
                If Not field.SortBySummaryInfo Is Nothing Then
                    If Not field.SortBySummaryInfo.Field Is Nothing Then
                        sortedfield = New ValtaTecOlapSortedField
                        sortedfield.SortField = field.SortBySummaryInfo.Field.FieldName
                        sortedfield.SortFieldAppliedTo = field.FieldName
                        sortedfield.Direction = field.SortOrder.ToString
                        ' Each entry is a new object, so clearing here just makes sure its
                        ' condition list holds only this field's conditions.
                        sortedfield.SortConditions.Clear()
                        For Each c As PivotGridFieldSortCondition In field.SortBySummaryInfo.Conditions
                            ' Each condition pairs the condition field's name with the value it
                            ' matches, so a sort can be limited to one slice of the summary field.
                            Dim cond As New Documents.SortCondition(c.Field.FieldName, c.Value)
                            sortedfield.SortConditions.Add(cond)
                        Next
                        sortedfields.Add(sortedfield)
                    End If
                End If
            End If
        Next
        ' v is only read here to set its property; when it is Nothing the collected sorts are
        ' dropped. The view receives the result of Clone rather than the local collection.
        If v Is Nothing = False Then
            v.SortedFields = sortedfields.Clone
        End If

    End Sub

#Region " custom drawing"

    ''' <summary>
    ''' Paints the marks the user keeps on cells in m_CellAttr: a highlighted cell gets a yellow
    ''' background, and a cell with comments a red triangle in its top right corner. The grid paints
    ''' alone while custom painting is off or the cell attributes are not loaded.
    ''' </summary>
    Private Sub grd_CustomDrawCell(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotCustomDrawCellEventArgs)
        Dim Key As String
        Dim BackColor As Color
        Try
            If Not chkCustomPainting.Checked OrElse m_CellAttr Is Nothing Then Exit Sub
            ' One key per cell, built from the event args, is used for both the highlight lookup
            ' and the comment lookup.
            Key = BuildCellAttrKey(e)
            ' Any nonzero highlight value marks the cell, and the grid still paints it unless a
            ' comment mark follows.
            If m_CellAttr.GetHighlight(Key) <> 0 Then e.Appearance.BackColor = Color.Yellow
            If m_CellAttr.DoesCommentKeyExist(Key) Then
                ' The cell is painted here, so that the grid does not paint over the corner mark.
                BackColor = IIf(e.Appearance.BackColor.IsEmpty, Color.White, e.Appearance.BackColor)
                Using b As New SolidBrush(BackColor), f As New StringFormat
                    e.Graphics.FillRectangle(b, e.Bounds)
                    f.Alignment = StringAlignment.Far
                    f.LineAlignment = StringAlignment.Center
                    ' Text is right aligned and centered vertically, so the triangle in the corner
                    ' does not cover short values.
                    e.Graphics.DrawString(e.DisplayText, e.Appearance.Font, Brushes.Black, e.Bounds, f)
                End Using
                ' Triangle with 6 pixel legs: for bounds with Right = 100 and Top = 20 the points
                ' are (94,20), (100,20) and (100,26).
                e.Graphics.FillPolygon(Brushes.Red, New Point() {New Point(e.Bounds.Right - 6, e.Bounds.Top), New Point(e.Bounds.Right, e.Bounds.Top), New Point(e.Bounds.Right, e.Bounds.Top + 6)})
                ' Handled stops the grid's own drawing, which would otherwise paint over the fill,
                ' text and corner mark.
                e.Handled = True
            End If
        Catch ex As Exception
            'don't want to disturb functionality if this method throws an exception
        End Try
    End Sub

    ''' <summary>
    ''' Paints field value headers in shades of the skin color. It draws them fully and sets
    ''' Handled, or only changes their appearance and lets the grid paint. Nothing is painted while
    ''' custom painting is off or the value has no field.
    ''' </summary>
    Private Sub grd_CustomDrawFieldValue(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotCustomDrawFieldValueEventArgs)
        Dim p As Pen = Nothing
        Dim lbr As Drawing2D.LinearGradientBrush = Nothing

        Try

            If Not chkCustomPainting.Checked Then Exit Sub
            If e.Field Is Nothing Then Exit Sub

            p = New Pen(m_SkinDarkColor)

            ' r2 sits one pixel higher than r1, so the border drawn with it overlaps the edge of
            ' the header above.
            Dim r1 As New Rectangle(e.Bounds.Left, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height)
            Dim r2 As New Rectangle(e.Bounds.Left, e.Bounds.Top - 1, e.Bounds.Width, e.Bounds.Height)
            ' Vertical gradient from the skin's dark color at the top down to white, sized to the
            ' header bounds.
            lbr = New Drawing2D.LinearGradientBrush(r1, m_SkinDarkColor, Color.White, Drawing2D.LinearGradientMode.Vertical)

            'draw the row and column headers as shades of the
            'current skin
            If e.Field.Area = PivotArea.ColumnArea Then
                ' Total and grand total headers in the column area get the gradient, a border and
                ' a black caption.
                If e.ValueType <> PivotGridValueType.Value Then
                    e.Graphics.FillRectangle(lbr, r1)
                    e.Graphics.DrawRectangle(p, r2)
                    e.Painter.DrawCaption(e.Info, e.DisplayText, e.Appearance.Font, Brushes.Black, e.Info.CaptionRect, e.Info.Appearance.GetStringFormat)
                    e.Handled = True
                End If
                If e.ValueType = PivotGridValueType.Value Then
                    ' White print view draws a plain white header with a border. Adjustment
                    ' values, whose text starts with AdjustmentPrefix, get a dark blue caption. A
                    ' header with no value is still marked handled, so it shows blank with its
                    ' border.
                    If Me.m_UseWhitePrintView = True Then
                        e.Graphics.FillRectangle(Brushes.White, New Rectangle(e.Bounds.Left, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height))
                        e.Graphics.DrawRectangle(p, New Rectangle(e.Bounds.Left, e.Bounds.Top - 1, e.Bounds.Width, e.Bounds.Height))
                        If e.Value Is Nothing = False Then
                            If CType(e.Value, String).StartsWith(AdjustmentPrefix) Then
                                e.Painter.DrawCaption(e.Info, e.DisplayText, e.Appearance.Font, Brushes.DarkBlue, e.Info.CaptionRect, e.Info.Appearance.GetStringFormat)
                            Else
                                e.Painter.DrawCaption(e.Info, e.DisplayText, e.Appearance.Font, Brushes.Black, e.Info.CaptionRect, e.Info.Appearance.GetStringFormat)
                            End If
                        End If
                        e.Handled = True
                    Else 'do not use white print view...
                        ' Without white print view only the appearance changes and the grid paints
                        ' with it. Adjustment values get dark blue text on white, and the value
                        ' equal to fgen.ForecastName gets black bold text on white.
                        If e.Value Is Nothing = False Then
                            If CType(e.Value, String).StartsWith(AdjustmentPrefix) Then 'hightlight total adjustments
                                e.Appearance.BackColor = Color.White
                                e.Appearance.ForeColor = System.Drawing.Color.DarkBlue
                            End If
                            If e.Value = Me.fgen.ForecastName Then
                                e.Appearance.BackColor = Color.White
                                e.Appearance.ForeColor = System.Drawing.Color.Black
                                ' The bold font is rebuilt only when it is missing or the
                                ' appearance font's name or size differs. Example: moving from
                                ' 8.25 pt to 10 pt disposes the old font and creates a bold 10 pt
                                ' one. Style is not compared because the cached font is always
                                ' bold.
                                If m_BoldHeaderFont Is Nothing OrElse m_BoldHeaderFont.Name <> e.Appearance.Font.Name OrElse m_BoldHeaderFont.Size <> e.Appearance.Font.Size Then
                                    If m_BoldHeaderFont Is Nothing = False Then m_BoldHeaderFont.Dispose()
                                    m_BoldHeaderFont = New Font(e.Appearance.Font, FontStyle.Bold)
                                End If
                                e.Appearance.Font = m_BoldHeaderFont
                            End If
                        End If
                    End If
                End If
            End If

            'check the row area stuff and paint it...
            If e.Field.Area = PivotArea.RowArea Then
                ' Row area headers are painted here only in white print view; otherwise the grid
                ' paints them with its defaults.
                If Me.m_UseWhitePrintView = True Then
                    e.Graphics.FillRectangle(Brushes.White, New Rectangle(e.Bounds.Left, e.Bounds.Top, e.Bounds.Width, e.Bounds.Height))
                    e.Graphics.DrawRectangle(p, New Rectangle(e.Bounds.Left, e.Bounds.Top - 1, e.Bounds.Width, e.Bounds.Height))
                    If e.Value Is Nothing = False Then
                        e.Painter.DrawCaption(e.Info, e.DisplayText, e.Appearance.Font, Brushes.Black, e.Info.CaptionRect, e.Info.Appearance.GetStringFormat)
                    End If
                    e.Handled = True
                End If
            End If

        Catch ex As Exception
            'don't want to disturb functionality if this method throws an exception
        Finally
            ' Pen and gradient brush are released here on every path, including early exits and
            ' swallowed exceptions.
            If p Is Nothing = False Then
                p.Dispose()
                p = Nothing
            End If
            If lbr Is Nothing = False Then
                lbr.Dispose()
                lbr = Nothing
            End If
        End Try

    End Sub

#End Region

#Region " kbd handling"
    ''' <summary>
    ''' Selecting all text when an editor gets focus means typing replaces the cell's value instead
    ''' of adding to it.
    ''' </summary>
    Private Sub EditorGotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If TypeOf sender Is DevExpress.XtraEditors.TextEdit Then
                CType(sender, DevExpress.XtraEditors.TextEdit).SelectAll()
            End If
        Catch ex As Exception
            'don't care if this doesn't kick off
        End Try
    End Sub

    ''' <summary>
    ''' Enter is handled before the base class sees it. The value is committed, the editor closed
    ''' and the focus moved down. Then the key still goes to the base class, whose result is
    ''' returned.
    ''' </summary>
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
        'when we get the enter key in the cell editor,
        'post the value, close the editor and move
        'the focus down one cell
        Try
            If keyData = Keys.Enter Then
                Me.grd.PostEditor()
                Me.grd.CloseEditor()
                ProcessTheDownKey()
            End If
        Catch ex As Exception
            'don't care if this doesn't kick off
        End Try
        Return MyBase.ProcessDialogKey(keyData)
    End Function
    ''' <summary>
    ''' Up and Down act on key up and only for TextEdit editors. Committing before moving keeps the
    ''' typed value from being lost when the focus changes cell.
    ''' </summary>
    Private Sub EditorKeyUp(ByVal sender As Object, ByVal e As KeyEventArgs)
        Try
            If TypeOf sender Is DevExpress.XtraEditors.TextEdit Then
                If e.KeyCode = Keys.Up Then
                    Me.grd.PostEditor() 'apply the new value
                    Me.grd.CloseEditor() 'remove the editor
                    ProcessTheUpKey()
                End If
                If e.KeyCode = Keys.Down Then
                    Me.grd.PostEditor() 'apply the new value
                    Me.grd.CloseEditor() 'remove the editor
                    ProcessTheDownKey()
                End If
            End If
        Catch ex As Exception
            'don't care if this doesn't kick off
        End Try
    End Sub

    ''' <summary>
    ''' Point is a value type, so c is a copy and must be assigned back to move the focus. The row
    ''' stops at the last one: with RowCount 5, Y = 2 becomes 3, but Y = 4 stays 4. The column is
    ''' unchanged.
    ''' </summary>
    Private Sub ProcessTheDownKey()
        Try
            Dim c As Point = Me.grd.Cells.FocusedCell
            If c.Y < grd.Cells.RowCount - 1 Then c.Y = c.Y + 1
            Me.grd.Cells.FocusedCell = c
        Catch ex As Exception
            'dc
        End Try
    End Sub
    ''' <summary>
    ''' Same as the down move, but the row stops at 0, so pressing Up on the first row leaves the
    ''' focus where it is.
    ''' </summary>
    Private Sub ProcessTheUpKey()
        Try
            Dim c As Point = Me.grd.Cells.FocusedCell
            If c.Y > 0 Then c.Y = c.Y - 1
            Me.grd.Cells.FocusedCell = c
        Catch ex As Exception
            'dc
        End Try
    End Sub

#End Region

#Region " pivot table handlers"

    Private Sub grd_FieldAreaChanged(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotFieldEventArgs)
        ' Field moves during loading come from building the layout, so they must not mark the
        ' definition as having unsaved changes.
        If m_IsLoadingFlag = False Then Def.IsDirty = True
    End Sub
    Private Sub grd_FieldFilterChanged(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotFieldEventArgs)
        ' Filter changes follow the same rule: only changes made after loading mark the definition
        ' dirty.
        If m_IsLoadingFlag = False Then Def.IsDirty = True
    End Sub

    ''' <summary>
    ''' this method updates the summation at the bottom
    ''' of the UI
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grd_CellSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim s As String = ""
        Try
            ' The label is cleared first so a failure leaves it blank rather than showing a stale
            ' total.
            Me.lblSummation.Caption = ""
            s = GetSummationText(grd)
            lblSummation.Caption = s
        Catch ex As Exception
            Me.lblSummation.Caption = ""
        End Try
    End Sub

    ''' <summary>
    ''' this method forces an update of the chart if and when one
    ''' is clicked...
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub grd_CellClick(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotCellEventArgs)
        Try
            ' Clicks are ignored while the form is busy, so the chart is not rebuilt in the middle
            ' of other work.
            If Me.m_Busy = True Then Exit Sub
            UpdateChart(e)
        Catch ex As Exception
            ' Chart errors are shown to the user instead of being swallowed like the painting
            ' errors.
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.OkOnly, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Decides which left clicks on field values reach the grid. Setting Handled on the DevExpress
    ''' mouse args swallows the click. While busy every click is swallowed.
    ''' </summary>
    Private Sub grd_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            Dim rightmostColumn As Integer = 0
            Dim rightmostRow As Integer = 0
            Dim viewInfo As DevExpress.XtraPivotGrid.ViewInfo.PivotFieldsAreaCellViewInfo
            If Me.m_Busy = True Then
                DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(e).Handled = True
                Exit Sub
            End If
            If e.Button = Windows.Forms.MouseButtons.Left Then
                Dim hti As PivotGridHitInfo = grd.CalcHitInfo(e.Location)
                If hti Is Nothing = False Then
                    If hti.ValueInfo Is Nothing = False Then
                        If hti.ValueInfo.Field Is Nothing = False Then
                            If hti.ValueInfo.Field.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea Then
                                'find the last "row" field
                                For Each fld As PivotGridField In grd.Fields
                                    If fld.Area = PivotArea.RowArea Then
                                        If fld.AreaIndex > rightmostRow Then
                                            rightmostRow = fld.AreaIndex
                                        End If
                                    End If
                                Next
                                ' rightmostRow > 0 means at least two row fields exist, because
                                ' AreaIndex starts at 0. Only fields before the last one have
                                ' expand buttons.
                                If rightmostRow > 0 Then
                                    If hti.ValueInfo.Field.AreaIndex < rightmostRow Then
                                        viewInfo = TryCast(hti.ValueInfo.Data.ViewInfo.GetViewInfoAtPoint(hti.HitPoint), DevExpress.XtraPivotGrid.ViewInfo.PivotFieldsAreaCellViewInfo)
                                        If viewInfo Is Nothing = False Then
                                            ' The click passes only when it is inside the 16 by 16
                                            ' pixel corner at the top left of the cell. If an
                                            ' expanded value is clicked elsewhere, the click is
                                            ' dropped. Example: with bounds at (200,40), a click
                                            ' at (210,50) passes, but (230,50) is dropped.
                                            ' Collapsed values always pass, so they can still
                                            ' expand.
                                            If hti.HitPoint.X > viewInfo.ControlBounds.X + 16 Or hti.HitPoint.Y > viewInfo.ControlBounds.Y + 16 Then
                                                'let this go through if we are expanding
                                                'but don't let it go through if we are 
                                                'about to collapse it...
                                                If hti.ValueInfo.IsCollapsed = False Then
                                                    DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(e).Handled = True
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                            If hti.ValueInfo.Field.Area = DevExpress.XtraPivotGrid.PivotArea.ColumnArea Then
                                'trap.  if the field is the last "column"
                                'field we don't want it to expand or collapse
                                For Each fld As PivotGridField In grd.Fields
                                    If fld.Area = PivotArea.ColumnArea Then
                                        If fld.AreaIndex > rightmostColumn Then
                                            rightmostColumn = fld.AreaIndex
                                        End If
                                    End If
                                Next
                                ' The last column field cannot be expanded, so every click on it
                                ' is dropped. rightmostColumn starts at 0, so a single column
                                ' field is blocked too.
                                If hti.ValueInfo.Field.AreaIndex = rightmostColumn Then
                                    DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(e).Handled = True
                                Else
                                    viewInfo = TryCast(hti.ValueInfo.Data.ViewInfo.GetViewInfoAtPoint(hti.HitPoint), DevExpress.XtraPivotGrid.ViewInfo.PivotFieldsAreaCellViewInfo)
                                    If viewInfo Is Nothing = False Then
                                        ' Other column fields only check the horizontal position:
                                        ' a click more than 14 pixels right of the left edge is
                                        ' dropped.
                                        If hti.HitPoint.X > viewInfo.ControlBounds.X + 14 Then
                                            DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(e).Handled = True
                                        End If
                                    End If
                                End If
                            End If
                            ' Every click on a data-area field value is swallowed.
                            If hti.ValueInfo.Field.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea Then
                                DevExpress.Utils.DXMouseEventArgs.GetMouseArgs(e).Handled = True
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            'don't care
        End Try
    End Sub
    Private Sub grd_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            If Me.m_Busy = True Then Exit Sub

            Dim g As DevExpress.XtraPivotGrid.PivotGridControl = DirectCast(sender, DevExpress.XtraPivotGrid.PivotGridControl)
            Dim hti As PivotGridHitInfo = g.CalcHitInfo(e.Location)
            If e.Button = Windows.Forms.MouseButtons.Left Then
                'If we're showing a chart, when a 
                'cell in the grid is clicked then we
                'want to update the showing chart
                'with the relevant data...
                If Not hti Is Nothing AndAlso Not hti.ValueInfo Is Nothing AndAlso Not hti.ValueInfo.Field Is Nothing Then
                    ' A click on a row-area header updates the chart with the clicked cell, or
                    ' with the focused cell's info when the hit test has no cell.
                    If hti.ValueInfo.Field.Area = PivotArea.RowArea Then
                        If Not hti.CellInfo Is Nothing Then
                            UpdateChart(hti.CellInfo)
                        Else
                            If Not g Is Nothing AndAlso Not g.Cells Is Nothing Then
                                Dim c As Point = g.Cells.FocusedCell
                                Dim cell As PivotCellEventArgs = g.Cells.GetCellInfo(g.Cells.FocusedCell.X, g.Cells.FocusedCell.Y)
                                If cell Is Nothing = False Then UpdateChart(cell)
                            End If
                        End If
                    End If
                End If
            End If
            ' This check runs for any button once the busy test has passed, and closes the editor
            ' whenever cells are multi-selected.
            Try 'trap
                'this block does the trick at destroying the hanging control that
                'is sometimes visible after selecting multiple cells
                If Not grd.Cells.MultiSelection Is Nothing AndAlso Not grd.Cells.MultiSelection.SelectedCells Is Nothing AndAlso grd.Cells.MultiSelection.SelectedCells.Count > 0 Then
                    CloseGridEditor()
                End If
            Catch ex As Exception
                'dc
            End Try
        Catch ex As Exception
            'don't care
        End Try
    End Sub

    Private Sub grd_FocusedCellChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Moving the focus clears the summation so an old total is not left showing.
        Me.lblSummation.Caption = ""
    End Sub

    ''' <summary>
    ''' Returns an empty string while the form is busy. Only cells whose row is a plain value are
    ''' counted, so total rows add nothing. Example: selected values 10 and 20 plus a focused cell
    ''' of 30 outside the selection give "Sum = 60.00     Average = 20.00     Count = 3".
    ''' </summary>
    Private Function GetSummationText(ByVal Grid As DevExpress.XtraPivotGrid.PivotGridControl) As String
        'this method sums and averages all visible
        'data in the DataArea and returns the result in
        'a formatted string
        Dim Sum As Decimal = 0.0#
        Dim Count As Decimal = 0.0#
        Dim Avg As Decimal = 0.0#
        Dim s As String = ""

        Dim val As Decimal = 0.0#
        Dim cell As PivotCellEventArgs = Nothing

        If Me.m_Busy = True Then Return ""

        For Each p As Point In Grid.Cells.MultiSelection.SelectedCells
            cell = Grid.Cells.GetCellInfo(p.X, p.Y)
            If cell.RowValueType = DevExpress.XtraPivotGrid.PivotGridValueType.Value Then
                val = CType(cell.Value, Decimal)
                Sum = Sum + val
                Count = Count + 1
            End If
        Next

        ' The focused cell is counted separately when it lies outside the selection rectangle, so
        ' it is not added twice when it is inside it.
        Dim r As Rectangle = Grid.Cells.Selection
        Dim success As Boolean = r.Contains(Grid.Cells.FocusedCell)
        If success = False Then
            cell = Grid.Cells.GetFocusedCellInfo
            If cell.RowValueType = PivotGridValueType.Value Then
                val = CType(cell.Value, Decimal)
                Sum = Sum + val
                Count = Count + 1
            End If
        End If

        ' With no counted cells the average stays 0 instead of dividing by zero.
        If Count > 0 Then Avg = Sum / Count

        ' The format adds thousands separators and two decimals, so 1234.5 shows as "1,234.50";
        ' Count uses no decimals.
        s = "Sum = " & Format(Sum, "###,###,##0.00") & _
            "     Average = " & Format(Avg, "###,###,##0.00") & _
            "     Count = " & Format(Count, "###,###,##0")
        Return s

    End Function

#End Region
    Private Sub riic_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub
    Private Sub riic_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Double-clicking the editor opens a drilldown of the records behind the focused cell,
        ' unless the form is busy.
        If m_Busy = True Then Exit Sub
        Dim cell As PivotCellEventArgs = Nothing
        cell = grd.Cells.GetCellInfo(grd.Cells.FocusedCell.X, grd.Cells.FocusedCell.Y)
        ShowDrilldown(cell.CreateDrillDownDataSource)
    End Sub
End Class
