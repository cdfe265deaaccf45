' Event handlers for a pivot report form's header context menu and appearance buttons. They change
' the caption, format, alignment, summary type or editor of pivot grid fields. Most handlers
' follow one path: read the focused cell from grd, take its DataField, act only when that is not
' Nothing, and show any exception in an error box. The format dialog and the progress bar handler
' also write into m_Report, in its ExceptionHighlights and the current view's FieldOptions, so
' those changes outlive the grid's own settings. The appearance buttons reuse the m_Properties
' field for each modal dialog they open.
Imports QueryDesigner.QueryDesignObjects
Imports QueryDesigner.Documents
Imports BrasaZa
Imports DevExpress.XtraPivotGrid
Imports DevExpress.Data
Imports DevExpress.Data.PivotGrid
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports NorteVo

Namespace QueryDesignObjects
Partial Public Class PivotReportForm
    Inherits DevExpress.XtraEditors.XtraForm

#Region " Pivot Grid Header Menu "
    ''' <summary>
    ''' Lets the user rename the focused data field. Line breaks appear as "&lt;br&gt;" in the
    ''' single-line input box and are stored in the caption as CR+LF. For example, entering
    ''' "Total&lt;br&gt;Sales" gives the caption "Total" CR LF "Sales" with one break, so two header
    ''' lines.
    ''' </summary>
    Private Sub mnuChangeColumnHeader_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuChangeColumnHeader.Click
        Dim formDlg As GetNameForm
        Dim newName As String
        Dim LineMarkerCount As Integer
        Dim MaxLineMarkerCount As Integer
        Dim LineMarker As String
        Dim data As PivotGridField = Nothing

        LineMarkerCount = 0
        newName = ""
        Dim c As Char = ControlChars.Cr
        ' The marker is the two-character CR LF pair, so a caption holding a lone LF is neither
        ' converted to "<br>" nor counted as a break.
        LineMarker = c.ToString & ControlChars.Lf.ToString
        MaxLineMarkerCount = 0

        Try
            Dim info As PivotCellEventArgs = Me.grd.Cells.GetFocusedCellInfo
            Dim field As PivotGridField = info.DataField

            If Not field Is Nothing Then
                formDlg = New GetNameForm
                formDlg.Setup("Header Text: ", "Change Column Header Text")
                ' Existing breaks are turned into "<br>" so the user sees and can edit them, and
                ' they round-trip back to CR LF on save.
                If field.Caption.Contains(LineMarker) Then
                    newName = field.Caption
                    newName = newName.Replace(LineMarker, "<br>")
                    formDlg.Value = newName
                Else
                    formDlg.Value = field.Caption
                End If
                formDlg.Text = "Field: " & field.FieldName
                formDlg.ShowDialog()
                ' A false Status means the dialog was cancelled, and the field is left untouched.
                If formDlg.Status Then
                    ' The count of "<br>" in the new text seeds the maximum, so the edited caption
                    ' counts even when the field is not in the data area.
                    LineMarkerCount = CountStringOccurrences(formDlg.NewName, "<br>")
                    MaxLineMarkerCount = LineMarkerCount
                    If LineMarkerCount > 0 Then
                        newName = formDlg.NewName
                        newName = newName.Replace("<br>", LineMarker)
                        ' This line count is provisional; it is overwritten after the scan below
                        ' by the highest count across all data fields.
                        field.ColumnValueLineCount = LineMarkerCount + 1
                        field.Caption = newName
                    Else
                        field.ColumnValueLineCount = 1
                        field.Caption = formDlg.NewName
                    End If
                    data = Nothing
                    ' Scans every data-area caption, which by now includes the edited one, for CR
                    ' LF breaks. Only the focused field's ColumnValueLineCount is set from the
                    ' result. Example: the edited caption has 1 break and another data field has
                    ' 2, so MaxLineMarkerCount is 2 and the line count becomes 3.
                    For Each data In Me.grd.Fields
                        If Not data Is Nothing AndAlso Not data.Caption Is Nothing AndAlso data.Area = PivotArea.DataArea Then
                            LineMarkerCount = CountStringOccurrences(data.Caption, LineMarker)
                            If LineMarkerCount > MaxLineMarkerCount Then MaxLineMarkerCount = LineMarkerCount
                        End If
                    Next
                    ' The counts cannot be negative, so the header always gets at least one line.
                    If MaxLineMarkerCount < 0 Then MaxLineMarkerCount = 0
                    field.ColumnValueLineCount = MaxLineMarkerCount + 1
                End If
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try
        ' formDlg is Nothing here when no data field was focused, so clearing it is harmless.
        formDlg = Nothing
    End Sub
    ''' <summary>
    ''' Copies the selected cells; any exception is swallowed without a message, unlike most
    ''' handlers here.
    ''' </summary>
    Private Sub CopyToClipboardToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToClipboardToolStripMenuItem.Click
        Try

            Me.grd.Cells.CopySelectionToClipboard()

        Catch ex As Exception
        End Try

    End Sub
    ''' <summary>
    ''' Clears the focused data field's cell format, then resets its ValueFormat, which is separate
    ''' from CellFormat, by data type. DateTime fields get month/day/year with a 12-hour time,
    ''' strings get no format, and every other type gets a numeric pattern with no decimals or group
    ''' separators. The fieldedit variable is never assigned a form.
    ''' </summary>
    Private Sub RemoveFormattingToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RemoveFormattingToolStripMenuItem.Click
        Dim fieldedit As GetNameForm
        Try
            Dim info As PivotCellEventArgs = Me.grd.Cells.GetFocusedCellInfo
            Dim field As PivotGridField = Nothing

            field = info.DataField
            If Not field Is Nothing Then
                field.CellFormat.Format = Nothing
                field.CellFormat.FormatString = ""
                field.CellFormat.FormatType = DevExpress.Utils.FormatType.None
                If field.DataType Is GetType(System.DateTime) Then
                    field.ValueFormat.FormatString = "MM/dd/yyyy hh:mm tt"
                    field.ValueFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                ElseIf field.DataType Is GetType(System.String) Then
                    field.ValueFormat.FormatString = ""
                    field.ValueFormat.FormatType = DevExpress.Utils.FormatType.None
                Else
                    field.ValueFormat.FormatString = "#############0"
                    field.ValueFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                End If

            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try
        fieldedit = Nothing

    End Sub
    ''' <summary>
    ''' This handler and the next two set horizontal text alignment on only the focused data field's
    ''' Value appearance. Near is left, Center is centred and Far is right in a left-to-right
    ''' layout.
    ''' </summary>
    Private Sub btnHeaderLeftAligned_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHeaderLeftAligned.Click
        Try
            Dim info As PivotCellEventArgs = Me.grd.Cells.GetFocusedCellInfo
            Dim field As PivotGridField = Nothing
            field = info.DataField
            If Not field Is Nothing Then
                field.Appearance.Value.TextOptions.HAlignment = HorzAlignment.Near
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub
    Private Sub btnHeaderCenterAligned_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHeaderCenterAligned.Click
        Try
            Dim info As PivotCellEventArgs = Me.grd.Cells.GetFocusedCellInfo
            Dim field As PivotGridField = Nothing
            field = info.DataField
            If Not field Is Nothing Then
                field.Appearance.Value.TextOptions.HAlignment = HorzAlignment.Center
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub
    Private Sub btnHeaderRightAligned_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHeaderRightAligned.Click
        Try
            Dim info As PivotCellEventArgs = Me.grd.Cells.GetFocusedCellInfo
            Dim field As PivotGridField = Nothing
            field = info.DataField
            If Not field Is Nothing Then
                field.Appearance.Value.TextOptions.HAlignment = HorzAlignment.Far
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub
    ''' <summary>
    ''' This handler and the next two apply one alignment to every field in the data area; row,
    ''' column and filter fields are skipped. Exceptions are swallowed silently.
    ''' </summary>
    Private Sub LeftAllColumnsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftAllColumnsToolStripMenuItem.Click
        Dim field As PivotGridField = Nothing
        Try

            For Each field In Me.grd.Fields
                If Not field Is Nothing AndAlso Not field.Appearance Is Nothing Then
                    If field.Area = PivotArea.DataArea Then
                        field.Appearance.Value.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Near
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CenterAllColumnsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CenterAllColumnsToolStripMenuItem.Click
        Dim field As PivotGridField = Nothing
        Try

            For Each field In Me.grd.Fields
                If Not field Is Nothing AndAlso Not field.Appearance Is Nothing Then
                    If field.Area = PivotArea.DataArea Then
                        field.Appearance.Value.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub RightAllColumnsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RightAllColumnsToolStripMenuItem.Click
        Dim field As PivotGridField = Nothing
        Try

            For Each field In Me.grd.Fields
                If Not field Is Nothing AndAlso Not field.Appearance Is Nothing Then
                    If field.Area = PivotArea.DataArea Then
                        field.Appearance.Value.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' This handler and the eight below switch the aggregation the grid uses for the focused data
    ''' field; the grid recomputes its cells from the new summary type.
    ''' </summary>
    Private Sub mnuAggrTypeSUM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAggrTypeSUM.Click
        Try
            Dim info As PivotCellEventArgs = Me.grd.Cells.GetFocusedCellInfo
            Dim field As PivotGridField = Nothing
            field = info.DataField
            If Not field Is Nothing Then
                field.SummaryType = PivotSummaryType.Sum
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try
    End Sub
    Private Sub mnuAggrTypeAVG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAggrTypeAVG.Click
        Try
            Dim info As PivotCellEventArgs = Me.grd.Cells.GetFocusedCellInfo
            Dim field As PivotGridField = Nothing
            field = info.DataField
            If Not field Is Nothing Then
                field.SummaryType = PivotSummaryType.Average
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try

    End Sub
    Private Sub mnuAggrTypeMIN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAggrTypeMIN.Click
        Try
            Dim info As PivotCellEventArgs = Me.grd.Cells.GetFocusedCellInfo
            Dim field As PivotGridField = Nothing
            field = info.DataField
            If Not field Is Nothing Then
                field.SummaryType = PivotSummaryType.Min
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try

    End Sub
    Private Sub mnuAggrTypeMAX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAggrTypeMAX.Click
        Try
            Dim info As PivotCellEventArgs = Me.grd.Cells.GetFocusedCellInfo
            Dim field As PivotGridField = Nothing
            field = info.DataField
            If Not field Is Nothing Then
                field.SummaryType = PivotSummaryType.Max
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try

    End Sub
    Private Sub mnuAggrTypeCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAggrTypeCount.Click
        Try
            Dim info As PivotCellEventArgs = Me.grd.Cells.GetFocusedCellInfo
            Dim field As PivotGridField = Nothing
            field = info.DataField
            If Not field Is Nothing Then
                field.SummaryType = PivotSummaryType.Count
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try

    End Sub
    Private Sub mnuAggrTypeStdDev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAggrTypeStdDev.Click
        Try
            Dim info As PivotCellEventArgs = Me.grd.Cells.GetFocusedCellInfo
            Dim field As PivotGridField = Nothing
            field = info.DataField
            If Not field Is Nothing Then
                field.SummaryType = PivotSummaryType.StdDev
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try

    End Sub
    ''' <summary>
    ''' StdDevp and Varp are the population forms, while StdDev and Var in the handlers above are
    ''' the sample forms.
    ''' </summary>
    Private Sub mnuAggrTypeStdDevP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAggrTypeStdDevP.Click
        Try
            Dim info As PivotCellEventArgs = Me.grd.Cells.GetFocusedCellInfo
            Dim field As PivotGridField = Nothing
            field = info.DataField
            If Not field Is Nothing Then
                field.SummaryType = PivotSummaryType.StdDevp
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try

    End Sub
    Private Sub mnuAggrTypeVar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAggrTypeVar.Click
        Try
            Dim info As PivotCellEventArgs = Me.grd.Cells.GetFocusedCellInfo
            Dim field As PivotGridField = Nothing
            field = info.DataField
            If Not field Is Nothing Then
                field.SummaryType = PivotSummaryType.Var
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try

    End Sub
    Private Sub mnuAggrTypeVarP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAggrTypeVarP.Click
        Try
            Dim info As PivotCellEventArgs = Me.grd.Cells.GetFocusedCellInfo
            Dim field As PivotGridField = Nothing
            field = info.DataField
            If Not field Is Nothing Then
                field.SummaryType = PivotSummaryType.Varp
            End If

        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the FormatData dialog for the focused data field, on the tab given by StartingTab. It
    ''' passes the current format, the report's exception highlights and the selected view tab's
    ''' text. There is no Try here, so exceptions reach the caller. Unlike the click handlers, it
    ''' checks info for Nothing first.
    ''' </summary>
    Public Sub ShowFormatDialog(ByVal StartingTab As Integer)
        Dim info As PivotCellEventArgs = Me.grd.Cells.GetFocusedCellInfo
        Dim field As PivotGridField = Nothing
        Dim fedit As FormatData

        If Not info Is Nothing Then
            field = info.DataField
            If Not field Is Nothing Then
                fedit = New FormatData(field.FieldName, field.CellFormat.FormatString, field.CellFormat.FormatType.ToString, m_Report.ExceptionHighlights, Me.ViewTabs.SelectedTabPage.Text, StartingTab)
                fedit.SummaryAggregationType = field.SummaryType
                fedit.ShowDialog()
                If fedit.Status Then
                    ' FormatType strings other than "Number", "DateTime" or "Custom" leave the
                    ' field's FormatType unchanged, yet the format string is still applied. The
                    ' summary type is written back only when FormatChanged is set.
                    If fedit.FormatChanged Then
                        If fedit.FormatType = "Number" Then field.CellFormat.FormatType = DevExpress.Utils.FormatType.Numeric
                        If fedit.FormatType = "DateTime" Then field.CellFormat.FormatType = DevExpress.Utils.FormatType.DateTime
                        If fedit.FormatType = "Custom" Then field.CellFormat.FormatType = DevExpress.Utils.FormatType.Custom
                        field.CellFormat.FormatString = fedit.FormatString
                        field.SummaryType = fedit.SummaryAggregationType
                    End If
                    ' Highlights are stored and reloaded into the grid for the current tab
                    ' whenever the dialog is confirmed, even if the format itself did not change.
                    m_Report.ExceptionHighlights = fedit.ExceptionHighlights
                    m_Report.ExceptionHighlights.LoadHighlights(Me.grd, Me.ViewTabs.SelectedTabPage.Text)
                End If
            End If
        End If


    End Sub
#End Region

#Region " Appearances Setup "
    ''' <summary>
    ''' This handler and the three below pass the grid's own appearance object to the dialog, so
    ''' edits apply to the grid directly. TopMost keeps the modal dialog in front, and m_Properties
    ''' is cleared once the dialog closes.
    ''' </summary>
    Private Sub btnCellAppearance_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCellAppearance.ItemClick
        m_Properties = New PivotGridAppearanceProperties(grd.Appearance.Cell, "Cell Appearance")
        m_Properties.TopMost = True
        m_Properties.ShowDialog()
        m_Properties = Nothing
    End Sub
    Private Sub btnSelectedCellAppearance_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnSelectedCellAppearance.ItemClick
        m_Properties = New PivotGridAppearanceProperties(grd.Appearance.SelectedCell, "Selected Cell Appearance")
        m_Properties.TopMost = True
        m_Properties.ShowDialog()
        m_Properties = Nothing
    End Sub
    Private Sub btnGrandTotalCellAppearance_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnGrandTotalCellAppearance.ItemClick
        m_Properties = New PivotGridAppearanceProperties(grd.Appearance.GrandTotalCell, "Grand Total Cell Appearance")
        m_Properties.TopMost = True
        m_Properties.ShowDialog()
        m_Properties = Nothing
    End Sub
    Private Sub btnTotalCellAppearance_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnTotalCellAppearance.ItemClick
        m_Properties = New PivotGridAppearanceProperties(grd.Appearance.TotalCell, "Total Cell Appearance")
        m_Properties.TopMost = True
        m_Properties.ShowDialog()
        m_Properties = Nothing
    End Sub
    ''' <summary>
    ''' Sets only the back colours of four grid appearances; total and grand total cells share one
    ''' colour.
    ''' </summary>
    Public Sub SetDefaultAppearances()
        grd.Appearance.Cell.BackColor = Color.White
        grd.Appearance.SelectedCell.BackColor = Color.SteelBlue
        grd.Appearance.TotalCell.BackColor = Color.LightSteelBlue
        grd.Appearance.GrandTotalCell.BackColor = Color.LightSteelBlue

    End Sub

#End Region


    ''' <summary>
    ''' Replaces the focused data field's editor with a read-only horizontal progress bar. The bar
    ''' copies the field's cell format, so its title text matches the other cells. The flag is then
    ''' recorded in the current view's field options, creating an option entry when none exists for
    ''' this field name. If no view matches GetCurrentViewName, the grid still shows the bar but
    ''' nothing is recorded in m_Report.
    ''' </summary>
    Private Sub mnuSetAsProgressBar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSetAsProgressBar.Click
        Dim info As PivotCellEventArgs
        Dim field As PivotGridField = Nothing
        Dim setastype As GetNameForm = Nothing
        Dim ro As DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
        Dim fieldopt As ValtaTecOlapReportFieldOption
        Dim view As ValtaTecOlapReportView
        Try
            info = Me.grd.Cells.GetFocusedCellInfo
            field = info.DataField
            If Not field Is Nothing Then
                ro = New DevExpress.XtraEditors.Repository.RepositoryItemProgressBar
                ro.DisplayFormat.FormatType = field.CellFormat.FormatType
                ro.DisplayFormat.FormatString = field.CellFormat.FormatString
                ' DisplayText export writes the formatted text rather than the bar, so exported
                ' reports keep the value.
                ro.ExportMode = DevExpress.XtraEditors.Repository.ExportMode.DisplayText
                ro.ShowTitle = True
                ' With PercentView off, the title shows the formatted value instead of a
                ' percentage.
                ro.PercentView = False
                ro.ProgressKind = DevExpress.XtraEditors.Controls.ProgressKind.Horizontal
                ro.ProgressViewStyle = DevExpress.XtraEditors.Controls.ProgressViewStyle.Broken
                ro.ReadOnly = True
                field.FieldEdit = ro
                view = Me.m_Report.Views.ItemData(GetCurrentViewName())
                If Not view Is Nothing Then
                    fieldopt = view.FieldOptions.ItemData(field.FieldName)
                    If Not fieldopt Is Nothing Then
                        fieldopt.IsProgressBar = True
                    Else
                        fieldopt = New ValtaTecOlapReportFieldOption(field.FieldName)
                        fieldopt.IsProgressBar = True
                        view.FieldOptions.Add(fieldopt)
                    End If
                End If
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, , , "Error")
        End Try
        ' setastype is never assigned a form, so this only clears a variable that is already
        ' Nothing.
        setastype = Nothing
    End Sub

End Class
End Namespace
