' Handles the column context menu of GridView1 on the grid report form: progress-bar display,
' group and footer totals, caption editing, header and cell fonts, removal of number formatting,
' and horizontal alignment. Every action targets GridView1.FocusedColumn, so the column must be
' focused before the menu item runs. The progress-bar choice is also written into the field
' options of the report view named by GetCurrentViewName(). When m_ConfigureForDemandPlanning is
' set, format removal and alignment are copied to the three detail views by column AbsoluteIndex.
' Font editing shares the TheFontDialog field between a menu handler and its Apply callback, and
' any error ends in a message box instead of propagating.
Imports DevExpress
Imports DevExpress.Data
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Grid.ViewInfo
Imports DevExpress.XtraGrid.Views.Base
Imports RSI.Framework
Imports RSI.Framework.GridSortFilter
Imports NorteVo
Imports DorbeTo
Imports QueryDesigner.Documents


Namespace QueryDesignObjects
Partial Public Class GridReportForm
    Inherits DevExpress.XtraEditors.XtraForm


    ''' <summary>
    ''' Selected cells get SkinColor as both BackColor and BackColor2, so any gradient collapses to
    ''' one flat colour, with black text for contrast. The TryCast guards against the event being
    ''' raised by something other than a GridView.
    ''' </summary>
    Private Sub GridView1_RowCellStyle(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles GridView1.RowCellStyle
        Dim view As GridView = TryCast(sender, GridView)
        If view IsNot Nothing AndAlso view.IsCellSelected(e.RowHandle, e.Column) Then
            e.Appearance.BackColor = SkinColor
            e.Appearance.BackColor2 = SkinColor
            e.Appearance.ForeColor = Color.Black
        End If
    End Sub


    ''' <summary>
    ''' Turns the focused column into a read-only horizontal progress bar and records the choice in
    ''' the current report view's field options. That option record, unlike the editor assignment,
    ''' can be carried beyond the grid control itself.
    ''' </summary>
    Private Sub mnuDisplayAsProgressBar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDisplayAsProgressBar.Click

        Dim col As DevExpress.XtraGrid.Columns.GridColumn = CType(Nothing, DevExpress.XtraGrid.Columns.GridColumn)
        Dim opt As BlueSkyOlapReportFieldOption

        Try
            col = GridView1.FocusedColumn
            If col IsNot Nothing Then
                Dim Repo As New RepositoryItemProgressBar
                ' The bar's display format is copied from the column so its title text is
                ' formatted like the column's other cells; a column with FormatString "p0" shows
                ' its bar title as a whole percentage.
                Repo.DisplayFormat.FormatType = col.DisplayFormat.FormatType
                Repo.DisplayFormat.FormatString = col.DisplayFormat.FormatString
                ' DisplayText export makes exported output carry the formatted text rather than
                ' the progress-bar editor.
                Repo.ExportMode = DevExpress.XtraEditors.Repository.ExportMode.DisplayText
                Repo.ShowTitle = True
                Repo.ProgressKind = DevExpress.XtraEditors.Controls.ProgressKind.Horizontal
                Repo.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
                Repo.ReadOnly = True
                col.ColumnEdit = Repo

                Dim v As BlueSkyOlapReportView
                ' If no view matches the current name, the editor is still applied but nothing is
                ' recorded for the field.
                v = m_Report.Views.ItemData(GetCurrentViewName())
                If v IsNot Nothing Then
                    ' An existing option for this field is updated in place; otherwise a new one
                    ' is created and added, so a field has at most one option entry per view
                    ' through this path.
                    opt = v.FieldOptions.ItemData(col.FieldName)
                    If opt IsNot Nothing Then
                        opt.IsProgressBar = True
                    Else
                        opt = New BlueSkyOlapReportFieldOption(col.FieldName)
                        opt.IsProgressBar = True
                        v.FieldOptions.Add(opt)
                    End If
                End If

            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try

    End Sub


    ''' <summary>
    ''' Reverses mnuDisplayAsProgressBar_Click: clearing ColumnEdit returns the column to the grid's
    ''' default editor, and the field option is set to IsProgressBar False.
    ''' </summary>
    Private Sub mnuClearProgressBar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuClearProgressBar.Click

        Dim col As DevExpress.XtraGrid.Columns.GridColumn = CType(Nothing, DevExpress.XtraGrid.Columns.GridColumn)
        Dim opt As BlueSkyOlapReportFieldOption

        Try
            col = GridView1.FocusedColumn
            If col IsNot Nothing Then


                col.ColumnEdit = Nothing

                Dim v As BlueSkyOlapReportView
                v = m_Report.Views.ItemData(GetCurrentViewName())
                If v IsNot Nothing Then
                    opt = v.FieldOptions.ItemData(col.FieldName)
                    If opt IsNot Nothing Then
                        opt.IsProgressBar = False
                    Else
                        ' A field that never had an option still gets one with IsProgressBar
                        ' False, so the view ends up with an explicit entry either way.
                        opt = New BlueSkyOlapReportFieldOption(col.FieldName)
                        opt.IsProgressBar = False
                        v.FieldOptions.Add(opt)
                    End If
                End If

            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Opens the caption editor for the focused column; nothing happens when no column has focus.
    ''' </summary>
    Private Sub EditColumnHeaderToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditColumnHeaderToolStripMenuItem.Click
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = CType(Nothing, DevExpress.XtraGrid.Columns.GridColumn)
        Try
            col = GridView1.FocusedColumn
            If col IsNot Nothing Then
                EditColumnHeader(col)
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Each totals menu item passes its summary type to ApplyTotal, which does all the work for the
    ''' focused column.
    ''' </summary>
    Private Sub ApplyTotalsSUM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyTotalsSUM.Click
        ApplyTotal(SummaryItemType.Sum)
    End Sub

    Private Sub ApplyTotalsAVG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyTotalsAVG.Click
        ApplyTotal(SummaryItemType.Average)
    End Sub

    Private Sub ApplyTotalsCOUNT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyTotalsCOUNT.Click
        ApplyTotal(SummaryItemType.Count)
    End Sub

    Private Sub ApplyTotalsMIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyTotalsMIN.Click
        ApplyTotal(SummaryItemType.Min)
    End Sub

    Private Sub ApplyTotalsMAX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyTotalsMAX.Click
        ApplyTotal(SummaryItemType.Max)
    End Sub

    Private Sub ApplyTotalsNONE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ApplyTotalsNONE.Click
        ApplyTotal(SummaryItemType.None)
    End Sub

    ''' <summary>
    ''' Sets both the group summary (keyed by field name in GridView1.GroupSummary) and the column
    ''' footer summary to the same type and format. SummaryItemType.None removes the group summary
    ''' and blanks the footer summary instead.
    ''' </summary>
    Private Sub ApplyTotal(ByVal SummaryType As SummaryItemType)
        Dim gi As GridGroupSummaryItem
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = CType(Nothing, DevExpress.XtraGrid.Columns.GridColumn)


        Dim CountLabel As String = ""

        Try
            col = GridView1.FocusedColumn
            If col IsNot Nothing Then


                If SummaryType = SummaryItemType.None Then
                    ' Removing the group item by field name keeps GroupSummary free of a stale
                    ' entry when totals are switched off.
                    gi = GridView1.GroupSummary.Item(col.FieldName)
                    If Not gi Is Nothing Then
                        GridView1.GroupSummary.Remove(gi)
                    End If

                    col.SummaryItem.FieldName = ""
                    col.SummaryItem.SummaryType = SummaryItemType.None

                Else

                    ' Only Count gets a text prefix. For Count on a column with FormatString "n0"
                    ' the format becomes "Count: {0:n0}"; for Sum it is "{0:n0}".
                    If SummaryType = SummaryItemType.Count Then
                        CountLabel = "Count: "
                    Else
                        CountLabel = ""
                    End If

                    ' Looking up by field name first means choosing a new total type replaces the
                    ' old group summary for that column rather than adding a second one.
                    gi = GridView1.GroupSummary.Item(col.FieldName)
                    If gi Is Nothing Then
                        gi = New GridGroupSummaryItem
                        gi.FieldName = col.FieldName
                        gi.Tag = col.FieldName
                        gi.SummaryType = SummaryType
                        gi.DisplayFormat = CountLabel + "{0:" & col.DisplayFormat.FormatString & "}"
                        ' ShowInGroupColumnFooter is pointed at the same column, so the group
                        ' total appears under the column it summarises.
                        gi.ShowInGroupColumnFooter = GridView1.Columns(col.FieldName)
                        GridView1.GroupSummary.Add(gi)
                    Else
                        gi.FieldName = col.FieldName
                        gi.Tag = col.FieldName
                        gi.SummaryType = SummaryType
                        gi.DisplayFormat = CountLabel + "{0:" & col.DisplayFormat.FormatString & "}"
                        gi.ShowInGroupColumnFooter = GridView1.Columns(col.FieldName)
                    End If

                    ' The footer summary is set after the group summary and gets the same format
                    ' string, so footer and group totals read alike.
                    col.SummaryItem.FieldName = col.FieldName
                    col.SummaryItem.SummaryType = SummaryType
                    col.SummaryItem.DisplayFormat = CountLabel + "{0:" & col.DisplayFormat.FormatString & "}"

                End If

            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try

    End Sub


    ''' <summary>
    ''' Shows GetNameForm prefilled with the current caption and the field name in its title. The
    ''' caption changes only when frm.Status reports that the user confirmed.
    ''' </summary>
    Private Sub EditColumnHeader(ByVal p As DevExpress.XtraGrid.Columns.GridColumn)
        If p Is Nothing Then
            Return
        End If

        Dim frm As GetNameForm = Nothing

        Try
            frm = New GetNameForm
            frm.Setup("Header Text: ", "Change Column Header Text")
            frm.Value = p.Caption
            frm.Text = "Field: " + p.FieldName
            frm.ShowDialog()
            If frm.Status Then
                p.Caption = frm.NewName
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try

        ' Disposal sits outside the Try so the dialog is released whether ShowDialog succeeded or
        ' threw.
        If frm IsNot Nothing Then frm.Dispose()
        frm = Nothing

    End Sub

    ''' <summary>
    ''' Apply callback for the header font dialog: it lets the user preview a font on the focused
    ''' column's header while the dialog is still open. The Nothing check covers a call after the
    ''' menu handler has cleared TheFontDialog.
    ''' </summary>
    Private Sub ApplyFontHeader(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If TheFontDialog IsNot Nothing Then
                ' A new Font is built from the dialog's font and style, rather than the dialog's
                ' Font object being assigned directly.
                GridView1.FocusedColumn.AppearanceHeader.Font = New System.Drawing.Font(TheFontDialog.Font, TheFontDialog.Font.Style)
                GridView1.FocusedColumn.AppearanceHeader.ForeColor = TheFontDialog.Color
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Apply callback for the cell font dialog; identical to ApplyFontHeader but writes
    ''' AppearanceCell instead of AppearanceHeader.
    ''' </summary>
    Private Sub ApplyFontColumn(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If TheFontDialog IsNot Nothing Then
                GridView1.FocusedColumn.AppearanceCell.Font = New System.Drawing.Font(TheFontDialog.Font, TheFontDialog.Font.Style)
                GridView1.FocusedColumn.AppearanceCell.ForeColor = TheFontDialog.Color
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Opens a font dialog seeded with the focused column's header font and colour. Apply previews
    ''' through ApplyFontHeader, and OK commits the same values. The field is stored before
    ''' ShowDialog because the Apply callback reads it.
    ''' </summary>
    Private Sub mnuHeaderFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHeaderFont.Click
        Try
            TheFontDialog = New FontDialog()
            TheFontDialog.Font = GridView1.FocusedColumn.AppearanceHeader.Font
            TheFontDialog.Color = GridView1.FocusedColumn.AppearanceHeader.ForeColor
            TheFontDialog.ShowEffects = True
            TheFontDialog.ShowColor = True
            TheFontDialog.ShowApply = True
            TheFontDialog.AllowSimulations = True
            TheFontDialog.AllowVerticalFonts = False
            ' The Apply event only fires because ShowApply is True; the handler reads
            ' TheFontDialog, not its sender.
            AddHandler TheFontDialog.Apply, AddressOf ApplyFontHeader

            If TheFontDialog.ShowDialog() = DialogResult.OK Then
                GridView1.FocusedColumn.AppearanceHeader.Font = New System.Drawing.Font(TheFontDialog.Font, TheFontDialog.Font.Style)
                GridView1.FocusedColumn.AppearanceHeader.ForeColor = TheFontDialog.Color
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            ' Clearing the field in Finally runs after OK, Cancel or an error, so the Apply
            ' callbacks see Nothing outside an open dialog.
            TheFontDialog = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as mnuHeaderFont_Click but for cell text, with ApplyFontColumn as the preview
    ''' callback.
    ''' </summary>
    Private Sub mnuColumnFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuColumnFont.Click
        Try
            TheFontDialog = New FontDialog()
            TheFontDialog.Font = GridView1.FocusedColumn.AppearanceCell.Font
            TheFontDialog.Color = GridView1.FocusedColumn.AppearanceCell.ForeColor
            TheFontDialog.ShowEffects = True
            TheFontDialog.ShowColor = True
            TheFontDialog.ShowApply = True
            TheFontDialog.AllowSimulations = True
            TheFontDialog.AllowVerticalFonts = False
            AddHandler TheFontDialog.Apply, AddressOf ApplyFontColumn

            If TheFontDialog.ShowDialog() = DialogResult.OK Then
                GridView1.FocusedColumn.AppearanceCell.Font = New System.Drawing.Font(TheFontDialog.Font, TheFontDialog.Font.Style)
                GridView1.FocusedColumn.AppearanceCell.ForeColor = TheFontDialog.Color
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        Finally
            TheFontDialog = Nothing
        End Try

    End Sub
    ''' <summary>
    ''' Opens the shared format dialog; the argument 0 is passed through to ShowFormatDialog
    ''' unchanged.
    ''' </summary>
    Private Sub FormatDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormatDataToolStripMenuItem.Click
        ShowFormatDialog(0)
    End Sub

    ''' <summary>
    ''' Strips number formatting from the focused column and rebuilds the footer and group summary
    ''' format strings on the now-empty format, which leaves "{0:}". In demand-planning mode the
    ''' same reset is applied to the column at the same AbsoluteIndex in each detail view.
    ''' </summary>
    Private Sub RemoveFormattingToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveFormattingToolStripMenuItem1.Click
        Dim gi As GridGroupSummaryItem
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = CType(Nothing, DevExpress.XtraGrid.Columns.GridColumn)
        Dim index As Integer = 0

        Try
            col = GridView1.FocusedColumn
            If col IsNot Nothing Then
                col.DisplayFormat.Format = Nothing
                col.DisplayFormat.FormatString = ""
                col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None
                ' This runs after FormatString is cleared, so the summary keeps its value
                ' placeholder but no longer uses the old format; any "Count: " prefix set by
                ' ApplyTotal is dropped here.
                col.SummaryItem.DisplayFormat = "{0:" & col.DisplayFormat.FormatString & "}"

                gi = GridView1.GroupSummary.Item(col.FieldName)
                If gi IsNot Nothing Then
                    gi.DisplayFormat = "{0:" & col.DisplayFormat.FormatString & "}"
                End If
                ' The detail views are matched by position, not by field name, so the reset lands
                ' on the right column only while those views keep the same column order as
                ' GridView1.
                If m_ConfigureForDemandPlanning AndAlso GridView1 IsNot Nothing AndAlso GridView1.FocusedColumn IsNot Nothing Then
                    index = GridView1.FocusedColumn.AbsoluteIndex
                    If Not m_HistoryDetailView Is Nothing _
                    AndAlso m_HistoryDetailView.Columns.Count >= index Then
                        ' Each detail view has its own empty Catch, so a failure on one view does
                        ' not stop the others or reach the message box.
                        Try
                            col = m_HistoryDetailView.Columns(index)
                            If Not col Is Nothing Then
                                col.DisplayFormat.Format = Nothing
                                col.DisplayFormat.FormatString = ""
                                col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None
                            End If
                        Catch ex As Exception

                        End Try
                    End If

                    If Not m_ufDetailView Is Nothing _
                    AndAlso m_ufDetailView.Columns.Count >= index Then
                        Try
                            col = m_ufDetailView.Columns(index)
                            If Not col Is Nothing Then
                                col.DisplayFormat.Format = Nothing
                                col.DisplayFormat.FormatString = ""
                                col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None
                            End If
                        Catch ex As Exception

                        End Try
                    End If

                    If Not m_lfDetailView Is Nothing _
                    AndAlso m_lfDetailView.Columns.Count >= index Then
                        Try
                            col = m_lfDetailView.Columns(index)
                            If Not col Is Nothing Then
                                col.DisplayFormat.Format = Nothing
                                col.DisplayFormat.FormatString = ""
                                col.DisplayFormat.FormatType = DevExpress.Utils.FormatType.None
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
    End Sub

    ''' <summary>
    ''' Left-aligns the focused column's cell text and, in demand-planning mode, the column at the
    ''' same AbsoluteIndex in each detail view. It uses the same positional mirroring and per-view
    ''' error swallowing as RemoveFormattingToolStripMenuItem1_Click.
    ''' </summary>
    Private Sub LeftToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftToolStripMenuItem.Click
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = CType(Nothing, DevExpress.XtraGrid.Columns.GridColumn)
        Dim index As Integer = 0

        Try
            col = GridView1.FocusedColumn
            If col IsNot Nothing Then
                col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                If m_ConfigureForDemandPlanning AndAlso GridView1 IsNot Nothing AndAlso GridView1.FocusedColumn IsNot Nothing Then
                    ' The index is read from GridView1 before col is reused for the detail-view
                    ' columns, so every view gets the same position.
                    index = GridView1.FocusedColumn.AbsoluteIndex

                    If Not m_HistoryDetailView Is Nothing _
                    AndAlso m_HistoryDetailView.Columns.Count >= index Then
                        ' Failures on a single detail view are ignored so the remaining views are
                        ' still updated.
                        Try
                            col = m_HistoryDetailView.Columns(index)
                            If Not col Is Nothing Then
                                col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                            End If
                        Catch ex As Exception

                        End Try
                    End If

                    If Not m_ufDetailView Is Nothing _
                    AndAlso m_ufDetailView.Columns.Count >= index Then
                        Try
                            col = m_ufDetailView.Columns(index)
                            If Not col Is Nothing Then
                                col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                            End If
                        Catch ex As Exception

                        End Try
                    End If

                    If Not m_lfDetailView Is Nothing _
                    AndAlso m_lfDetailView.Columns.Count >= index Then
                        Try
                            col = m_lfDetailView.Columns(index)
                            If Not col Is Nothing Then
                                col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
    End Sub


    ''' <summary>
    ''' Same as LeftToolStripMenuItem_Click but with Center alignment, mirrored by AbsoluteIndex to
    ''' the three detail views in demand-planning mode.
    ''' </summary>
    Private Sub CenterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CenterToolStripMenuItem.Click
        Dim col As DevExpress.XtraGrid.Columns.GridColumn = CType(Nothing, DevExpress.XtraGrid.Columns.GridColumn)
        Dim index As Integer = 0

        Try
            col = GridView1.FocusedColumn
            If col IsNot Nothing Then
                col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                If m_ConfigureForDemandPlanning AndAlso GridView1 IsNot Nothing AndAlso GridView1.FocusedColumn IsNot Nothing Then
                    ' The index from GridView1 is reused for all three detail views, which assumes
                    ' they share GridView1's column positions.
                    index = GridView1.FocusedColumn.AbsoluteIndex

                    If Not m_HistoryDetailView Is Nothing _
                    AndAlso m_HistoryDetailView.Columns.Count >= index Then
                        ' Each view is wrapped separately so an error on one view does not prevent
                        ' centring on the next.
                        Try
                            col = m_HistoryDetailView.Columns(index)
                            If Not col Is Nothing Then
                                col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                            End If
                        Catch ex As Exception

                        End Try
                    End If

                    If Not m_ufDetailView Is Nothing _
                    AndAlso m_ufDetailView.Columns.Count >= index Then
                        Try
                            col = m_ufDetailView.Columns(index)
                            If Not col Is Nothing Then
                                col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                            End If
                        Catch ex As Exception

                        End Try
                    End If

                    If Not m_lfDetailView Is Nothing _
                    AndAlso m_lfDetailView.Columns.Count >= index Then
                        Try
                            col = m_lfDetailView.Columns(index)
                            If Not col Is Nothing Then
                                col.AppearanceCell.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                            End If
                        Catch ex As Exception

                        End Try
                    End If
                End If
            End If
        Catch ex As Exception
            NorteVo.Globals.bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Information, "Error")
        End Try
    End Sub


End Class
End Namespace
