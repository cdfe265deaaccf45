' Dialog that holds 36 chart colours as HTML colour strings: 12 line colours, and 12 pie "from"
' and 12 pie "to" colours. Each property uses a text box as its store and a colour editor as its
' visual twin, and every setter updates both. A caller fills the dialog with SetColors, or
' RestoreDefaultColors, before showing it. After the form closes, the caller reads Status to tell
' OK from Cancel and then reads the chosen values back with GetLineColors, GetFromColors and
' GetToColors. Status is the only flag shared between the buttons and the caller.
Partial Public Class PerformanceBookColorPicker
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Status starts False, so a form that is closed without pressing OK reads as not accepted.
    ''' InitializeComponent must run first, because every colour property reads or writes controls
    ''' that it creates.
    ''' </summary>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Status = False
    End Sub

    ''' <summary>
    ''' Runs when the form is first shown. That is after the constructor and after any SetColors
    ''' call the caller made on the new instance, so the favourites list is loaded alongside colours
    ''' that are already set.
    ''' </summary>
    Private Sub PerformanceBookColorPicker_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ReloadFavoritesList()
    End Sub

#Region "Dialog Options"
    ''' <summary>
    ''' Status is set before Close so that it is already True when control returns to the caller.
    ''' The edited text boxes are left as they are, so the Get functions return the user's choices.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Status = True
        Me.Close()

    End Sub

    ''' <summary>
    ''' Nothing is rolled back on cancel, so the text boxes still hold any edits and the Get
    ''' functions would return them. Status False is the only signal the caller has to discard them.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Status = False
        Me.Close()
    End Sub
#End Region

#Region "Restore Default"
    Private Sub btnRestoreDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestoreDefault.Click
        RestoreDefaultColors()
    End Sub

    ''' <summary>
    ''' Every value is assigned through its property, not straight to a text box. Each setter
    ''' therefore also parses the string into its colour editor, and the pie setters repaint their
    ''' samples, so the whole form updates at once. Status is not touched, so the defaults are only
    ''' kept if the user then presses OK.
    ''' </summary>
    Sub RestoreDefaultColors()
        ' Hex codes use the #RRGGBB form that ColorTranslator.FromHtml parses. For example,
        ' "#3E92D8" becomes red 62, green 146 and blue 216.
        cLineColor1 = "#3E92D8"
        cLineColor2 = "#709E25"
        cLineColor3 = "#A03C7F"
        cLineColor4 = "#B69B49"
        cLineColor5 = "#FF6600"
        cLineColor6 = "#0069BF"
        cLineColor7 = "#A58B47"
        cLineColor8 = "#C370A8"
        cLineColor9 = "#95BB5D"
        cLineColor10 = "#8EC6EF"
        cLineColor11 = "#E0D1AB"
        cLineColor12 = "#DEB0CF"

        ' Pie colours come in pairs: From n and To n both feed SamplePieColor n, so changing
        ' either end repaints that one sample.
        cPieColorFrom1 = "#3E92D8"
        cPieColorFrom2 = "#669966"
        cPieColorFrom3 = "#A03C7F"
        cPieColorFrom4 = "#B69B49"
        cPieColorFrom5 = "#FF6600"
        cPieColorFrom6 = "#0069BF"
        cPieColorFrom7 = "#A58B47"
        cPieColorFrom8 = "#F7CF73"
        cPieColorFrom9 = "#BA9886"
        cPieColorFrom10 = "#CE694A"
        cPieColorFrom11 = "#FFFBC6"
        cPieColorFrom12 = "#E7D38C"

        cPieColorTo1 = "#3366cc"
        cPieColorTo2 = "#709E25"
        cPieColorTo3 = "#663366"
        cPieColorTo4 = "#996600"
        cPieColorTo5 = "#994C34"
        cPieColorTo6 = "#0066cc"
        cPieColorTo7 = "#cc9933"
        cPieColorTo8 = "#E78E4A"
        cPieColorTo9 = "#AE775B"
        cPieColorTo10 = "#AD3818"
        cPieColorTo11 = "#E7D38C"
        cPieColorTo12 = "#D69E73"
    End Sub
#End Region

#Region "Setters and Getters"
    ''' <summary>
    ''' The getter returns the raw text box text. Anything the user typed is returned as typed,
    ''' whether or not it was ever parsed as a colour.
    ''' </summary>
    Public Property cLineColor1() As String
        Get
            Return txtLineColor1.Text
        End Get
        Set(ByVal value As String)
            ' The text is written before parsing. If FromHtml throws on text it cannot read, the
            ' text box already holds the new value while the colour editor keeps the old colour.
            txtLineColor1.Text = value
            ' Parsing the text box right after assigning it gives the same result as parsing
            ' value. FromHtml accepts "#RRGGBB" hex codes as well as colour names.
            lineColor1.Color = ColorTranslator.FromHtml(txtLineColor1.Text)
        End Set
    End Property

    Public Property cLineColor2() As String
        Get
            Return txtLineColor2.Text
        End Get
        Set(ByVal value As String)
            txtLineColor2.Text = value
            lineColor2.Color = ColorTranslator.FromHtml(txtLineColor2.Text)
        End Set
    End Property

    Public Property cLineColor3() As String
        Get
            Return txtLineColor3.Text
        End Get
        Set(ByVal value As String)
            txtLineColor3.Text = value
            lineColor3.Color = ColorTranslator.FromHtml(txtLineColor3.Text)
        End Set
    End Property

    Public Property cLineColor4() As String
        Get
            Return txtLineColor4.Text
        End Get
        Set(ByVal value As String)
            txtLineColor4.Text = value
            lineColor4.Color = ColorTranslator.FromHtml(txtLineColor4.Text)
        End Set
    End Property

    Public Property cLineColor5() As String
        Get
            Return txtLineColor5.Text
        End Get
        Set(ByVal value As String)
            txtLineColor5.Text = value
            lineColor5.Color = ColorTranslator.FromHtml(txtLineColor5.Text)
        End Set
    End Property

    Public Property cLineColor6() As String
        Get
            Return txtLineColor6.Text
        End Get
        Set(ByVal value As String)
            txtLineColor6.Text = value
            lineColor6.Color = ColorTranslator.FromHtml(txtLineColor6.Text)
        End Set
    End Property

    Public Property cLineColor7() As String
        Get
            Return txtLineColor7.Text
        End Get
        Set(ByVal value As String)
            txtLineColor7.Text = value
            lineColor7.Color = ColorTranslator.FromHtml(txtLineColor7.Text)
        End Set
    End Property

    Public Property cLineColor8() As String
        Get
            Return txtLineColor8.Text
        End Get
        Set(ByVal value As String)
            txtLineColor8.Text = value
            lineColor8.Color = ColorTranslator.FromHtml(txtLineColor8.Text)
        End Set
    End Property

    Public Property cLineColor9() As String
        Get
            Return txtLineColor9.Text
        End Get
        Set(ByVal value As String)
            txtLineColor9.Text = value
            lineColor9.Color = ColorTranslator.FromHtml(txtLineColor9.Text)
        End Set
    End Property

    Public Property cLineColor10() As String
        Get
            Return txtLineColor10.Text
        End Get
        Set(ByVal value As String)
            txtLineColor10.Text = value
            lineColor10.Color = ColorTranslator.FromHtml(txtLineColor10.Text)
        End Set
    End Property

    Public Property cLineColor11() As String
        Get
            Return txtLineColor11.Text
        End Get
        Set(ByVal value As String)
            txtLineColor11.Text = value
            lineColor11.Color = ColorTranslator.FromHtml(txtLineColor11.Text)
        End Set
    End Property

    ''' <summary>
    ''' The same text-then-editor order holds for all twelve line colours. Only the index of the
    ''' control pair changes.
    ''' </summary>
    Public Property cLineColor12() As String
        Get
            Return txtLineColor12.Text
        End Get
        Set(ByVal value As String)
            txtLineColor12.Text = value
            lineColor12.Color = ColorTranslator.FromHtml(txtLineColor12.Text)
        End Set
    End Property
#End Region

#Region "Pie Chart"
    ''' <summary>
    ''' The pie setters follow the line-colour pattern and also invalidate the matching sample
    ''' control. Invalidate only queues a repaint, so the sample redraws on the next paint cycle
    ''' using whatever colours its editors hold at that point.
    ''' </summary>
    Public Property cPieColorFrom1() As String
        Get
            Return txtPieColorFrom1.Text
        End Get
        Set(ByVal value As String)
            txtPieColorFrom1.Text = value
            PieColorFrom1.Color = ColorTranslator.FromHtml(txtPieColorFrom1.Text)
            SamplePieColor1.Invalidate()
        End Set
    End Property

    Public Property cPieColorFrom2() As String
        Get
            Return txtPieColorFrom2.Text
        End Get
        Set(ByVal value As String)
            txtPieColorFrom2.Text = value
            PieColorFrom2.Color = ColorTranslator.FromHtml(txtPieColorFrom2.Text)
            SamplePieColor2.Invalidate()
        End Set
    End Property

    Public Property cPieColorFrom3() As String
        Get
            Return txtPieColorFrom3.Text
        End Get
        Set(ByVal value As String)
            txtPieColorFrom3.Text = value
            PieColorFrom3.Color = ColorTranslator.FromHtml(txtPieColorFrom3.Text)
            SamplePieColor3.Invalidate()
        End Set
    End Property

    Public Property cPieColorFrom4() As String
        Get
            Return txtPieColorFrom4.Text
        End Get
        Set(ByVal value As String)
            txtPieColorFrom4.Text = value
            PieColorFrom4.Color = ColorTranslator.FromHtml(txtPieColorFrom4.Text)
            SamplePieColor4.Invalidate()
        End Set
    End Property

    Public Property cPieColorFrom5() As String
        Get
            Return txtPieColorFrom5.Text
        End Get
        Set(ByVal value As String)
            txtPieColorFrom5.Text = value
            PieColorFrom5.Color = ColorTranslator.FromHtml(txtPieColorFrom5.Text)
            SamplePieColor5.Invalidate()
        End Set
    End Property

    Public Property cPieColorFrom6() As String
        Get
            Return txtPieColorFrom6.Text
        End Get
        Set(ByVal value As String)
            txtPieColorFrom6.Text = value
            PieColorFrom6.Color = ColorTranslator.FromHtml(txtPieColorFrom6.Text)
            SamplePieColor6.Invalidate()
        End Set
    End Property

    Public Property cPieColorFrom7() As String
        Get
            Return txtPieColorFrom7.Text
        End Get
        Set(ByVal value As String)
            txtPieColorFrom7.Text = value
            PieColorFrom7.Color = ColorTranslator.FromHtml(txtPieColorFrom7.Text)
            SamplePieColor7.Invalidate()
        End Set
    End Property

    Public Property cPieColorFrom8() As String
        Get
            Return txtPieColorFrom8.Text
        End Get
        Set(ByVal value As String)
            txtPieColorFrom8.Text = value
            PieColorFrom8.Color = ColorTranslator.FromHtml(txtPieColorFrom8.Text)
            SamplePieColor8.Invalidate()
        End Set
    End Property

    Public Property cPieColorFrom9() As String
        Get
            Return txtPieColorFrom9.Text
        End Get
        Set(ByVal value As String)
            txtPieColorFrom9.Text = value
            PieColorFrom9.Color = ColorTranslator.FromHtml(txtPieColorFrom9.Text)
            SamplePieColor9.Invalidate()
        End Set
    End Property

    Public Property cPieColorFrom10() As String
        Get
            Return txtPieColorFrom10.Text
        End Get
        Set(ByVal value As String)
            txtPieColorFrom10.Text = value
            PieColorFrom10.Color = ColorTranslator.FromHtml(txtPieColorFrom10.Text)
            SamplePieColor10.Invalidate()
        End Set
    End Property

    Public Property cPieColorFrom11() As String
        Get
            Return txtPieColorFrom11.Text
        End Get
        Set(ByVal value As String)
            txtPieColorFrom11.Text = value
            PieColorFrom11.Color = ColorTranslator.FromHtml(txtPieColorFrom11.Text)
            SamplePieColor11.Invalidate()
        End Set
    End Property

    Public Property cPieColorFrom12() As String
        Get
            Return txtPieColorFrom12.Text
        End Get
        Set(ByVal value As String)
            txtPieColorFrom12.Text = value
            PieColorFrom12.Color = ColorTranslator.FromHtml(txtPieColorFrom12.Text)
            SamplePieColor12.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The "to" setters invalidate the same sample as the "from" setter with the same index.
    ''' SetColors writes all the From values before any To value, so each sample is invalidated
    ''' twice during a full load, but repaints coalesce.
    ''' </summary>
    Public Property cPieColorTo1() As String
        Get
            Return txtPieColorTo1.Text
        End Get
        Set(ByVal value As String)
            txtPieColorTo1.Text = value
            PieColorTo1.Color = ColorTranslator.FromHtml(txtPieColorTo1.Text)
            SamplePieColor1.Invalidate()
        End Set
    End Property

    Public Property cPieColorTo2() As String
        Get
            Return txtPieColorTo2.Text
        End Get
        Set(ByVal value As String)
            txtPieColorTo2.Text = value
            PieColorTo2.Color = ColorTranslator.FromHtml(txtPieColorTo2.Text)
            ' Pair 2 follows the same pattern: the sample for index 2 repaints after either its
            ' From or To value changes.
            SamplePieColor2.Invalidate()

        End Set
    End Property

    Public Property cPieColorTo3() As String
        Get
            Return txtPieColorTo3.Text
        End Get
        Set(ByVal value As String)
            txtPieColorTo3.Text = value
            PieColorTo3.Color = ColorTranslator.FromHtml(txtPieColorTo3.Text)
            SamplePieColor3.Invalidate()
        End Set
    End Property

    Public Property cPieColorTo4() As String
        Get
            Return txtPieColorTo4.Text
        End Get
        Set(ByVal value As String)
            txtPieColorTo4.Text = value
            PieColorTo4.Color = ColorTranslator.FromHtml(txtPieColorTo4.Text)
            SamplePieColor4.Invalidate()
        End Set
    End Property

    Public Property cPieColorTo5() As String
        Get
            Return txtPieColorTo5.Text
        End Get
        Set(ByVal value As String)
            txtPieColorTo5.Text = value
            PieColorTo5.Color = ColorTranslator.FromHtml(txtPieColorTo5.Text)
            SamplePieColor5.Invalidate()
        End Set
    End Property

    Public Property cPieColorTo6() As String
        Get
            Return txtPieColorTo6.Text
        End Get
        Set(ByVal value As String)
            txtPieColorTo6.Text = value
            PieColorTo6.Color = ColorTranslator.FromHtml(txtPieColorTo6.Text)
            SamplePieColor6.Invalidate()
        End Set
    End Property

    Public Property cPieColorTo7() As String
        Get
            Return txtPieColorTo7.Text
        End Get
        Set(ByVal value As String)
            txtPieColorTo7.Text = value
            PieColorTo7.Color = ColorTranslator.FromHtml(txtPieColorTo7.Text)
            SamplePieColor7.Invalidate()
        End Set
    End Property

    Public Property cPieColorTo8() As String
        Get
            Return txtPieColorTo8.Text
        End Get
        Set(ByVal value As String)
            txtPieColorTo8.Text = value
            PieColorTo8.Color = ColorTranslator.FromHtml(txtPieColorTo8.Text)
            SamplePieColor8.Invalidate()
        End Set
    End Property

    Public Property cPieColorTo9() As String
        Get
            Return txtPieColorTo9.Text
        End Get
        Set(ByVal value As String)
            txtPieColorTo9.Text = value
            PieColorTo9.Color = ColorTranslator.FromHtml(txtPieColorTo9.Text)
            SamplePieColor9.Invalidate()
        End Set
    End Property

    Public Property cPieColorTo10() As String
        Get
            Return txtPieColorTo10.Text
        End Get
        Set(ByVal value As String)
            txtPieColorTo10.Text = value
            PieColorTo10.Color = ColorTranslator.FromHtml(txtPieColorTo10.Text)
            SamplePieColor10.Invalidate()
        End Set
    End Property

    Public Property cPieColorTo11() As String
        Get
            Return txtPieColorTo11.Text
        End Get
        Set(ByVal value As String)
            txtPieColorTo11.Text = value
            PieColorTo11.Color = ColorTranslator.FromHtml(txtPieColorTo11.Text)
            SamplePieColor11.Invalidate()
        End Set
    End Property

    Public Property cPieColorTo12() As String
        Get
            Return txtPieColorTo12.Text
        End Get
        Set(ByVal value As String)
            txtPieColorTo12.Text = value
            PieColorTo12.Color = ColorTranslator.FromHtml(txtPieColorTo12.Text)
            SamplePieColor12.Invalidate()
        End Set
    End Property
#End Region

#Region "Get and Set Colors"
    ''' <summary>
    ''' The three arrays are checked separately. An array that is Nothing, or whose upper bound is
    ''' below 11 (fewer than 12 elements), leaves its whole group unchanged. For example, a
    ''' 10-element array has upper bound 9 and is skipped, while elements past index 11 are ignored.
    ''' The groups are applied in the order line, from, to. If a string fails to parse, the
    ''' exception stops the method, so earlier groups and earlier entries of the current group stay
    ''' applied.
    ''' </summary>
    Public Sub SetColors(ByVal FromColors() As String, ByVal ToColors() As String, ByVal LineColors() As String)
        'Set the Line Colors
        If Not LineColors Is Nothing AndAlso LineColors.GetUpperBound(0) >= 11 Then
            ' Array index 0 maps to property 1, and so on up to index 11 mapping to property 12.
            ' The Get functions use the same mapping, so a SetColors and Get round trip returns
            ' the strings in the same positions.
            cLineColor1 = LineColors(0)
            cLineColor2 = LineColors(1)
            cLineColor3 = LineColors(2)
            cLineColor4 = LineColors(3)
            cLineColor5 = LineColors(4)
            cLineColor6 = LineColors(5)
            cLineColor7 = LineColors(6)
            cLineColor8 = LineColors(7)
            cLineColor9 = LineColors(8)
            cLineColor10 = LineColors(9)
            cLineColor11 = LineColors(10)
            cLineColor12 = LineColors(11)
        End If
        'Set the From Colors
        If Not FromColors Is Nothing AndAlso FromColors.GetUpperBound(0) >= 11 Then
            ' The From group is written whether or not the line group was skipped above, so a
            ' caller may pass Nothing for any group it does not want to change.
            cPieColorFrom1 = FromColors(0)
            cPieColorFrom2 = FromColors(1)
            cPieColorFrom3 = FromColors(2)
            cPieColorFrom4 = FromColors(3)
            cPieColorFrom5 = FromColors(4)
            cPieColorFrom6 = FromColors(5)
            cPieColorFrom7 = FromColors(6)
            cPieColorFrom8 = FromColors(7)
            cPieColorFrom9 = FromColors(8)
            cPieColorFrom10 = FromColors(9)
            cPieColorFrom11 = FromColors(10)
            cPieColorFrom12 = FromColors(11)
        End If

        'Set the To Colors
        If Not ToColors Is Nothing AndAlso ToColors.GetUpperBound(0) >= 11 Then
            ' The To group is written last, so by the time each sample repaints, both ends of a
            ' fully supplied pair are in place.
            cPieColorTo1 = ToColors(0)
            cPieColorTo2 = ToColors(1)
            cPieColorTo3 = ToColors(2)
            cPieColorTo4 = ToColors(3)
            cPieColorTo5 = ToColors(4)
            cPieColorTo6 = ToColors(5)
            cPieColorTo7 = ToColors(6)
            cPieColorTo8 = ToColors(7)
            cPieColorTo9 = ToColors(8)
            cPieColorTo10 = ToColors(9)
            cPieColorTo11 = ToColors(10)
            cPieColorTo12 = ToColors(11)
        End If

    End Sub
    ''' <summary>
    ''' Dim FromColor(11) declares upper bound 11, which is 12 elements, matching the 12 properties.
    ''' A new array is built on every call, so callers can change the result without affecting the
    ''' form.
    ''' </summary>
    Public Function GetFromColors() As String()
        Dim FromColor(11) As String
        ' The values are the current text box strings, not the colour editors' values, so they
        ' reflect whatever text is present when the call is made.
        FromColor(0) = cPieColorFrom1
        FromColor(1) = cPieColorFrom2
        FromColor(2) = cPieColorFrom3
        FromColor(3) = cPieColorFrom4
        FromColor(4) = cPieColorFrom5
        FromColor(5) = cPieColorFrom6
        FromColor(6) = cPieColorFrom7
        FromColor(7) = cPieColorFrom8
        FromColor(8) = cPieColorFrom9
        FromColor(9) = cPieColorFrom10
        FromColor(10) = cPieColorFrom11
        FromColor(11) = cPieColorFrom12

        Return FromColor
    End Function

    ''' <summary>
    ''' Builds the same 12-element layout as GetFromColors, but from the To properties. Passing this
    ''' result back as SetColors's ToColors restores the same values.
    ''' </summary>
    Public Function GetToColors() As String()
        Dim ToColor(11) As String
        ToColor(0) = cPieColorTo1
        ToColor(1) = cPieColorTo2
        ToColor(2) = cPieColorTo3
        ToColor(3) = cPieColorTo4
        ToColor(4) = cPieColorTo5
        ToColor(5) = cPieColorTo6
        ToColor(6) = cPieColorTo7
        ToColor(7) = cPieColorTo8
        ToColor(8) = cPieColorTo9
        ToColor(9) = cPieColorTo10
        ToColor(10) = cPieColorTo11
        ToColor(11) = cPieColorTo12
        Return ToColor
    End Function

    ''' <summary>
    ''' Line colours are returned in the same index order that SetColors reads from LineColors, with
    ''' position 0 holding property 1.
    ''' </summary>
    Public Function GetLineColors() As String()
        Dim LineColor(11) As String
        LineColor(0) = cLineColor1
        LineColor(1) = cLineColor2
        LineColor(2) = cLineColor3
        LineColor(3) = cLineColor4
        LineColor(4) = cLineColor5
        LineColor(5) = cLineColor6
        LineColor(6) = cLineColor7
        LineColor(7) = cLineColor8
        LineColor(8) = cLineColor9
        LineColor(9) = cLineColor10
        LineColor(10) = cLineColor11
        LineColor(11) = cLineColor12
        Return LineColor
    End Function
#End Region

    ''' <summary>
    ''' Copies a colour picked in the editor back into the text box, which is the store the getter
    ''' reads. It writes Text directly instead of going through cLineColor1, so the editor's colour
    ''' is not set again from the text. ColorTranslator.ToHtml produces a name for named colours and
    ''' #RRGGBB otherwise.
    ''' </summary>
    Private Sub lineColor1_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lineColor1.EditValueChanged
        txtLineColor1.Text = ColorTranslator.ToHtml(lineColor1.Color)
    End Sub

End Class
