' Shows a borderless tip window just below the editor caret, listing one overload from an
' ArrayList of CRReflection.Method values, with Up and Down cycling through them. A caller assigns
' ShowMethods and calls ShowList(), which turns the caret position into a screen point and resets
' the index; ShowList(pt) then builds the text, sizes the form from it and places it. The label's
' Paint handler draws the same overload again in colored pieces over a gradient. While the window
' has focus, ordinary characters are inserted into the TextArea and raised as KeyInserted, and
' Enter, Escape or ")" close it. Deactivation or a double-click also hides it.
Imports VIS.CodingWindow

Namespace CREditors
''' <summary>
''' Borderless tool window whose label shows one overload at a time.
''' </summary>
Public Class PopUpText
    ''' <summary>
    ''' The editor whose caret places the popup and which receives the typed characters.
    ''' </summary>
    Private WithEvents rtf As TextArea
    Private WithEvents frm As Form
    Private WithEvents _text As New Label
    ''' <summary>
    ''' KeyPress ignores all keys while this is True.
    ''' </summary>
    Public IsHidden As Boolean
    ''' <summary>
    ''' The item at m_ShownIndex is cast to CRReflection.Method by both BuildString and LabelPaint.
    ''' </summary>
    Private m_CurrentMethods As ArrayList
    ''' <summary>
    ''' Last screen point passed to ShowList(pt), reused when Up or Down redraws.
    ''' </summary>
    Private m_CurrentPoint As Point
    ''' <summary>
    ''' m_ShownIndex is zero-based; m_LastIndex is Count - 1 and is set only in ShowList().
    ''' </summary>
    Private m_ShownIndex, m_LastIndex As Integer
    Public PeriodPressed As Boolean

    ''' <summary>
    ''' When False, ShowList, KeyUp and KeyPress return at once.
    ''' </summary>
    Private _Enabled As Boolean = True
    Public Sub New(ByRef rtf As TextArea)
        Me.rtf = rtf
        frm = New Form
        ' KeyPreview lets the form's KeyUp and KeyPress handlers see keys before the label does.
        frm.KeyPreview = True
        frm.ShowInTaskbar = False
        frm.Controls.Add(_text)
        _text.Location = New Point(0, 0)
        _text.BackColor = Color.LightGoldenrodYellow
        _text.BorderStyle = BorderStyle.FixedSingle
        _text.Dock = DockStyle.Fill

        IsHidden = True
        PeriodPressed = False
    End Sub
    Public Property Text() As String
        Get
            Return _text.Text
        End Get
        Set(ByVal Value As String)
            _text.Text = Value
        End Set
    End Property
    Public Property Enabled() As Boolean
        Get
            Return _Enabled
        End Get
        Set(ByVal Value As Boolean)
            _Enabled = Value
        End Set
    End Property
    ''' <summary>
    ''' Setting this neither redraws nor resets the indices; call ShowList() afterward so
    ''' m_LastIndex matches the new count.
    ''' </summary>
    Public Property ShowMethods() As ArrayList
        Get
            Return m_CurrentMethods
        End Get
        Set(ByVal Value As ArrayList)
            m_CurrentMethods = Value
        End Set
    End Property
    Public Sub ShowList()
        If _Enabled = False Then Return
        Dim caretPos As Point = rtf.Caret.Position
        Dim drawingPos As Point
        Dim LocStart, heightrtr As Integer
        ' GetDrawingXPos gives the pixel x offset of the caret column within its line.
        LocStart = rtf.TextView.GetDrawingXPos(caretPos.Y, caretPos.X)
        If rtf.TextEditorProperties.ShowHorizontalRuler = True Then
            heightrtr = rtf.TextView.FontHeight
        Else
            heightrtr = 0
        End If
        drawingPos = New Point(rtf.TextView.DrawingPosition.X + LocStart, rtf.TextView.DrawingPosition.Y + rtf.Document.GetVisibleLine(caretPos.Y) * rtf.TextView.FontHeight - rtf.TextView.TextArea.VirtualTop.Y + rtf.TextView.FontHeight + heightrtr)
        Dim Pos As Point = rtf.PointToScreen(drawingPos)
        ' After the screen conversion the popup is pushed down by a further font height.
        Pos.Y += rtf.Font.Height
        ' Each new display starts at the first overload. When the list is Nothing, m_LastIndex is 0
        ' but nothing is shown.
        m_ShownIndex = 0
        If m_CurrentMethods Is Nothing Then
            m_LastIndex = 0
        Else
            m_LastIndex = m_CurrentMethods.Count - 1
        End If
        ShowList(Pos)
    End Sub
    Public Sub ShowList(ByVal pt As Point)
        If _Enabled = False Then Return
        m_CurrentPoint = pt
        Dim make_adjust, screen_width As Integer
        Dim fF As System.Drawing.FontFamily
        fF = FontFamily.GenericSansSerif
        ' A new 8-point sans-serif font is made on every call.
        Dim _font As New Font(fF, 8, FontStyle.Regular)
        Dim oldFont As Font = _text.Font
        _text.Font = _font
        ' At first the label's font is the form's ambient font, which must not be disposed; later
        ' ones are this method's own fonts.
        If oldFont IsNot frm.Font Then oldFont.Dispose()
        _text.Text = BuildString()
        ' With no methods the form is never shown and IsHidden is left unchanged.
        If _text.Text = "" Then
            Return
        End If
        Dim size As SizeF = CalcTipSize()
        ' The measured text plus 5 pixels of height and 20 of width sets the form size.
        frm.Height = size.Height + 5
        frm.Width = size.Width + 20
        frm.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ' Pixels in the form's own back color become see-through.
        frm.TransparencyKey = frm.BackColor
        frm.Visible = True
        _text.Visible = True
        frm.Location = pt
        Try
            screen_width = Screen.PrimaryScreen.Bounds.Width
            ' Measured against the primary screen. Example: Left 1800, Width 300, screen 1920
            ' gives an overflow of 180, so Left becomes 1620.
            If frm.Left + frm.Width > screen_width Then
                make_adjust = (frm.Left + frm.Width) - screen_width
                frm.Left = frm.Left - make_adjust
            End If
        Catch ex As Exception
            frm.Location = pt
        End Try
        IsHidden = False
    End Sub
    ''' <summary>
    ''' The result sets both the label text and the size measured by CalcTipSize, for example "2 of
    ''' 3: Foo(a As Integer,b As String)" followed by a " Returns: ..." line.
    ''' </summary>
    Private Function BuildString() As String
        Dim m As CRReflection.Method
        Dim name As String
        Dim CR As String = vbCrLf
        If m_CurrentMethods Is Nothing Then
            Return ""
        End If
        If m_CurrentMethods.Count = 0 Then
            Return ""
        End If
        m = CType(m_CurrentMethods(m_ShownIndex), CRReflection.Method)
        name = m.Name
        Dim p As CRReflection.CRParameterInfo
        Dim anyParams As Boolean
        Dim m_Text As String = ""
        m_Text &= (m_ShownIndex + 1) & " of " & m_LastIndex + 1 & ": "
        m_Text &= name + "("
        anyParams = False
        If m.pParams IsNot Nothing Then
            For Each p In m.pParams
                anyParams = True
                m_Text &= p.Name & " As " & p.ParameterType & ","
            Next
            ' Drops the comma left after the last parameter.
            If anyParams = True Then m_Text = m_Text.Substring(0, m_Text.Length - 1)
        End If
        m_Text &= ")" & CR
        ' Constructors report an instance of asmClass instead of ReturnType.
        If m.IsConstructor Then
            m_Text &= " Returns: Instance of " & m.asmClass & CR
        Else
            m_Text &= " Returns: " & m.ReturnType & CR
        End If
        Return m_Text
    End Function
    Private Function CalcTipSize() As SizeF
        Dim grfx As Graphics
        grfx = _text.CreateGraphics
        Dim tipsize As SizeF
        tipsize = grfx.MeasureString(_text.Text, _text.Font)
        grfx.Dispose()
        Return tipsize
    End Function
    ''' <summary>
    ''' LabelPaint uses this to advance x past each colored piece.
    ''' </summary>
    Private Function CalcStringSize(ByVal str As String) As SizeF
        Dim grfx As Graphics
        grfx = _text.CreateGraphics
        Dim tipsize As SizeF
        tipsize = grfx.MeasureString(str, _text.Font)
        grfx.Dispose()
        Return tipsize
    End Function
    Public Sub HideList()
        _text.Visible = False
        frm.Visible = False
        IsHidden = True
    End Sub
    ''' <summary>
    ''' Only shows the window again; the text and indices are left as they were.
    ''' </summary>
    Public Sub UnHide()
        _text.Visible = True
        frm.Visible = True
        IsHidden = False
    End Sub
    ''' <summary>
    ''' Hides the popup whenever the label loses focus or the form is deactivated.
    ''' </summary>
    Private Sub Leave(ByVal sender As Object, ByVal e As EventArgs) Handles _text.Leave, frm.Deactivate
        HideList()
    End Sub
    Private Sub DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles _text.DoubleClick
        HideList()
    End Sub
    Public Sub Focus()
        If frm.Visible Then
            frm.Focus()
            _text.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Up wraps from the first overload to the last and Down from the last to the first. For
    ''' example, with m_LastIndex = 2, Up at m_ShownIndex = 0 gives m_ShownIndex = 2.
    ''' </summary>
    Private Sub KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles frm.KeyUp
        If _Enabled = False Then Return
        Select Case e.KeyCode
            Case Keys.Up
                If m_ShownIndex <= 0 Then
                    m_ShownIndex = m_LastIndex
                Else
                    m_ShownIndex -= 1
                End If
                ' Redraws at the stored point, rebuilding the text and resizing for the new
                ' overload.
                ShowList(m_CurrentPoint)
            Case Keys.Down
                If m_ShownIndex >= m_LastIndex Then
                    m_ShownIndex = 0
                Else
                    m_ShownIndex += 1
                End If
                ShowList(m_CurrentPoint)
            Case Keys.Escape
                HideList()
        End Select
    End Sub
    ''' <summary>
    ''' Raised after an ordinary character has been inserted into rtf; e.Handled is still False when
    ''' listeners run.
    ''' </summary>
    Public Event KeyInserted(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
    Private Sub KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles frm.KeyPress
        If IsHidden Then Return
        If _Enabled = False Then Return
        ' The Keys values Enter (13), LineFeed (10), Back (8) and Escape (27) equal the ASCII
        ' codes of those characters, so they can be compared with Asc.
        Select Case Asc(e.KeyChar)
            Case Keys.Enter
                HideList()
                rtf.BeginUpdate()
                rtf.InsertChar(Chr(13))
                rtf.EndUpdate()
                e.Handled = True
            Case Keys.LineFeed
                HideList()
                rtf.BeginUpdate()
                rtf.InsertChar(Chr(13))
                rtf.EndUpdate()
                e.Handled = True
            Case Keys.Back
                ' Backspace runs the editor's Backspace action on rtf and leaves e.Handled False.
                Dim back As New Actions.Backspace
                back.Execute(rtf)
            Case Keys.Escape
                HideList()
                e.Handled = True
            Case Asc(")")
                HideList()
                rtf.BeginUpdate()
                rtf.InsertChar(e.KeyChar)
                rtf.EndUpdate()
                e.Handled = True
            Case Else
                ' A period hides the popup but is still inserted and reported through KeyInserted.
                If e.KeyChar = "." Then
                    HideList()
                End If
                rtf.BeginUpdate()
                rtf.InsertChar(e.KeyChar)
                rtf.EndUpdate()
                RaiseEvent KeyInserted(Me, e)
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Draws over the label's own text: the counter in gray, the name in blue, the parameters in
    ''' black, and a second row with "Returns:" in blue.
    ''' </summary>
    Private Sub LabelPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles _text.Paint
        Dim canvas As Graphics = e.Graphics
        e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        Dim rect As New Rectangle(0, 0, _text.Width, _text.Height)
        Dim b As New Drawing2D.LinearGradientBrush(rect, Color.LightGoldenrodYellow, Color.White, Drawing2D.LinearGradientMode.Vertical)
        canvas.FillRectangle(b, rect)
        b.Dispose()

        Dim CR As String = vbCrLf
        Dim name As String
        Dim m As CRReflection.Method
        Dim txt As String
        Dim startX As Integer
        ' Any exception here, for example when m_CurrentMethods is Nothing, ends painting after
        ' the gradient.
        Try
            m = CType(m_CurrentMethods(m_ShownIndex), CRReflection.Method)
            If m Is Nothing Then Return
            name = m.Name
            startX = 0
            txt = (m_ShownIndex + 1) & " of " & m_LastIndex + 1 & ": "
            Dim size As SizeF = CalcStringSize(txt)
            e.Graphics.DrawString(txt, _text.Font, Brushes.Gray, startX, 0)
            startX = startX + size.Width
            txt = name
            size = CalcStringSize(txt)
            e.Graphics.DrawString(txt, _text.Font, Brushes.Blue, startX, 0)
            startX = startX + size.Width
            txt = "("
            size = CalcStringSize(txt)
            e.Graphics.DrawString(txt, _text.Font, Brushes.Black, startX, 0)
            startX = startX + size.Width
            Dim p As CRReflection.CRParameterInfo
            Dim anyParams As Boolean
            anyParams = False
            Dim m_Text As String = ""
            If m.pParams IsNot Nothing Then
                For Each p In m.pParams
                    anyParams = True
                    ' The parameters are spaced as " a As T ," here, unlike BuildString, whose
                    ' text set the form size.
                    m_Text &= " " & p.Name & " As " & p.ParameterType & " ,"
                Next
                If anyParams = True Then m_Text = m_Text.Substring(0, m_Text.Length - 1)
            End If
            m_Text &= ")" & CR
            txt = m_Text
            size = CalcStringSize(txt)
            e.Graphics.DrawString(txt, _text.Font, Brushes.Black, startX, 0)
            startX = startX + size.Width
            ' The second row starts back at x = 0.
            startX = 0
            txt = "Returns: "
            size = CalcStringSize(txt)
            ' The second row sits one measured line height down.
            e.Graphics.DrawString(txt, _text.Font, Brushes.Blue, startX, size.Height)
            startX = startX + size.Width
            If m.IsConstructor Then
                txt = "Instance of " & m.asmClass & CR
                size = CalcStringSize(txt)
                e.Graphics.DrawString(txt, _text.Font, Brushes.Black, startX, size.Height)
                startX = startX + size.Width
            Else
                txt = m.ReturnType & CR
                size = CalcStringSize(txt)
                e.Graphics.DrawString(txt, _text.Font, Brushes.Black, startX, size.Height)
                startX = startX + size.Width
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
End Namespace
