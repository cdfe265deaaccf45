' Handles the presentation and action side of the VMI console form: it highlights validation flags
' in the header grid, confirms row deletion, paints the captions on the header panels, exports
' either grid to Excel, shows the EDI file behind a detail row, and records auto-ignore GTIN or
' DUNS entries for a rejected header. Menu items reuse the link-label handlers, and both export
' handlers finish through OpenExportedFile. Shared form state controls the flow: m_IsLoadingForm
' suppresses panel painting, m_IsConnected gates database writes, and the customer combo's text
' keys the ignore tables that m_CurrentCustomer keeps in step.
Imports NorteVo.LanreVex
Imports BrasaZa.Globals
Imports BrasaZa.DatabaseClasses
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraCharts
Imports DevExpress.XtraGrid.StyleFormatConditions
Imports DevExpress.XtraTreeList
Imports NorteVo
Imports System
Imports System.IO
Imports System.Web
Imports System.Data.SQLite
Imports System.Data
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraPivotGrid
Imports DevExpress.LookAndFeel
Imports DevExpress.XtraGrid
Partial Public Class VMIConsoleDetails
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Member Variables"

    Public Enum DisplayTypes
        All = 0
        Invalid = 1

    End Enum
#End Region

#Region "Form Methods"

    ''' <summary>
    ''' Highlights a header cell in bold red on light yellow when its flag holds the bad value.
    ''' Field names are uppercased before matching, so column case does not matter. Only the
    ''' appearance is changed, and the grid still draws the cell with it.
    ''' </summary>
    Private Sub gvHeader_CustomDrawCell(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowCellCustomDrawEventArgs) Handles gvHeader.CustomDrawCell
        Dim s As String = e.Column.FieldName.ToUpper
        Select Case s
            ' For these validity flags "N" means the check failed, so "N" is the value that gets
            ' highlighted.
            Case "IS_VALID", "IS_VALID_VMI", "IS_VALID_ITEM", "IS_VALID_DUNS"
                'look for "N"
                If Not IsDBNull(e.CellValue) Then
                    If e.CellValue IsNot Nothing AndAlso e.CellValue = "N" Then
                        e.Appearance.Font = New Drawing.Font(e.Appearance.Font, FontStyle.Bold)
                        e.Appearance.ForeColor = Color.Red
                        e.Appearance.BackColor = Color.LightYellow

                    End If
                End If
            ' These flags are the reverse: "Y" marks the problem, for example IS_DUPLICATE = "Y".
            Case "IS_DUPLICATE", "IS_ONHAND_ZERO", "IS_SHORT_SHIP", "IS_DISCONTINUED", "IS_NEG_QTY"
                'look for "Y"
                If Not IsDBNull(e.CellValue) Then
                    If e.CellValue IsNot Nothing AndAlso e.CellValue = "Y" Then
                        e.Appearance.Font = New Drawing.Font(e.Appearance.Font, FontStyle.Bold)
                        e.Appearance.ForeColor = Color.Red
                        e.Appearance.BackColor = Color.LightYellow
                    End If
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Keeps the customer combo and m_CurrentCustomer in agreement. A blank stored customer falls
    ''' back to the first combo item, and if the combo has no items it is left blank. A non-blank
    ''' stored customer is pushed into the combo instead.
    ''' </summary>
    Private Sub ValidateCurrentCustomer()
        If m_CurrentCustomer Is Nothing Then m_CurrentCustomer = ""
        If m_CurrentCustomer.Trim = "" Then
            If cboCustomers.Properties.Items.Count > 0 Then
                cboCustomers.EditValue = cboCustomers.Properties.Items.Item(0)
                m_CurrentCustomer = cboCustomers.Properties.Items.Item(0)
            End If
        Else
            cboCustomers.EditValue = m_CurrentCustomer
        End If
    End Sub

    ''' <summary>
    ''' Shows a status message and a progress value. Any pct of zero or below hides the bar and
    ''' resets it, so UpdateStatus("", 0) clears both. A null message becomes an empty caption.
    ''' </summary>
    Private Sub UpdateStatus(ByVal msg As String, ByVal pct As Integer)
        If msg Is Nothing Then msg = ""
        siStatus.Caption = msg
        If pct <= 0 Then
            pg.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
            pg.EditValue = 0
        Else
            pg.Visibility = DevExpress.XtraBars.BarItemVisibility.Always
            pg.EditValue = pct
        End If
        ' Pumps pending messages so the caption and bar repaint while long work runs on the UI
        ' thread.
        Application.DoEvents()
    End Sub


    ''' <summary>
    ''' Re-runs the header focus-change handler to refresh whatever depends on the focused header
    ''' row. It passes Nothing for the event args, so that handler must not read them. Nothing
    ''' happens when the header table is missing or empty.
    ''' </summary>
    Private Sub TriggerReFilter()
        If m_HeaderDT IsNot Nothing AndAlso m_HeaderDT.Rows.Count > 0 Then
            gvHeader_FocusedRowChanged(gvHeader, Nothing)
        End If
    End Sub

#End Region

#Region "Click Methods"


    Private Sub VMIConsoleDetails_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        ' Ctrl+S anywhere on the form calls Save, checked on key release.
        If e.Control AndAlso e.KeyCode = Keys.S Then Save()
    End Sub

    Private Sub grdHeader_ProcessGridKey(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles grdHeader.ProcessGridKey
        ' Delete removes rows only when no cell editor is open. That way Delete inside an edited
        ' cell still edits text instead of deleting rows, and the user must confirm first.
        If e.KeyCode = Keys.Delete Then
            If gvHeader.ActiveEditor Is Nothing Then
                If bsMessageBox("Delete the selected rows?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete?") = bsMsgBox.ReturnValues.Yes Then
                    gvHeader.DeleteSelectedRows()
                End If
            End If
        End If
    End Sub

    Private Sub grdDetail_ProcessGridKey(sender As Object, e As KeyEventArgs) Handles grdDetail.ProcessGridKey
        ' Same rule as the header grid: Delete removes detail rows only outside cell editing, and
        ' only after a Yes answer.
        If e.KeyCode = Keys.Delete Then
            If gvDetail.ActiveEditor Is Nothing Then
                If bsMessageBox("Delete the selected rows?", bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Question, "Delete?") = bsMsgBox.ReturnValues.Yes Then
                    gvDetail.DeleteSelectedRows()
                End If
            End If
        End If
    End Sub

    Private Sub VMIConsoleDetails_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ' Repaints both caption panels after a resize so their gradients are recalculated for the
        ' new size.
        pnlBottomHeader.Invalidate()
        pnlTopLeftHeader.Invalidate()
    End Sub
#End Region


    ''' <summary>
    ''' Draws a white-to-steel-blue vertical gradient with a flat border and the bold caption "VMI
    ''' Header Data" at offset 5,5. It skips drawing while the form is loading.
    ''' </summary>
    Private Sub pnlTopLeftHeader_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlTopLeftHeader.Paint
        If m_IsLoadingForm Then Exit Sub
        Dim ft As System.Drawing.Font = Nothing
        Dim g As Graphics = Nothing
        Dim r As New Rectangle
        Dim b As Brush = Nothing
        Dim linearBrush As Drawing2D.LinearGradientBrush = Nothing
        Try
            g = e.Graphics
            r = New Rectangle(0, 0, pnlTopLeftHeader.Width, pnlTopLeftHeader.Height)
            ft = New Font(pnlTopLeftHeader.Font, FontStyle.Bold)
            b = New SolidBrush(Color.Black)
            linearBrush = New Drawing2D.LinearGradientBrush(r, Color.White, Color.SteelBlue, Drawing2D.LinearGradientMode.Vertical)
            ' The gradient brush is built from the full panel rectangle, so the colour runs from
            ' the top edge to the bottom edge.
            g.FillRectangle(linearBrush, r)
            ControlPaint.DrawBorder3D(g, r, Border3DStyle.Flat)
            g.DrawString("VMI Header Data", ft, b, 5, 5)
        Catch ex As Exception
            'nothing needed
        Finally
            ' The font, brush and gradient are created on every paint, so they are disposed here
            ' even if drawing throws. The Graphics object belongs to the paint event and is not
            ' disposed.
            If ft IsNot Nothing Then
                ft.Dispose()
                ft = Nothing
            End If
            If b IsNot Nothing Then
                b.Dispose()
                b = Nothing
            End If
            If linearBrush IsNot Nothing Then
                linearBrush.Dispose()
                linearBrush = Nothing
            End If
            r = New Rectangle
        End Try
    End Sub

    ''' <summary>
    ''' Paints the detail caption panel the same way as the header panel, with the caption "VMI
    ''' Detail Data".
    ''' </summary>
    Private Sub pnlBottomHeader_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlBottomHeader.Paint
        If m_IsLoadingForm Then Exit Sub
        Dim ft As System.Drawing.Font = Nothing
        Dim g As Graphics = Nothing
        Dim r As New Rectangle
        Dim b As Brush = Nothing
        Dim linearBrush As Drawing2D.LinearGradientBrush = Nothing
        Try
            g = e.Graphics
            r = New Rectangle(0, 0, pnlBottomHeader.Width, pnlBottomHeader.Height)
            ft = New Font(pnlBottomHeader.Font, FontStyle.Bold)
            b = New SolidBrush(Color.Black)
            linearBrush = New Drawing2D.LinearGradientBrush(r, Color.White, Color.SteelBlue, Drawing2D.LinearGradientMode.Vertical)
            g.FillRectangle(linearBrush, r)
            ControlPaint.DrawBorder3D(g, r, Border3DStyle.Flat)
            g.DrawString("VMI Detail Data", ft, b, 5, 5)
        Catch ex As Exception
            'nothing needed
        Finally
            If ft IsNot Nothing Then
                ft.Dispose()
                ft = Nothing
            End If
            If b IsNot Nothing Then
                b.Dispose()
                b = Nothing
            End If
            If linearBrush IsNot Nothing Then
                linearBrush.Dispose()
                linearBrush = Nothing
            End If
            r = New Rectangle
        End Try
    End Sub


    Private Sub pnlButtonBar_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlButtonBar.Paint

    End Sub

    ''' <summary>
    ''' Exports the header grid to the file the user picks, then offers to open it. Errors are shown
    ''' through ProcessException, and the Finally block restores the cursor on every exit path.
    ''' </summary>
    Private Sub llExportHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llExportHeader.Click
        Dim sd As New SaveFileDialog
        Dim s As String = ""
        Dim s1 As String = ""
        Dim s2 As String = ""
        s = "XLS Files (*.xls)|*.xls|XLSX Files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
        Try
            sd.Filter = s
            ' FilterIndex is 1-based, so 1 preselects the XLS filter.
            sd.FilterIndex = 1
            sd.RestoreDirectory = True
            sd.OverwritePrompt = True
            If sd.ShowDialog = DialogResult.OK Then
                Application.DoEvents()
                s1 = sd.FileName
                If s1 Is Nothing Then s1 = ""
                If s1.Trim <> "" Then
                    Me.Cursor = Cursors.WaitCursor
                    ' GetExtension returns the extension with its dot, for example ".xlsx". The
                    ' dot is stripped before comparing, and an empty extension defaults to xls.
                    s2 = System.IO.Path.GetExtension(s1)
                    If s2 Is Nothing Then s2 = ""
                    If s2.Trim = "" Then s2 = "xls"

                    If s2.StartsWith(".") Then s2 = s2.Replace(".", "")

                    ' Only an XLSX extension produces the xlsx format. Any other extension, such
                    ' as ".csv" typed under "All files", is written in XLS format under that name.
                    If s2.ToUpper = "XLSX" Then
                        ' TextExportMode.Value writes the underlying cell values rather than their
                        ' display text. The sheet is named "VMI Header".
                        Dim a As New DevExpress.XtraPrinting.XlsxExportOptions(DevExpress.XtraPrinting.TextExportMode.Value, True)
                        a.SheetName = "VMI Header"
                        gvHeader.ExportToXlsx(s1, a)
                    Else
                        Dim a As New DevExpress.XtraPrinting.XlsExportOptions(DevExpress.XtraPrinting.TextExportMode.Value, True)
                        a.SheetName = "VMI Header"
                        gvHeader.ExportToXls(s1, a)
                    End If

                    ' The cursor is reset before the open prompt so the question does not appear
                    ' under a wait cursor.
                    Me.Cursor = Cursors.Default

                    OpenExportedFile(s1)
                End If
            End If
        Catch ex As Exception
            Dim mes As String
            Me.Cursor = Cursors.Default
            mes = ProcessException(ex, "Export Data")
            bsMessageBox(mes, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Detail-grid counterpart of the header export, with the same extension handling, but the
    ''' sheet is named "VMI Detail".
    ''' </summary>
    Private Sub llExportDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles llExportDetail.Click
        Dim sd As New SaveFileDialog
        Dim s As String = ""
        Dim s1 As String = ""
        Dim s2 As String = ""
        s = "XLS Files (*.xls)|*.xls|XLSX Files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
        Try
            sd.Filter = s
            sd.FilterIndex = 1
            sd.RestoreDirectory = True
            sd.OverwritePrompt = True
            If sd.ShowDialog = DialogResult.OK Then
                Application.DoEvents()
                s1 = sd.FileName
                If s1 Is Nothing Then s1 = ""
                If s1.Trim <> "" Then
                    Me.Cursor = Cursors.WaitCursor
                    s2 = System.IO.Path.GetExtension(s1)
                    If s2 Is Nothing Then s2 = ""
                    If s2.Trim = "" Then s2 = "xls"

                    If s2.StartsWith(".") Then s2 = s2.Replace(".", "")

                    If s2.ToUpper = "XLSX" Then
                        Dim a As New DevExpress.XtraPrinting.XlsxExportOptions(DevExpress.XtraPrinting.TextExportMode.Value, True)
                        a.SheetName = "VMI Detail"
                        gvDetail.ExportToXlsx(s1, a)
                    Else
                        Dim a As New DevExpress.XtraPrinting.XlsExportOptions(DevExpress.XtraPrinting.TextExportMode.Value, True)
                        a.SheetName = "VMI Detail"
                        gvDetail.ExportToXls(s1, a)
                    End If

                    Me.Cursor = Cursors.Default

                    OpenExportedFile(s1)
                End If
            End If
        Catch ex As Exception
            Dim mes As String
            Me.Cursor = Cursors.Default
            mes = ProcessException(ex, "Export Data")
            bsMessageBox(mes, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub


    ''' <summary>
    ''' Asks whether to open the new file and, on Yes, starts it through RSIProcess without waiting.
    ''' Any failure to launch is ignored, because the file has already been saved.
    ''' </summary>
    Private Sub OpenExportedFile(FileName As String)
        If bsMessageBox("File created! " & vbCrLf & vbCrLf & "Would you like to open the file?" & vbCrLf, bsMsgBox.Buttons.YesNo, bsMsgBox.MsgBoxStyle.Information, "Export") = bsMsgBox.ReturnValues.Yes Then
            Try
                Dim rp As New NorteVo.IxviVio.RSIProcess(FileName, "")
                rp.RunNoWait()
                rp = Nothing
            Catch ex As Exception
                'nothing needed
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Opens a read-only viewer with the EDI file for the detail grid. The file name is taken from
    ''' the first visible detail row, not the focused one, and the text is read through the web
    ''' service only when ValidateWebServices succeeds.
    ''' </summary>
    Private Sub llViewEDIFile_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llViewEDIFile.LinkClicked
        Dim rh As Int32
        Dim t As String = ""
        Dim l1 As String = ""
        Dim l2 As String = ""

        Dim temp As String = ""
        l1 = ControlChars.CrLf
        l2 = ControlChars.Lf
        Dim tvr As BrasaZa.TextViewer = Nothing
        Dim w As Integer
        Dim h As Integer
        Try
            rh = Me.gvDetail.GetVisibleRowHandle(0)
            t = CStr(gvDetail.GetRowCellValue(rh, "FILENAME"))
            If ValidateWebServices() = True Then
                ' Points the path at the outbound copy by replacing the \InData\ folder segment
                ' with \OutData\. The match is case-sensitive.
                If t IsNot Nothing Then t = t.Replace("\InData\", "\OutData\")
                ' The request carries a certificate generated for this specific web method name.
                temp = ws.zentavioReadTextFile(t, GenCert("zentavioReadTextFile"))
                If temp Is Nothing Then temp = ""
                ' Line endings are normalised in two passes: CrLf becomes Lf, then every Lf
                ' becomes CrLf. This order stops CrLf from doubling. For example, "a CrLf b Lf c"
                ' becomes "a Lf b Lf c", then "a CrLf b CrLf c".
                temp = temp.Replace(l1, l2)
                temp = temp.Replace(l2, l1)
                tvr = New BrasaZa.TextViewer
                tvr.SetText(temp)
                tvr.Text = "EDI File"
                w = Windows.Forms.Screen.PrimaryScreen.Bounds.Width
                h = Windows.Forms.Screen.PrimaryScreen.Bounds.Height
                ' The viewer is sized to 70% of the primary screen, for example 1920 x 1080 gives
                ' 1344 x 756. Left and Top are computed from the viewer's size. With w = 1920 and a
                ' viewer 1344 wide, Left = 288.
                tvr.Width = w * 0.7
                tvr.Height = h * 0.7
                tvr.Left = (w - tvr.Width) / 2
                ' Top divides the spare height by 4 instead of 2, so the viewer sits above centre.
                ' With h = 1080 and a height of 756, Top = 81.
                tvr.Top = (h - tvr.Height) / 4
                tvr.ShowDialog()
            End If
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' The viewer is disposed after ShowDialog returns or after an error.
            If tvr IsNot Nothing Then tvr.Dispose()
            tvr = Nothing
        End Try
    End Sub


    ''' <summary>
    ''' Makes a value fit inside a single-quoted SQL literal by doubling each apostrophe, so O'Brien
    ''' becomes O''Brien. Nothing becomes an empty string.
    ''' </summary>
    Private Function SqlText(ByVal v As String) As String
        If v Is Nothing Then Return ""
        Return v.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Handles a change of process action. Only "REJECT" does anything; the value is trimmed and
    ''' compared case-insensitively. Rejecting records the focused header row's original GTIN or
    ''' DUNS in the customer's auto-ignore table, and it does nothing when there is no database
    ''' connection.
    ''' </summary>
    Private Sub ProcessActionChanged(ByVal Value As String)
        Dim v1 As String = ""
        Dim v2 As String = ""
        Dim duns As String = ""
        Dim gtin As String = ""
        Dim insertSQL As String = ""
        Dim selectSQL As String = ""
        Dim err As String = ""
        Dim rows As String = ""
        Dim dt As DataTable = Nothing
        Dim b As Boolean = False
        Dim a As Boolean = False
        Dim s As String = ""
        Dim m As GTINorDUNS = Nothing
        Try
            If m_IsConnected = False Then Exit Sub
            s = Value
            If s Is Nothing Then s = ""
            Select Case s.Trim.ToUpper
                Case "REJECT"
                    ' A DBNull ORIG_DUNS or ORIG_GTIN becomes an empty string, which later blocks
                    ' the insert for that choice.
                    If IsDBNull(gvHeader.GetRowCellValue(gvHeader.FocusedRowHandle, "ORIG_DUNS")) = False Then
                        duns = CStr(gvHeader.GetRowCellValue(gvHeader.FocusedRowHandle, "ORIG_DUNS"))

                    Else
                        duns = ""
                    End If
                    If IsDBNull(gvHeader.GetRowCellValue(gvHeader.FocusedRowHandle, "ORIG_GTIN")) = False Then
                        gtin = CStr(gvHeader.GetRowCellValue(gvHeader.FocusedRowHandle, "ORIG_GTIN"))

                    Else
                        gtin = ""
                    End If
                    m = New GTINorDUNS(duns, gtin)
                    m.ShowDialog()
                    ' The dialog decides which identifier to ignore; Cancel leaves both tables
                    ' untouched.
                    If m.Selection = GTINorDUNS.GTINOrDUNSSelections.Cancel Then Exit Sub
                    Select Case m.Selection
                        Case GTINorDUNS.GTINOrDUNSSelections.GTIN
                            a = False
                            ' An empty identifier leaves a False, so no SQL is built and the
                            ' method exits. Any selection other than GTIN or DUNS exits the same
                            ' way.
                            If gtin.Trim <> "" Then
                                a = True
                                ' The customer key is the combo's current text, escaped with
                                ' SqlText like the identifier.
                                insertSQL = "INSERT INTO VMI_AUTOIGNORE_GTIN(CUSTOMER_ID, GTIN) VALUES('" & SqlText(cboCustomers.Text) & "', '" & SqlText(gtin) & "')"
                                selectSQL = "SELECT * FROM VMI_AUTOIGNORE_GTIN WHERE CUSTOMER_ID = '" & SqlText(cboCustomers.Text) & "' AND GTIN = '" & SqlText(gtin) & "'"
                            End If
                        Case GTINorDUNS.GTINOrDUNSSelections.DUNS
                            a = False
                            If duns.Trim <> "" Then
                                a = True
                                insertSQL = "INSERT INTO VMI_AUTOIGNORE_DUNS(CUSTOMER_ID, DUNS) VALUES('" & SqlText(cboCustomers.Text) & "', '" & SqlText(duns) & "')"
                                selectSQL = "SELECT * FROM VMI_AUTOIGNORE_DUNS WHERE CUSTOMER_ID = '" & SqlText(cboCustomers.Text) & "' AND DUNS = '" & SqlText(duns) & "'"
                            End If

                    End Select
                    If a = False Then Exit Sub
                    b = False
                    ' Looks for an existing row first, so the same customer and identifier pair is
                    ' not inserted twice. A Nothing table, missing rows or zero rows all count as
                    ' "not found" and allow the insert.
                    dt = dbi.RunQuery(selectSQL, m_Timeout, err)
                    If dt Is Nothing Then
                        b = True
                    Else
                        If dt.Rows Is Nothing Then
                            b = True
                        Else
                            If dt.Rows.Count <= 0 Then
                                b = True
                            End If
                        End If
                    End If
                    If b = False Then Exit Sub
                    ' Insert errors come back through err rather than as exceptions, so they are
                    ' checked and shown here.
                    rows = dbi.RunNonQuery(db, insertSQL, m_Timeout, err)
                    If err Is Nothing Then err = ""
                    If err.Trim <> "" Then
                        bsMessageBox(err, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
                        Exit Sub
                    End If

            End Select
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        Finally
            ' The dialog is disposed on every path, including the early exits.
            If m IsNot Nothing Then m.Dispose()
            m = Nothing
        End Try
    End Sub


#Region "Menu Bar Actions"
    ''' <summary>
    ''' Shows every header row by turning off and clearing the grid's active filter.
    ''' </summary>
    Private Sub llShowAllData_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llShowAllData.LinkClicked
        gvHeader.ActiveFilterEnabled = False
        gvHeader.ActiveFilterString = ""
    End Sub

    ''' <summary>
    ''' Filters the header grid to rows whose IS_VALID is 'N'. The other flag columns highlighted in
    ''' CustomDrawCell do not affect this filter.
    ''' </summary>
    Private Sub llShowOnlyInvalidData_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llShowOnlyInvalidData.LinkClicked
        Dim s As String = ""
        s = "[" & "IS_VALID" & "]" & " = 'N'"
        gvHeader.ActiveFilterEnabled = True
        gvHeader.ActiveFilterString = s
    End Sub

    Private Sub mnuSetToIgnore_Click(sender As Object, e As EventArgs) Handles mnuSetToIgnore.Click
        Try
            ' Sets PROCESS_ACTION to "Ignore" through SetCellValues with its final argument True.
            ' Any exception is shown as a message instead of escaping the menu click.
            SetCellValues("PROCESS_ACTION", "Ignore", True)
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub mnuSetToOverride_Click(sender As Object, e As EventArgs) Handles mnuSetToOverride.Click
        Try
            ' Same as the Ignore item, with the value "Override".
            SetCellValues("PROCESS_ACTION", "Override", True)
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub mnuSetToReject_Click(sender As Object, e As EventArgs) Handles mnuSetToReject.Click
        Try
            ' Same as the Ignore item, with the value "Reject".
            SetCellValues("PROCESS_ACTION", "Reject", True)
        Catch ex As Exception
            bsMessageBox(ex.Message, bsMsgBox.Buttons.OK, bsMsgBox.MsgBoxStyle.Critical, "Error")
        End Try
    End Sub

    Private Sub mnuExportHeaderData_Click(sender As Object, e As EventArgs) Handles mnuExportHeaderData.Click
        ' The menu item runs the same export path as the header export link.
        llExportHeader_Click(sender, e)
    End Sub


    Private Sub mnuShowAllData_Click(sender As Object, e As EventArgs) Handles mnuShowAllData.Click
        ' Nothing is passed for the link event args because the target handler never reads them.
        llShowAllData_LinkClicked(sender, Nothing)
    End Sub

    Private Sub mnuShowOnlyInvalidData_Click(sender As Object, e As EventArgs) Handles mnuShowOnlyInvalidData.Click
        ' Reuses the link handler, so the menu and the link apply the same IS_VALID filter.
        llShowOnlyInvalidData_LinkClicked(sender, Nothing)
    End Sub

#End Region

End Class
