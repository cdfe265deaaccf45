' Stand-in for the text area of the code editor component that the files call VIS.CodingWindow and
' MIVEZO.CodingWindow (no registry serves it). Written from its callers in 018 (DorbeTo) and 039: the
' control that takes the keys, holds the caret and the selection, draws the text and edits it for real.
Imports VIS.CodingWindow.Document

Namespace VIS.CodingWindow

    Public Delegate Sub TypedCharHandler(ByVal ch As Char)
    Public Delegate Sub DialogKeyHandler(ByVal keyData As Keys)

    Public Class TextArea
        Inherits Control

        Private ReadOnly m_Mother As TextEditorControl
        Private m_UpdateLevel As Integer
        Public ReadOnly Caret As Caret
        Public ReadOnly SelectionManager As SelectionManager
        Public ReadOnly ClipboardHandler As ClipboardHandler
        Public ReadOnly TextView As TextView
        Public Property AutoClearSelection As Boolean = True
        Public Property VirtualTop As Point

        ''' <summary>Raised for each typed character before it goes into the text.</summary>
        Public Event KeyEventHandler As TypedCharHandler
        ''' <summary>Raised for each key that reaches the editor's dialog-key processing.</summary>
        Public Event DoProcessDialogKey As DialogKeyHandler

        Public Sub New(ByVal mother As TextEditorControl)
            m_Mother = mother
            Caret = New Caret(Me)
            SelectionManager = New SelectionManager(Me)
            ClipboardHandler = New ClipboardHandler(Me)
            TextView = New TextView(Me)
            SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
            BackColor = Color.White
            Cursor = Cursors.IBeam
        End Sub

        Public ReadOnly Property MotherTextEditorControl() As TextEditorControl
            Get
                Return m_Mother
            End Get
        End Property

        Public ReadOnly Property Document() As TextDocument
            Get
                Return m_Mother.Document
            End Get
        End Property

        Public ReadOnly Property TextEditorProperties() As DefaultTextEditorProperties
            Get
                Return m_Mother.TextEditorProperties
            End Get
        End Property

        Public Overrides Property Font() As Font
            Get
                Return TextEditorProperties.Font
            End Get
            Set(ByVal value As Font)
                TextEditorProperties.Font = value
            End Set
        End Property

        Public Sub BeginUpdate()
            m_UpdateLevel += 1
        End Sub

        Public Sub EndUpdate()
            m_UpdateLevel = Math.Max(0, m_UpdateLevel - 1)
            If m_UpdateLevel = 0 Then Invalidate()
        End Sub

        ''' <summary>Types one character at the caret, over the selection if there is one.</summary>
        Public Sub InsertChar(ByVal ch As Char)
            InsertString(ch.ToString())
        End Sub

        Public Sub InsertString(ByVal text As String)
            If SelectionManager.HasSomethingSelected Then SelectionManager.RemoveSelectedText()
            Dim offset As Integer = Caret.Offset
            Document.Insert(offset, text)
            Caret.Offset = offset + text.Length
        End Sub

        ''' <summary>Runs the editing or moving action bound to a key. Returns False for keys it has none for.</summary>
        Public Function ExecuteDialogKey(ByVal keyData As Keys) As Boolean
            Dim shift As Boolean = (keyData And Keys.Shift) = Keys.Shift
            Dim ctrl As Boolean = (keyData And Keys.Control) = Keys.Control
            Dim pos As Point = Caret.Position
            Dim target As Point
            Select Case keyData And Keys.KeyCode
                Case Keys.Left
                    target = If(pos.X > 0, New Point(pos.X - 1, pos.Y), If(pos.Y > 0, New Point(Document.GetLineLength(pos.Y - 1), pos.Y - 1), pos))
                Case Keys.Right
                    target = If(pos.X < Document.GetLineLength(pos.Y), New Point(pos.X + 1, pos.Y), If(pos.Y < Document.TotalNumberOfLines - 1, New Point(0, pos.Y + 1), pos))
                Case Keys.Up
                    target = New Point(pos.X, Math.Max(0, pos.Y - 1))
                Case Keys.Down
                    target = New Point(pos.X, Math.Min(Document.TotalNumberOfLines - 1, pos.Y + 1))
                Case Keys.PageUp, Keys.PageDown
                    Dim page As Integer = Math.Max(1, ClientSize.Height \ TextView.FontHeight)
                    target = New Point(pos.X, Math.Max(0, Math.Min(Document.TotalNumberOfLines - 1, pos.Y + If((keyData And Keys.KeyCode) = Keys.PageUp, -page, page))))
                Case Keys.Home
                    target = If(ctrl, Point.Empty, New Point(0, pos.Y))
                Case Keys.End
                    target = If(ctrl, Document.OffsetToPosition(Document.TextLength), New Point(Document.GetLineLength(pos.Y), pos.Y))
                Case Keys.Back
                    Call New Actions.Backspace().Execute(Me)
                    Return True
                Case Keys.Delete
                    ClipboardHandler.Delete(Me, EventArgs.Empty)
                    Return True
                Case Keys.Enter
                    InsertString(TextEditorProperties.LineTerminator)
                    Return True
                Case Keys.Tab
                    Call New Actions.Tab().Execute(Me)
                    Return True
                Case Keys.A, Keys.C, Keys.X, Keys.V
                    If Not ctrl Then Return False
                    Select Case keyData And Keys.KeyCode
                        Case Keys.A : ClipboardHandler.SelectAll(Me, EventArgs.Empty)
                        Case Keys.C : ClipboardHandler.Copy(Me, EventArgs.Empty)
                        Case Keys.X : ClipboardHandler.Cut(Me, EventArgs.Empty)
                        Case Keys.V : ClipboardHandler.Paste(Me, EventArgs.Empty)
                    End Select
                    Return True
                Case Else
                    Return False
            End Select
            MoveCaret(target, shift)
            Return True
        End Function

        ''' <summary>Moves the caret; with shift the selection runs from where it started to the new place.</summary>
        Private Sub MoveCaret(ByVal target As Point, ByVal extend As Boolean)
            Dim anchor As Point = Caret.Position
            If SelectionManager.HasSomethingSelected Then
                Dim sel As DefaultSelection = SelectionManager.SelectionCollection(0)
                anchor = If(Caret.Position = sel.StartPosition, sel.EndPosition, sel.StartPosition)
            End If
            Caret.Position = target
            If extend Then
                SelectionManager.SetSelection(New DefaultSelection(Document, anchor, Caret.Position))
            ElseIf AutoClearSelection Then
                SelectionManager.ClearSelection()
            End If
            Invalidate()
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            Return False
        End Function

        Protected Overrides Function ProcessDialogKey(ByVal keyData As Keys) As Boolean
            RaiseEvent DoProcessDialogKey(keyData)
            If ExecuteDialogKey(keyData) Then Return True
            Return MyBase.ProcessDialogKey(keyData)
        End Function

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse Char.IsControl(e.KeyChar) Then Return
            RaiseEvent KeyEventHandler(e.KeyChar)
            InsertChar(e.KeyChar)
            e.Handled = True
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Focus()
            Dim line As Integer = (e.Y - TextView.DrawingPosition.Y + VirtualTop.Y) \ TextView.FontHeight
            Dim col As Integer = CInt(Math.Round((e.X - TextView.DrawingPosition.X + VirtualTop.X) / TextView.CharWidth))
            AutoClearSelection = True
            MoveCaret(New Point(Math.Max(0, col), Math.Max(0, line)), (ModifierKeys And Keys.Shift) = Keys.Shift)
        End Sub

        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        ''' <summary>Scrolls so that the caret stays in view.</summary>
        Friend Sub ScrollToCaret()
            Dim x As Integer = TextView.GetDrawingXPos(Caret.Line, Caret.Column) + VirtualTop.X
            Dim y As Integer = Caret.Line * TextView.FontHeight
            Dim vt As Point = VirtualTop
            If y < vt.Y Then vt.Y = y
            If y + TextView.FontHeight > vt.Y + TextView.DrawingPosition.Height Then vt.Y = Math.Max(0, y + TextView.FontHeight - TextView.DrawingPosition.Height)
            If x < vt.X Then vt.X = x
            If x + TextView.CharWidth > vt.X + TextView.DrawingPosition.Width Then vt.X = Math.Max(0, x + TextView.CharWidth - TextView.DrawingPosition.Width)
            VirtualTop = vt
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            TextView.Paint(e.Graphics)
        End Sub
    End Class

    ''' <summary>Where typing goes. Position is X = column, Y = line.</summary>
    Public Class Caret
        Private ReadOnly m_Area As TextArea
        Private m_Position As Point

        Friend Sub New(ByVal area As TextArea)
            m_Area = area
        End Sub

        Public Property Position() As Point
            Get
                Return m_Area.Document.OffsetToPosition(m_Area.Document.PositionToOffset(m_Position))
            End Get
            Set(ByVal value As Point)
                m_Position = m_Area.Document.OffsetToPosition(m_Area.Document.PositionToOffset(value))
                m_Area.ScrollToCaret()
                m_Area.Invalidate()
            End Set
        End Property

        Public ReadOnly Property Line() As Integer
            Get
                Return Position.Y
            End Get
        End Property

        Public ReadOnly Property Column() As Integer
            Get
                Return Position.X
            End Get
        End Property

        Public Property Offset() As Integer
            Get
                Return m_Area.Document.PositionToOffset(m_Position)
            End Get
            Set(ByVal value As Integer)
                Position = m_Area.Document.OffsetToPosition(value)
            End Set
        End Property
    End Class

    Public Class SelectionManager
        Private ReadOnly m_Area As TextArea
        Public ReadOnly SelectionCollection As New List(Of DefaultSelection)

        Friend Sub New(ByVal area As TextArea)
            m_Area = area
        End Sub

        Public ReadOnly Property HasSomethingSelected() As Boolean
            Get
                Return SelectionCollection.Count > 0 AndAlso SelectionCollection(0).Length > 0
            End Get
        End Property

        Public ReadOnly Property SelectedText() As String
            Get
                Return If(HasSomethingSelected, SelectionCollection(0).SelectedText, "")
            End Get
        End Property

        Public Sub SetSelection(ByVal selection As DefaultSelection)
            SelectionCollection.Clear()
            SelectionCollection.Add(selection)
            m_Area.Invalidate()
        End Sub

        Public Sub ClearSelection()
            SelectionCollection.Clear()
            m_Area.Invalidate()
        End Sub

        Public Sub RemoveSelectedText()
            If Not HasSomethingSelected Then Return
            Dim offset As Integer = SelectionCollection(0).Offset
            Dim length As Integer = SelectionCollection(0).Length
            ClearSelection()
            m_Area.Document.Remove(offset, length)
            m_Area.Caret.Offset = offset
        End Sub
    End Class

    ''' <summary>The edit commands on the system clipboard.</summary>
    Public Class ClipboardHandler
        Private ReadOnly m_Area As TextArea

        Friend Sub New(ByVal area As TextArea)
            m_Area = area
        End Sub

        Public Sub Copy(ByVal sender As Object, ByVal e As EventArgs)
            If m_Area.SelectionManager.HasSomethingSelected Then Clipboard.SetText(m_Area.SelectionManager.SelectedText)
        End Sub

        Public Sub Cut(ByVal sender As Object, ByVal e As EventArgs)
            If Not m_Area.SelectionManager.HasSomethingSelected Then Return
            Copy(sender, e)
            m_Area.SelectionManager.RemoveSelectedText()
        End Sub

        Public Sub Paste(ByVal sender As Object, ByVal e As EventArgs)
            If Clipboard.ContainsText() Then m_Area.InsertString(Clipboard.GetText())
        End Sub

        Public Sub SelectAll(ByVal sender As Object, ByVal e As EventArgs)
            Dim doc As TextDocument = m_Area.Document
            m_Area.Caret.Offset = doc.TextLength
            m_Area.SelectionManager.SetSelection(New DefaultSelection(doc, Point.Empty, doc.OffsetToPosition(doc.TextLength)))
        End Sub

        ''' <summary>Removes the selection, or with none the character (or line break) after the caret.</summary>
        Public Sub Delete(ByVal sender As Object, ByVal e As EventArgs)
            If m_Area.SelectionManager.HasSomethingSelected Then
                m_Area.SelectionManager.RemoveSelectedText()
                Return
            End If
            Dim offset As Integer = m_Area.Caret.Offset
            Dim doc As TextDocument = m_Area.Document
            If offset >= doc.TextLength Then Return
            Dim n As Integer = If(doc.GetText(offset, 1) = ControlChars.Cr AndAlso offset + 1 < doc.TextLength AndAlso doc.GetText(offset + 1, 1) = ControlChars.Lf, 2, 1)
            doc.Remove(offset, n)
            m_Area.Caret.Offset = offset
        End Sub
    End Class

    ''' <summary>Draws the text and answers where on screen a column of a line is.</summary>
    Public Class TextView
        Public ReadOnly TextArea As TextArea

        Friend Sub New(ByVal area As TextArea)
            TextArea = area
        End Sub

        Public ReadOnly Property FontHeight() As Integer
            Get
                Return TextArea.Font.Height
            End Get
        End Property

        Friend ReadOnly Property CharWidth() As Integer
            Get
                Return Math.Max(1, TextRenderer.MeasureText("MMMMMMMMMM", TextArea.Font, Size.Empty, TextFormatFlags.NoPadding).Width \ 10)
            End Get
        End Property

        Private ReadOnly Property GutterWidth() As Integer
            Get
                If Not TextArea.TextEditorProperties.ShowLineNumbers Then Return 2
                Return (TextArea.Document.TotalNumberOfLines.ToString().Length + 1) * CharWidth + 4
            End Get
        End Property

        ''' <summary>The rectangle the text is drawn in, in text area coordinates.</summary>
        Public ReadOnly Property DrawingPosition() As Rectangle
            Get
                Dim top As Integer = If(TextArea.TextEditorProperties.ShowHorizontalRuler, FontHeight, 0)
                Return New Rectangle(GutterWidth, top, Math.Max(0, TextArea.ClientSize.Width - GutterWidth), Math.Max(0, TextArea.ClientSize.Height - top))
            End Get
        End Property

        ''' <summary>X of a column of a line, from the left of DrawingPosition, after scrolling; tabs are expanded.</summary>
        Public Function GetDrawingXPos(ByVal line As Integer, ByVal column As Integer) As Integer
            Dim text As String = TextUtilities.GetLineAsString(TextArea.Document, line)
            Return VisualColumn(text, Math.Min(column, text.Length)) * CharWidth - TextArea.VirtualTop.X
        End Function

        Private Function VisualColumn(ByVal text As String, ByVal column As Integer) As Integer
            Dim v As Integer = 0
            Dim tab As Integer = Math.Max(1, TextArea.TextEditorProperties.TabIndent)
            For i As Integer = 0 To column - 1
                v = If(text(i) = ControlChars.Tab, (v \ tab + 1) * tab, v + 1)
            Next
            Return v
        End Function

        Friend Sub Paint(ByVal g As Graphics)
            Dim doc As TextDocument = TextArea.Document
            Dim props As DefaultTextEditorProperties = TextArea.TextEditorProperties
            Dim area As Rectangle = DrawingPosition
            Dim cw As Integer = CharWidth
            Dim fh As Integer = FontHeight
            Dim hl As DefaultHighlightingStrategy = TextArea.MotherTextEditorControl.HighlightingStrategy
            Dim selStart, selEnd As Integer
            If TextArea.SelectionManager.HasSomethingSelected Then
                selStart = TextArea.SelectionManager.SelectionCollection(0).Offset
                selEnd = selStart + TextArea.SelectionManager.SelectionCollection(0).Length
            End If
            Dim flags As TextFormatFlags = TextFormatFlags.NoPadding Or TextFormatFlags.NoPrefix
            For line As Integer = TextArea.VirtualTop.Y \ fh To doc.TotalNumberOfLines - 1
                Dim y As Integer = area.Y + line * fh - TextArea.VirtualTop.Y
                If y > area.Bottom Then Exit For
                If props.ShowLineNumbers Then TextRenderer.DrawText(g, (line + 1).ToString(), props.Font, New Point(2, y), Color.Teal, flags)
                Dim text As String = TextUtilities.GetLineAsString(doc, line)
                Dim start As Integer = doc.GetLineStart(line)
                Dim colors As Color() = ColorLine(text, hl)
                For i As Integer = 0 To text.Length - 1
                    Dim x As Integer = area.X + VisualColumn(text, i) * cw - TextArea.VirtualTop.X
                    If start + i >= selStart AndAlso start + i < selEnd Then g.FillRectangle(SystemBrushes.Highlight, x, y, cw, fh)
                    If text(i) <> ControlChars.Tab AndAlso x >= area.X Then TextRenderer.DrawText(g, text(i).ToString(), props.Font, New Point(x, y), If(start + i >= selStart AndAlso start + i < selEnd, SystemColors.HighlightText, colors(i)), flags)
                Next
            Next
            If TextArea.Focused Then
                Dim cx As Integer = area.X + GetDrawingXPos(TextArea.Caret.Line, TextArea.Caret.Column)
                Dim cy As Integer = area.Y + TextArea.Caret.Line * fh - TextArea.VirtualTop.Y
                g.DrawLine(Pens.Black, cx, cy, cx, cy + fh - 1)
            End If
        End Sub

        ''' <summary>Colour of each character: keywords blue, strings dark red, comments green.</summary>
        Private Shared Function ColorLine(ByVal text As String, ByVal hl As DefaultHighlightingStrategy) As Color()
            Dim colors(text.Length - 1) As Color
            Dim i As Integer = 0
            While i < text.Length
                Dim j As Integer = i + 1
                Dim c As Color = Color.Black
                If hl Is Nothing Then
                    j = text.Length
                ElseIf String.CompareOrdinal(text, i, hl.LineComment, 0, hl.LineComment.Length) = 0 Then
                    j = text.Length
                    c = Color.Green
                ElseIf text(i) = hl.StringQuote Then
                    j = text.IndexOf(hl.StringQuote, i + 1) + 1
                    If j = 0 Then j = text.Length
                    c = Color.DarkRed
                ElseIf Char.IsLetterOrDigit(text(i)) OrElse text(i) = "_"c Then
                    While j < text.Length AndAlso (Char.IsLetterOrDigit(text(j)) OrElse text(j) = "_"c)
                        j += 1
                    End While
                    If hl.Keywords.Contains(text.Substring(i, j - i)) Then c = Color.Blue
                End If
                For k As Integer = i To j - 1
                    colors(k) = c
                Next
                i = j
            End While
            Return colors
        End Function
    End Class

End Namespace
