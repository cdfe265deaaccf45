' Stand-in for the document side of the code editor component that the files call VIS.CodingWindow and
' MIVEZO.CodingWindow (one component under two names; no registry serves it). Written from its callers in
' 018 (DorbeTo) and 039 (QueryDesigner): the text buffer with line/offset conversion (positions are Points,
' X = column, Y = line), selections, editor properties and highlighting by name ("VBNET", "ANSISQL").
Namespace VIS.CodingWindow.Document

    ''' <summary>The text of one editor. Lines end at CR LF, LF or a lone CR.</summary>
    Public Class TextDocument
        Private ReadOnly m_Text As New System.Text.StringBuilder
        Public Event DocumentChanged As EventHandler

        Public Property TextContent() As String
            Get
                Return m_Text.ToString()
            End Get
            Set(ByVal value As String)
                m_Text.Length = 0
                m_Text.Append(value)
                RaiseEvent DocumentChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public ReadOnly Property TextLength() As Integer
            Get
                Return m_Text.Length
            End Get
        End Property

        Public Function GetText(ByVal offset As Integer, ByVal length As Integer) As String
            Return m_Text.ToString(offset, length)
        End Function

        Public Sub Insert(ByVal offset As Integer, ByVal text As String)
            Replace(offset, 0, text)
        End Sub

        Public Sub Remove(ByVal offset As Integer, ByVal length As Integer)
            Replace(offset, length, "")
        End Sub

        Public Sub Replace(ByVal offset As Integer, ByVal length As Integer, ByVal text As String)
            m_Text.Remove(offset, length)
            m_Text.Insert(offset, text)
            RaiseEvent DocumentChanged(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Start offset of every line, in order.</summary>
        Private Function LineStarts() As List(Of Integer)
            Dim starts As New List(Of Integer) From {0}
            Dim i As Integer = 0
            While i < m_Text.Length
                If m_Text(i) = ControlChars.Cr AndAlso i + 1 < m_Text.Length AndAlso m_Text(i + 1) = ControlChars.Lf Then i += 1
                If m_Text(i) = ControlChars.Cr OrElse m_Text(i) = ControlChars.Lf Then starts.Add(i + 1)
                i += 1
            End While
            Return starts
        End Function

        Public ReadOnly Property TotalNumberOfLines() As Integer
            Get
                Return LineStarts().Count
            End Get
        End Property

        Public Function GetLineStart(ByVal line As Integer) As Integer
            Return LineStarts()(line)
        End Function

        ''' <summary>Length of the line without its terminator.</summary>
        Public Function GetLineLength(ByVal line As Integer) As Integer
            Dim starts As List(Of Integer) = LineStarts()
            Dim e As Integer = If(line + 1 < starts.Count, starts(line + 1), m_Text.Length)
            While e > starts(line) AndAlso (m_Text(e - 1) = ControlChars.Lf OrElse m_Text(e - 1) = ControlChars.Cr) AndAlso line + 1 < starts.Count
                e -= 1
            End While
            Return e - starts(line)
        End Function

        Public Function OffsetToPosition(ByVal offset As Integer) As Point
            Dim starts As List(Of Integer) = LineStarts()
            offset = Math.Max(0, Math.Min(offset, m_Text.Length))
            Dim line As Integer = starts.Count - 1
            While starts(line) > offset
                line -= 1
            End While
            Return New Point(Math.Min(offset - starts(line), GetLineLength(line)), line)
        End Function

        Public Function PositionToOffset(ByVal position As Point) As Integer
            Dim line As Integer = Math.Max(0, Math.Min(position.Y, TotalNumberOfLines - 1))
            Return GetLineStart(line) + Math.Max(0, Math.Min(position.X, GetLineLength(line)))
        End Function

        ''' <summary>There is no folding, so every line is visible where it stands.</summary>
        Public Function GetVisibleLine(ByVal line As Integer) As Integer
            Return line
        End Function
    End Class

    Public Class TextUtilities
        Public Shared Function GetLineAsString(ByVal document As TextDocument, ByVal lineNumber As Integer) As String
            Return document.GetText(document.GetLineStart(lineNumber), document.GetLineLength(lineNumber))
        End Function
    End Class

    ''' <summary>A stretch of text between two positions, kept in document order.</summary>
    Public Class DefaultSelection
        Private ReadOnly m_Document As TextDocument
        Public ReadOnly StartPosition As Point
        Public ReadOnly EndPosition As Point

        Public Sub New(ByVal document As TextDocument, ByVal startPosition As Point, ByVal endPosition As Point)
            m_Document = document
            If document.PositionToOffset(startPosition) > document.PositionToOffset(endPosition) Then
                Me.StartPosition = endPosition
                Me.EndPosition = startPosition
            Else
                Me.StartPosition = startPosition
                Me.EndPosition = endPosition
            End If
        End Sub

        Public ReadOnly Property Offset() As Integer
            Get
                Return m_Document.PositionToOffset(StartPosition)
            End Get
        End Property

        Public ReadOnly Property Length() As Integer
            Get
                Return m_Document.PositionToOffset(EndPosition) - Offset
            End Get
        End Property

        Public ReadOnly Property SelectedText() As String
            Get
                Return m_Document.GetText(Offset, Length)
            End Get
        End Property
    End Class

    Public Enum BracketMatchingStyle
        Before
        After
    End Enum

    Public Enum DocumentSelectionMode
        Normal
        Additive
    End Enum

    Public Enum IndentStyle
        None
        Auto
        Smart
    End Enum

    Public Enum LineViewerStyle
        None
        FullRow
    End Enum

    ''' <summary>Display and editing settings. The text area reads the ones it draws or edits by.</summary>
    Public Class DefaultTextEditorProperties
        Public Property AllowCaretBeyondEOL As Boolean
        Public Property AutoInsertCurlyBracket As Boolean = True
        Public Property BracketMatchingStyle As BracketMatchingStyle = BracketMatchingStyle.After
        Public Property ConvertTabsToSpaces As Boolean
        Public Property CreateBackupCopy As Boolean
        Public Property DocumentSelectionMode As DocumentSelectionMode
        Public Property EnableFolding As Boolean = True
        Public Property Encoding As System.Text.Encoding = System.Text.Encoding.UTF8
        Public Property Font As Font = New Font(FontFamily.GenericMonospace, 10.0!)
        Public Property HideMouseCursor As Boolean
        Public Property IndentStyle As IndentStyle = IndentStyle.Smart
        Public Property IsIconBarVisible As Boolean = True
        Public Property LineTerminator As String = ControlChars.CrLf
        Public Property LineViewerStyle As LineViewerStyle
        Public Property MouseWheelScrollDown As Boolean = True
        Public Property MouseWheelTextZoom As Boolean = True
        Public Property ShowEOLMarker As Boolean
        Public Property ShowHorizontalRuler As Boolean
        Public Property ShowInvalidLines As Boolean
        Public Property ShowLineNumbers As Boolean = True
        Public Property ShowMatchingBracket As Boolean = True
        Public Property ShowSpaces As Boolean
        Public Property ShowTabs As Boolean
        Public Property ShowVerticalRuler As Boolean
        Public Property TabIndent As Integer = 4
        Public Property UseAntiAliasedFont As Boolean
        Public Property UseCustomLine As Boolean
        Public Property VerticalRulerRow As Integer = 80
    End Class

    Public Class DefaultFormattingStrategy
    End Class

    Public Class GapTextBufferStrategy
    End Class

    ''' <summary>Keyword colouring for one language, chosen by name.</summary>
    Public Class DefaultHighlightingStrategy
        Public Property Name As String = "Default"
        Public Property Extensions As String()
        Public ReadOnly Keywords As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Public Property LineComment As String
        Public Property StringQuote As Char = """"c

        ''' <summary>Returns Nothing for a name it does not know.</summary>
        Public Shared Function ForName(ByVal name As String) As DefaultHighlightingStrategy
            Dim h As New DefaultHighlightingStrategy
            h.Name = name
            Select Case name
                Case "VBNET"
                    h.Extensions = New String() {".vb"}
                    h.LineComment = "'"
                    h.Keywords.UnionWith(Split("AddHandler AddressOf And AndAlso As Boolean ByRef Byte ByVal Call Case Catch CBool CChar CDate CDbl CInt Class CLng CObj Const CShort CSng CStr CType Date Decimal Declare Default Delegate Dim DirectCast Do Double Each Else ElseIf End Enum Erase Error Event Exit False Finally For Friend Function Get GetType Global GoTo Handles If Implements Imports In Inherits Integer Interface Is IsNot Let Lib Like Long Loop Me Mod Module MustInherit MustOverride MyBase MyClass Namespace New Next Not Nothing Object Of On Option Optional Or OrElse Overloads Overridable Overrides ParamArray Partial Private Property Protected Public RaiseEvent ReadOnly ReDim REM RemoveHandler Resume Return Select Set Shadows Shared Short Single Static Step Stop String Structure Sub SyncLock Then Throw To True Try TryCast TypeOf Using When While With WithEvents WriteOnly Xor"))
                Case "ANSISQL"
                    h.Extensions = New String() {".sql"}
                    h.LineComment = "--"
                    h.StringQuote = "'"c
                    h.Keywords.UnionWith(Split("ADD ALL ALTER AND ANY AS ASC AVG BETWEEN BY CASE CAST CHAR COUNT CREATE CROSS DATE DECIMAL DEFAULT DELETE DESC DISTINCT DROP ELSE END EXISTS FROM FULL GROUP HAVING IN INNER INSERT INT INTEGER INTO IS JOIN KEY LEFT LIKE MAX MIN NOT NULL ON OR ORDER OUTER PRIMARY RIGHT SELECT SET SUM TABLE THEN TOP UNION UPDATE VALUES VARCHAR VIEW WHEN WHERE WITH"))
                Case Else
                    Return Nothing
            End Select
            Return h
        End Function
    End Class

End Namespace
