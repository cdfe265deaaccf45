' Keeps the form's colour pickers and their text boxes in step in both directions, and paints
' gradient previews for the pie colour pairs. When a picker's value changes, its EditValueChanged
' handler writes the colour into the matching text box with ColorTranslator.ToHtml. In the other
' direction, a text box turns its text back into a colour on Enter (in KeyUp) or when it loses
' focus, and assigns it to the picker; that raises the change event again, which rewrites the text
' in ToHtml form. Line text goes through ParseLineColorText, which falls back to the picker's
' current colour, while pie text goes straight to ColorTranslator.FromHtml. Every pie From or To
' change invalidates the sample control with the same number, and the Paint handlers for
' SamplePieColor1 to SamplePieColor7 read both pickers at draw time to fill a left-to-right
' gradient. The form keeps no fields of its own here; all state lives in the controls.
Imports DevExpress.XtraEditors
Imports System
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports DevExpress.XtraCharts

Partial Public Class PerformanceBookColorPicker
    Inherits DevExpress.XtraEditors.XtraForm
#Region "Color Pickers Change Value"
    ''' <summary>
    ''' Runs whenever picker 2's value changes, including when the text box handlers below assign
    ''' its Color, so the box always ends up showing the picker's colour in ToHtml's form rather
    ''' than in the form the user typed.
    ''' </summary>
    Private Sub lineColor2_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lineColor2.EditValueChanged
        ' ToHtml writes a colour that has a known name as that name and any other colour as
        ' "#RRGGBB", and leaves the alpha channel out, so RGB 255, 0, 0 at alpha 128 is shown as
        ' "#FF0000" and reading that text back gives a fully opaque red.
        txtLineColor2.Text = ColorTranslator.ToHtml(lineColor2.Color)
    End Sub
    Private Sub lineColor3_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lineColor3.EditValueChanged
        ' Example round trip: typing "#f00" into txtLineColor3 and pressing Enter sets the picker
        ' to 255, 0, 0, and this line then replaces the typed text with "#FF0000", so short forms
        ' are expanded once they are applied.
        txtLineColor3.Text = ColorTranslator.ToHtml(lineColor3.Color)
    End Sub
    Private Sub lineColor4_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lineColor4.EditValueChanged
        ' Each channel becomes two upper-case hex digits in red, green, blue order, so RGB 0, 128,
        ' 255 is shown as "#0080FF".
        txtLineColor4.Text = ColorTranslator.ToHtml(lineColor4.Color)
    End Sub
    Private Sub lineColor5_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lineColor5.EditValueChanged
        ' Assigning Text from code raises neither KeyUp nor LostFocus, so this write does not feed
        ' back into the picker. The loop between picker and box therefore stops after one pass.
        txtLineColor5.Text = ColorTranslator.ToHtml(lineColor5.Color)
    End Sub
    Private Sub lineColor6_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lineColor6.EditValueChanged
        ' A named colour stays readable: if the picker holds the named colour Navy, the box shows
        ' "Navy" rather than a hex string, and FromHtml accepts that name when it is read back.
        txtLineColor6.Text = ColorTranslator.ToHtml(lineColor6.Color)
    End Sub
    Private Sub lineColor7_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lineColor7.EditValueChanged
        ' Only the text box with the same number is touched, so the number in each handler name,
        ' the picker it reads and the box it writes must all match when a row is added or
        ' renumbered.
        txtLineColor7.Text = ColorTranslator.ToHtml(lineColor7.Color)
    End Sub

    Private Sub lineColor8_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lineColor8.EditValueChanged
        ' The box is overwritten on every change of the picker, so text the user typed but has not
        ' yet applied with Enter or by leaving the box is replaced when the picker changes.
        txtLineColor8.Text = ColorTranslator.ToHtml(lineColor8.Color)
    End Sub

    Private Sub lineColor9_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lineColor9.EditValueChanged
        ' The text is the only copy of the colour kept outside the picker; the picker itself
        ' remains the value that the rest of the form reads.
        txtLineColor9.Text = ColorTranslator.ToHtml(lineColor9.Color)
    End Sub

    Private Sub lineColor10_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lineColor10.EditValueChanged
        txtLineColor10.Text = ColorTranslator.ToHtml(lineColor10.Color)
    End Sub

    Private Sub lineColor11_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lineColor11.EditValueChanged
        ' Same two-way pattern as the handlers above, for line row 11.
        txtLineColor11.Text = ColorTranslator.ToHtml(lineColor11.Color)
    End Sub

    Private Sub lineColor12_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lineColor12.EditValueChanged
        ' Last line row; the pie handlers that follow also repaint a preview.
        txtLineColor12.Text = ColorTranslator.ToHtml(lineColor12.Color)
    End Sub

    ''' <summary>
    ''' Pie colours come in From/To pairs that share one preview control, so this handler refreshes
    ''' the text of the From colour and also asks that preview to redraw.
    ''' </summary>
    Private Sub PieColorFrom1_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorFrom1.EditValueChanged
        ' The text is written before the repaint is requested, but the order does not matter to
        ' the preview, which reads the pickers' colours and not the text.
        txtPieColorFrom1.Text = ColorTranslator.ToHtml(PieColorFrom1.Color)
        ' Invalidate only queues a repaint; the Paint handler runs later on the UI thread and
        ' reads PieColorFrom1 and PieColorTo1 at that moment, so several quick changes lead to a
        ' drawing with their latest values.
        SamplePieColor1.Invalidate()
    End Sub
    Private Sub PieColorFrom2_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorFrom2.EditValueChanged
        txtPieColorFrom2.Text = ColorTranslator.ToHtml(PieColorFrom2.Color)
        ' Pair 2 shares SamplePieColor2 with PieColorTo2, which invalidates the same control.
        SamplePieColor2.Invalidate()
    End Sub
    Private Sub PieColorFrom3_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorFrom3.EditValueChanged
        txtPieColorFrom3.Text = ColorTranslator.ToHtml(PieColorFrom3.Color)
        SamplePieColor3.Invalidate()
    End Sub
    Private Sub PieColorFrom4_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorFrom4.EditValueChanged
        txtPieColorFrom4.Text = ColorTranslator.ToHtml(PieColorFrom4.Color)
        SamplePieColor4.Invalidate()
    End Sub
    Private Sub PieColorFrom5_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorFrom5.EditValueChanged
        txtPieColorFrom5.Text = ColorTranslator.ToHtml(PieColorFrom5.Color)
        SamplePieColor5.Invalidate()
    End Sub
    Private Sub PieColorFrom6_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorFrom6.EditValueChanged
        txtPieColorFrom6.Text = ColorTranslator.ToHtml(PieColorFrom6.Color)
        ' Pair 6 repaints SamplePieColor6; the gradient there starts at this From colour on the
        ' left edge.
        SamplePieColor6.Invalidate()
    End Sub
    Private Sub PieColorFrom7_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorFrom7.EditValueChanged
        txtPieColorFrom7.Text = ColorTranslator.ToHtml(PieColorFrom7.Color)
        SamplePieColor7.Invalidate()
    End Sub

    Private Sub PieColorFrom8_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorFrom8.EditValueChanged
        txtPieColorFrom8.Text = ColorTranslator.ToHtml(PieColorFrom8.Color)
        ' Invalidate marks SamplePieColor8 for repainting; what is drawn there depends on the
        ' Paint handling attached to that control.
        SamplePieColor8.Invalidate()
    End Sub

    Private Sub PieColorFrom9_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorFrom9.EditValueChanged
        txtPieColorFrom9.Text = ColorTranslator.ToHtml(PieColorFrom9.Color)
        SamplePieColor9.Invalidate()
    End Sub

    Private Sub PieColorFrom10_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorFrom10.EditValueChanged
        txtPieColorFrom10.Text = ColorTranslator.ToHtml(PieColorFrom10.Color)
        SamplePieColor10.Invalidate()
    End Sub

    Private Sub PieColorFrom11_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorFrom11.EditValueChanged
        txtPieColorFrom11.Text = ColorTranslator.ToHtml(PieColorFrom11.Color)
        SamplePieColor11.Invalidate()
    End Sub

    Private Sub PieColorFrom12_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorFrom12.EditValueChanged
        txtPieColorFrom12.Text = ColorTranslator.ToHtml(PieColorFrom12.Color)
        ' Last From handler; the To handlers below mirror these one for one and invalidate the
        ' same previews.
        SamplePieColor12.Invalidate()
    End Sub

    ''' <summary>
    ''' The To side of pair 1. Changing either end of a pair repaints the same preview, because the
    ''' gradient depends on both colours.
    ''' </summary>
    Private Sub PieColorTo1_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorTo1.EditValueChanged
        txtPieColorTo1.Text = ColorTranslator.ToHtml(PieColorTo1.Color)
        ' Invalidating the same control as PieColorFrom1 means the preview redraws whichever end
        ' changed; the Paint handler does not need to know which one it was.
        SamplePieColor1.Invalidate()
    End Sub
    Private Sub PieColorTo2_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorTo2.EditValueChanged
        txtPieColorTo2.Text = ColorTranslator.ToHtml(PieColorTo2.Color)
        SamplePieColor2.Invalidate()
    End Sub
    Private Sub PieColorTo3_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorTo3.EditValueChanged
        txtPieColorTo3.Text = ColorTranslator.ToHtml(PieColorTo3.Color)
        SamplePieColor3.Invalidate()
    End Sub
    Private Sub PieColorTo4_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorTo4.EditValueChanged
        txtPieColorTo4.Text = ColorTranslator.ToHtml(PieColorTo4.Color)
        SamplePieColor4.Invalidate()
    End Sub
    Private Sub PieColorTo5_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorTo5.EditValueChanged
        txtPieColorTo5.Text = ColorTranslator.ToHtml(PieColorTo5.Color)
        SamplePieColor5.Invalidate()
    End Sub
    Private Sub PieColorTo6_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorTo6.EditValueChanged
        txtPieColorTo6.Text = ColorTranslator.ToHtml(PieColorTo6.Color)
        SamplePieColor6.Invalidate()
    End Sub
    Private Sub PieColorTo7_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorTo7.EditValueChanged
        txtPieColorTo7.Text = ColorTranslator.ToHtml(PieColorTo7.Color)
        ' The right-hand end of the gradient in SamplePieColor7 comes from this picker.
        SamplePieColor7.Invalidate()
    End Sub
    Private Sub PieColorTo8_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorTo8.EditValueChanged
        txtPieColorTo8.Text = ColorTranslator.ToHtml(PieColorTo8.Color)
        SamplePieColor8.Invalidate()
    End Sub
    Private Sub PieColorTo9_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorTo9.EditValueChanged
        txtPieColorTo9.Text = ColorTranslator.ToHtml(PieColorTo9.Color)
        SamplePieColor9.Invalidate()
    End Sub
    Private Sub PieColorTo10_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorTo10.EditValueChanged
        txtPieColorTo10.Text = ColorTranslator.ToHtml(PieColorTo10.Color)
        SamplePieColor10.Invalidate()
    End Sub
    Private Sub PieColorTo11_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorTo11.EditValueChanged
        txtPieColorTo11.Text = ColorTranslator.ToHtml(PieColorTo11.Color)
        SamplePieColor11.Invalidate()
    End Sub
    Private Sub PieColorTo12_EditValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles PieColorTo12.EditValueChanged
        txtPieColorTo12.Text = ColorTranslator.ToHtml(PieColorTo12.Color)
        ' Last of the pie change handlers; the region that follows handles the reverse direction,
        ' from typed text to picker.
        SamplePieColor12.Invalidate()
    End Sub


#End Region

#Region "Write Text of Color Picker Value"
    ''' <summary>
    ''' KeyUp fires for every key, but only Enter applies the text, so partial input such as a
    ''' half-typed hex string is not parsed while the user is still typing.
    ''' </summary>
    Private Sub txtLineColor1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLineColor1.KeyUp
        ' ColorTranslator.FromHtml accepts "#RRGGBB", the short "#RGB" form (each digit is
        ' doubled, so "#f00" becomes 255, 0, 0) and colour names. Text it cannot parse makes
        ' it throw, and ParseLineColorText then keeps the picker's current colour.
        If e.KeyCode = Keys.Enter Then lineColor1.Color = ParseLineColorText(txtLineColor1.Text, lineColor1.Color)
    End Sub
    ''' <summary>
    ''' Leaving the box applies the text as well. After Enter followed by Tab the same text is
    ''' parsed twice and the picker receives the same colour again.
    ''' </summary>
    Private Sub txtLineColor1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLineColor1.LostFocus
        lineColor1.Color = ParseLineColorText(txtLineColor1.Text, lineColor1.Color)
    End Sub

    ''' <summary>
    ''' Turns text from a line colour box into a colour, returning the given current colour when the
    ''' text cannot be converted, so the caller can always assign the result to the picker.
    ''' </summary>
    Private Function ParseLineColorText(ByVal text As String, ByVal current As Color) As Color
        Try
            ' The result is returned as FromHtml produces it; its alpha is fully opaque, since
            ' FromHtml reads no alpha from "#RRGGBB", "#RGB" or a colour name.
            Return ColorTranslator.FromHtml(text)
        Catch ex As Exception
            ' Any exception from FromHtml ends here. Because the caller assigns the picker's own
            ' colour back, the picker keeps its value, and nothing is reported to the user.
            Return current
        End Try
    End Function

    Private Sub txtLineColor2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLineColor2.KeyUp
        ' The picker's current colour is passed as the fallback, so text that cannot be converted
        ' leaves lineColor2 as it was.
        If e.KeyCode = Keys.Enter Then lineColor2.Color = ParseLineColorText(txtLineColor2.Text, lineColor2.Color)
    End Sub
    Private Sub txtLineColor2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLineColor2.LostFocus
        lineColor2.Color = ParseLineColorText(txtLineColor2.Text, lineColor2.Color)
    End Sub

    Private Sub txtLineColor3_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLineColor3.KeyUp
        If e.KeyCode = Keys.Enter Then lineColor3.Color = ParseLineColorText(txtLineColor3.Text, lineColor3.Color)
    End Sub
    ''' <summary>
    ''' The fallback is read from lineColor3 at the moment focus is lost, so it is always the colour
    ''' shown before this edit.
    ''' </summary>
    Private Sub txtLineColor3_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLineColor3.LostFocus
        lineColor3.Color = ParseLineColorText(txtLineColor3.Text, lineColor3.Color)
    End Sub

    Private Sub txtLineColor4_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLineColor4.KeyUp
        If e.KeyCode = Keys.Enter Then lineColor4.Color = ParseLineColorText(txtLineColor4.Text, lineColor4.Color)
    End Sub
    Private Sub txtLineColor4_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLineColor4.LostFocus
        lineColor4.Color = ParseLineColorText(txtLineColor4.Text, lineColor4.Color)
    End Sub

    Private Sub txtLineColor5_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLineColor5.KeyUp
        If e.KeyCode = Keys.Enter Then lineColor5.Color = ParseLineColorText(txtLineColor5.Text, lineColor5.Color)
    End Sub
    Private Sub txtLineColor5_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLineColor5.LostFocus
        ' Once applied, the box is rewritten through lineColor5_EditValueChanged in ToHtml form,
        ' as described above.
        lineColor5.Color = ParseLineColorText(txtLineColor5.Text, lineColor5.Color)
    End Sub

    Private Sub txtLineColor6_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLineColor6.KeyUp
        If e.KeyCode = Keys.Enter Then lineColor6.Color = ParseLineColorText(txtLineColor6.Text, lineColor6.Color)
    End Sub
    Private Sub txtLineColor6_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLineColor6.LostFocus
        lineColor6.Color = ParseLineColorText(txtLineColor6.Text, lineColor6.Color)
    End Sub

    Private Sub txtLineColor7_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLineColor7.KeyUp
        If e.KeyCode = Keys.Enter Then lineColor7.Color = ParseLineColorText(txtLineColor7.Text, lineColor7.Color)
    End Sub
    Private Sub txtLineColor7_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLineColor7.LostFocus
        lineColor7.Color = ParseLineColorText(txtLineColor7.Text, lineColor7.Color)
    End Sub

    Private Sub txtLineColor8_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLineColor8.KeyUp
        If e.KeyCode = Keys.Enter Then lineColor8.Color = ParseLineColorText(txtLineColor8.Text, lineColor8.Color)
    End Sub
    Private Sub txtLineColor8_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLineColor8.LostFocus
        ' The same fallback parse as the other line rows, run when txtLineColor8 loses focus.
        lineColor8.Color = ParseLineColorText(txtLineColor8.Text, lineColor8.Color)
    End Sub

    Private Sub txtLineColor9_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLineColor9.KeyUp
        If e.KeyCode = Keys.Enter Then lineColor9.Color = ParseLineColorText(txtLineColor9.Text, lineColor9.Color)
    End Sub
    Private Sub txtLineColor9_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLineColor9.LostFocus
        lineColor9.Color = ParseLineColorText(txtLineColor9.Text, lineColor9.Color)
    End Sub

    Private Sub txtLineColor10_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLineColor10.KeyUp
        If e.KeyCode = Keys.Enter Then lineColor10.Color = ParseLineColorText(txtLineColor10.Text, lineColor10.Color)
    End Sub
    Private Sub txtLineColor10_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLineColor10.LostFocus
        lineColor10.Color = ParseLineColorText(txtLineColor10.Text, lineColor10.Color)
    End Sub

    Private Sub txtLineColor11_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLineColor11.KeyUp
        If e.KeyCode = Keys.Enter Then lineColor11.Color = ParseLineColorText(txtLineColor11.Text, lineColor11.Color)
    End Sub
    Private Sub txtLineColor11_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLineColor11.LostFocus
        lineColor11.Color = ParseLineColorText(txtLineColor11.Text, lineColor11.Color)
    End Sub

    Private Sub txtLineColor12_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtLineColor12.KeyUp
        ' Last line row; the pie rows below use the same Enter and lost-focus triggers.
        If e.KeyCode = Keys.Enter Then lineColor12.Color = ParseLineColorText(txtLineColor12.Text, lineColor12.Color)
    End Sub
    Private Sub txtLineColor12_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtLineColor12.LostFocus
        ' After this assignment, the line rows have no further step; only the pie rows also
        ' trigger a repaint.
        lineColor12.Color = ParseLineColorText(txtLineColor12.Text, lineColor12.Color)
    End Sub


    ''' <summary>
    ''' Pie From row 1: Enter applies the typed text to PieColorFrom1.
    ''' </summary>
    Private Sub txtPieColorFrom1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorFrom1.KeyUp
        ' The text goes directly to ColorTranslator.FromHtml instead of through
        ' ParseLineColorText. The new colour then raises PieColorFrom1_EditValueChanged, which
        ' rewrites the box and invalidates SamplePieColor1.
        If e.KeyCode = Keys.Enter Then PieColorFrom1.Color = ColorTranslator.FromHtml(txtPieColorFrom1.Text)
    End Sub
    Private Sub txtPieColorFrom1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorFrom1.LostFocus
        ' Applying on lost focus gives the same path as Enter: picker, then the change handler,
        ' then a repaint of the preview.
        PieColorFrom1.Color = ColorTranslator.FromHtml(txtPieColorFrom1.Text)
    End Sub

    Private Sub txtPieColorFrom2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorFrom2.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorFrom2.Color = ColorTranslator.FromHtml(txtPieColorFrom2.Text)
    End Sub
    Private Sub txtPieColorFrom2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorFrom2.LostFocus
        PieColorFrom2.Color = ColorTranslator.FromHtml(txtPieColorFrom2.Text)
    End Sub

    Private Sub txtPieColorFrom3_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorFrom3.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorFrom3.Color = ColorTranslator.FromHtml(txtPieColorFrom3.Text)
    End Sub
    Private Sub txtPieColorFrom3_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorFrom3.LostFocus
        PieColorFrom3.Color = ColorTranslator.FromHtml(txtPieColorFrom3.Text)
    End Sub

    ''' <summary>
    ''' Row 4 follows the same path; the colour ends up at the left end of the gradient in
    ''' SamplePieColor4.
    ''' </summary>
    Private Sub txtPieColorFrom4_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorFrom4.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorFrom4.Color = ColorTranslator.FromHtml(txtPieColorFrom4.Text)
    End Sub
    Private Sub txtPieColorFrom4_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorFrom4.LostFocus
        PieColorFrom4.Color = ColorTranslator.FromHtml(txtPieColorFrom4.Text)
    End Sub

    Private Sub txtPieColorFrom5_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorFrom5.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorFrom5.Color = ColorTranslator.FromHtml(txtPieColorFrom5.Text)
    End Sub
    Private Sub txtPieColorFrom5_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorFrom5.LostFocus
        PieColorFrom5.Color = ColorTranslator.FromHtml(txtPieColorFrom5.Text)
    End Sub

    Private Sub txtPieColorFrom6_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorFrom6.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorFrom6.Color = ColorTranslator.FromHtml(txtPieColorFrom6.Text)
    End Sub
    Private Sub txtPieColorFrom6_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorFrom6.LostFocus
        PieColorFrom6.Color = ColorTranslator.FromHtml(txtPieColorFrom6.Text)
    End Sub

    Private Sub txtPieColorFrom7_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorFrom7.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorFrom7.Color = ColorTranslator.FromHtml(txtPieColorFrom7.Text)
    End Sub
    Private Sub txtPieColorFrom7_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorFrom7.LostFocus
        ' Applied on lost focus; the preview for pair 7 redraws through
        ' PieColorFrom7_EditValueChanged.
        PieColorFrom7.Color = ColorTranslator.FromHtml(txtPieColorFrom7.Text)
    End Sub

    Private Sub txtPieColorFrom8_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorFrom8.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorFrom8.Color = ColorTranslator.FromHtml(txtPieColorFrom8.Text)
    End Sub
    Private Sub txtPieColorFrom8_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorFrom8.LostFocus
        PieColorFrom8.Color = ColorTranslator.FromHtml(txtPieColorFrom8.Text)
    End Sub

    Private Sub txtPieColorFrom9_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorFrom9.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorFrom9.Color = ColorTranslator.FromHtml(txtPieColorFrom9.Text)
    End Sub
    Private Sub txtPieColorFrom9_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorFrom9.LostFocus
        PieColorFrom9.Color = ColorTranslator.FromHtml(txtPieColorFrom9.Text)
    End Sub

    Private Sub txtPieColorFrom10_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorFrom10.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorFrom10.Color = ColorTranslator.FromHtml(txtPieColorFrom10.Text)
    End Sub
    Private Sub txtPieColorFrom10_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorFrom10.LostFocus
        PieColorFrom10.Color = ColorTranslator.FromHtml(txtPieColorFrom10.Text)
    End Sub

    Private Sub txtPieColorFrom11_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorFrom11.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorFrom11.Color = ColorTranslator.FromHtml(txtPieColorFrom11.Text)
    End Sub
    Private Sub txtPieColorFrom11_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorFrom11.LostFocus
        PieColorFrom11.Color = ColorTranslator.FromHtml(txtPieColorFrom11.Text)
    End Sub

    Private Sub txtPieColorFrom12_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorFrom12.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorFrom12.Color = ColorTranslator.FromHtml(txtPieColorFrom12.Text)
    End Sub
    Private Sub txtPieColorFrom12_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorFrom12.LostFocus
        PieColorFrom12.Color = ColorTranslator.FromHtml(txtPieColorFrom12.Text)
    End Sub

    ''' <summary>
    ''' Pie To row 1: the text sets the right-hand end of the gradient shown in SamplePieColor1.
    ''' </summary>
    Private Sub txtPieColorTo1_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorTo1.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorTo1.Color = ColorTranslator.FromHtml(txtPieColorTo1.Text)
    End Sub
    Private Sub txtPieColorTo1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorTo1.LostFocus
        ' As with the From boxes, the typed text reaches the preview only through the picker's
        ' change event, because this handler itself does not invalidate anything.
        PieColorTo1.Color = ColorTranslator.FromHtml(txtPieColorTo1.Text)
    End Sub

    Private Sub txtPieColorTo2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorTo2.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorTo2.Color = ColorTranslator.FromHtml(txtPieColorTo2.Text)
    End Sub
    Private Sub txtPieColorTo2_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorTo2.LostFocus
        PieColorTo2.Color = ColorTranslator.FromHtml(txtPieColorTo2.Text)
    End Sub

    Private Sub txtPieColorTo3_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorTo3.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorTo3.Color = ColorTranslator.FromHtml(txtPieColorTo3.Text)
    End Sub
    Private Sub txtPieColorTo3_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorTo3.LostFocus
        PieColorTo3.Color = ColorTranslator.FromHtml(txtPieColorTo3.Text)
    End Sub

    Private Sub txtPieColorTo4_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorTo4.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorTo4.Color = ColorTranslator.FromHtml(txtPieColorTo4.Text)
    End Sub
    Private Sub txtPieColorTo4_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorTo4.LostFocus
        ' Applying on lost focus for To row 4, feeding the right-hand end of SamplePieColor4.
        PieColorTo4.Color = ColorTranslator.FromHtml(txtPieColorTo4.Text)
    End Sub

    Private Sub txtPieColorTo5_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorTo5.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorTo5.Color = ColorTranslator.FromHtml(txtPieColorTo5.Text)
    End Sub
    Private Sub txtPieColorTo5_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorTo5.LostFocus
        PieColorTo5.Color = ColorTranslator.FromHtml(txtPieColorTo5.Text)
    End Sub

    Private Sub txtPieColorTo6_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorTo6.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorTo6.Color = ColorTranslator.FromHtml(txtPieColorTo6.Text)
    End Sub
    Private Sub txtPieColorTo6_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorTo6.LostFocus
        PieColorTo6.Color = ColorTranslator.FromHtml(txtPieColorTo6.Text)
    End Sub

    Private Sub txtPieColorTo7_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorTo7.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorTo7.Color = ColorTranslator.FromHtml(txtPieColorTo7.Text)
    End Sub
    Private Sub txtPieColorTo7_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorTo7.LostFocus
        PieColorTo7.Color = ColorTranslator.FromHtml(txtPieColorTo7.Text)
    End Sub

    Private Sub txtPieColorTo8_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorTo8.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorTo8.Color = ColorTranslator.FromHtml(txtPieColorTo8.Text)
    End Sub
    Private Sub txtPieColorTo8_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorTo8.LostFocus
        PieColorTo8.Color = ColorTranslator.FromHtml(txtPieColorTo8.Text)
    End Sub

    Private Sub txtPieColorTo9_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorTo9.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorTo9.Color = ColorTranslator.FromHtml(txtPieColorTo9.Text)
    End Sub
    Private Sub txtPieColorTo9_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorTo9.LostFocus
        PieColorTo9.Color = ColorTranslator.FromHtml(txtPieColorTo9.Text)
    End Sub

    Private Sub txtPieColorTo10_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorTo10.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorTo10.Color = ColorTranslator.FromHtml(txtPieColorTo10.Text)
    End Sub
    Private Sub txtPieColorTo10_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorTo10.LostFocus
        PieColorTo10.Color = ColorTranslator.FromHtml(txtPieColorTo10.Text)
    End Sub

    Private Sub txtPieColorTo11_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorTo11.KeyUp
        If e.KeyCode = Keys.Enter Then PieColorTo11.Color = ColorTranslator.FromHtml(txtPieColorTo11.Text)
    End Sub
    Private Sub txtPieColorTo11_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorTo11.LostFocus
        PieColorTo11.Color = ColorTranslator.FromHtml(txtPieColorTo11.Text)
    End Sub

    Private Sub txtPieColorTo12_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPieColorTo12.KeyUp
        ' Last pie row; Enter applies the text to PieColorTo12.
        If e.KeyCode = Keys.Enter Then PieColorTo12.Color = ColorTranslator.FromHtml(txtPieColorTo12.Text)
    End Sub
    Private Sub txtPieColorTo12_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPieColorTo12.LostFocus
        ' Applied on lost focus; PieColorTo12_EditValueChanged then rewrites the box and
        ' invalidates SamplePieColor12.
        PieColorTo12.Color = ColorTranslator.FromHtml(txtPieColorTo12.Text)
    End Sub

#End Region


#Region "Background Sample Pie Color "

    ''' <summary>
    ''' Draws the preview for pie pair 1 as a horizontal gradient from PieColorFrom1 to PieColorTo1
    ''' with a raised 3D border. It runs whenever the control is repainted, including after the
    ''' Invalidate calls in the change handlers.
    ''' </summary>
    Private Sub SamplePieColor1_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles SamplePieColor1.Paint
        ' The Graphics comes with the paint event and belongs to it; drawing goes straight onto
        ' the control's surface.
        Dim myGraphics As Graphics = e.Graphics
        ' The rectangle covers the control's full width and height starting from its own top-left
        ' corner. The brush needs a width and height greater than zero.
        Dim gradientRect As New Rectangle(0, 0, SamplePieColor1.Width, SamplePieColor1.Height)
        ' Horizontal mode puts the From colour on the left edge and the To colour on the right,
        ' blending linearly between them. With a width of 100, black on the left and white on the
        ' right, the column at x = 50 is a grey of about 128 in each channel.
        Dim Brush As New System.Drawing.Drawing2D.LinearGradientBrush(gradientRect, PieColorFrom1.Color, PieColorTo1.Color, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
        ' Filling the whole rectangle replaces anything left from earlier paints, so no separate
        ' background clear is needed.
        myGraphics.FillRectangle(Brush, gradientRect)
        ' The border is drawn after the fill so that it sits on top of the gradient. Drawn first,
        ' the fill would cover it.
        ControlPaint.DrawBorder3D(myGraphics, gradientRect, Border3DStyle.RaisedInner)
    End Sub

    ''' <summary>
    ''' Same drawing for pair 2, reading PieColorFrom2 and PieColorTo2 at paint time.
    ''' </summary>
    Private Sub SamplePieColor2_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles SamplePieColor2.Paint
        Dim myGraphics As Graphics = e.Graphics
        Dim gradientRect As New Rectangle(0, 0, SamplePieColor2.Width, SamplePieColor2.Height)
        Dim Brush As New System.Drawing.Drawing2D.LinearGradientBrush(gradientRect, PieColorFrom2.Color, PieColorTo2.Color, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
        myGraphics.FillRectangle(Brush, gradientRect)
        ControlPaint.DrawBorder3D(myGraphics, gradientRect, Border3DStyle.RaisedInner)
    End Sub

    ''' <summary>
    ''' Preview for pair 3. The colours are read live from the pickers, not from the text boxes, so
    ''' unapplied text has no effect here.
    ''' </summary>
    Private Sub SamplePieColor3_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles SamplePieColor3.Paint
        Dim myGraphics As Graphics = e.Graphics
        Dim gradientRect As New Rectangle(0, 0, SamplePieColor3.Width, SamplePieColor3.Height)
        Dim Brush As New System.Drawing.Drawing2D.LinearGradientBrush(gradientRect, PieColorFrom3.Color, PieColorTo3.Color, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
        myGraphics.FillRectangle(Brush, gradientRect)
        ControlPaint.DrawBorder3D(myGraphics, gradientRect, Border3DStyle.RaisedInner)
    End Sub

    ''' <summary>
    ''' Preview for pair 4; its size follows SamplePieColor4's current Width and Height on each
    ''' paint.
    ''' </summary>
    Private Sub SamplePieColor4_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles SamplePieColor4.Paint
        Dim myGraphics As Graphics = e.Graphics
        Dim gradientRect As New Rectangle(0, 0, SamplePieColor4.Width, SamplePieColor4.Height)
        Dim Brush As New System.Drawing.Drawing2D.LinearGradientBrush(gradientRect, PieColorFrom4.Color, PieColorTo4.Color, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
        myGraphics.FillRectangle(Brush, gradientRect)
        ControlPaint.DrawBorder3D(myGraphics, gradientRect, Border3DStyle.RaisedInner)
    End Sub

    ''' <summary>
    ''' Preview for pair 5, drawn left to right from PieColorFrom5 to PieColorTo5.
    ''' </summary>
    Private Sub SamplePieColor5_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles SamplePieColor5.Paint
        Dim myGraphics As Graphics = e.Graphics
        Dim gradientRect As New Rectangle(0, 0, SamplePieColor5.Width, SamplePieColor5.Height)
        Dim Brush As New System.Drawing.Drawing2D.LinearGradientBrush(gradientRect, PieColorFrom5.Color, PieColorTo5.Color, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
        myGraphics.FillRectangle(Brush, gradientRect)
        ControlPaint.DrawBorder3D(myGraphics, gradientRect, Border3DStyle.RaisedInner)
    End Sub

    ''' <summary>
    ''' Preview for pair 6; any change to either picker of the pair brings this handler back through
    ''' Invalidate.
    ''' </summary>
    Private Sub SamplePieColor6_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles SamplePieColor6.Paint
        Dim myGraphics As Graphics = e.Graphics
        Dim gradientRect As New Rectangle(0, 0, SamplePieColor6.Width, SamplePieColor6.Height)
        Dim Brush As New System.Drawing.Drawing2D.LinearGradientBrush(gradientRect, PieColorFrom6.Color, PieColorTo6.Color, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
        myGraphics.FillRectangle(Brush, gradientRect)
        ControlPaint.DrawBorder3D(myGraphics, gradientRect, Border3DStyle.RaisedInner)
    End Sub

    ''' <summary>
    ''' Preview for pair 7, with the same layout: gradient fill first, then the raised border.
    ''' </summary>
    Private Sub SamplePieColor7_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles SamplePieColor7.Paint
        Dim myGraphics As Graphics = e.Graphics
        Dim gradientRect As New Rectangle(0, 0, SamplePieColor7.Width, SamplePieColor7.Height)
        ' If the From and To colours are equal, the brush produces a flat fill of that single
        ' colour.
        Dim Brush As New System.Drawing.Drawing2D.LinearGradientBrush(gradientRect, PieColorFrom7.Color, PieColorTo7.Color, System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
        myGraphics.FillRectangle(Brush, gradientRect)
        ' The border covers the outer pixels of the gradient, so the fully pure From and To
        ' colours lie just inside the edge.
        ControlPaint.DrawBorder3D(myGraphics, gradientRect, Border3DStyle.RaisedInner)
    End Sub
#End Region

End Class
