' Stand-in for Infragistics.Win (no registry serves Infragistics): the appearance objects the designers fill, the
' enums they set, and the UI element that answers which grid cell lies under a point.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum GradientStyle
        [Default]
        Vertical
        Horizontal
        ForwardDiagonal
        VerticalDownFrom
        HorizontalCenterExplorerBar
        GlassTop100
    End Enum

    Public Enum GradientAlignment
        [Default]
        Element
    End Enum

    Public Enum TextTrimming
        [Default]
        EllipsisCharacter
    End Enum

    Public Enum HAlign
        [Default]
        Left
        Right
    End Enum

    Public Enum VAlign
        [Default]
        Middle
    End Enum

    Public Enum UIElementBorderStyle
        [Default]
        Solid
        Dotted
    End Enum

    Public Enum HeaderStyle
        [Default]
        WindowsXPCommand
    End Enum

    Public Enum Alpha
        [Default]
        Opaque
        Transparent
    End Enum

    Public Enum ImageBackgroundStyle
        [Default]
        Stretched
    End Enum

    Public Enum ButtonDisplayStyle
        [Default]
        Always
        Never
    End Enum

    Public Enum EmbeddableElementDisplayStyle
        [Default]
        OfficeXP
    End Enum

    Public Enum UIElementButtonStyle
        [Default]
    End Enum

    ''' <summary>Font settings of an appearance; unset parts follow the control's font.</summary>
    Public Class FontData
        Public Property Bold As DefaultableBoolean
        Public Property SizeInPoints As Single

        ''' <summary>The designer's text form of Bold ("True", "False" or "Default").</summary>
        Public Property BoldAsString As String
            Get
                Return Bold.ToString()
            End Get
            Set(value As String)
                Bold = CType([Enum].Parse(GetType(DefaultableBoolean), value, True), DefaultableBoolean)
            End Set
        End Property

        ''' <summary>The font to draw with: the base font with this bold and size where they are set.</summary>
        Friend Function Apply(baseFont As Font) As Font
            If Bold = DefaultableBoolean.Default AndAlso SizeInPoints <= 0 Then Return baseFont
            Dim style As FontStyle = baseFont.Style
            If Bold = DefaultableBoolean.True Then style = style Or FontStyle.Bold
            If Bold = DefaultableBoolean.False Then style = style And Not FontStyle.Bold
            Dim size As Single = If(SizeInPoints > 0, SizeInPoints, baseFont.SizeInPoints)
            Return New Font(baseFont.FontFamily, size, style, GraphicsUnit.Point)
        End Function
    End Class

    ''' <summary>
    ''' Colours, gradient, font and text placement of a part of a control. Unset colours are Color.Empty and unset
    ''' enums Default, so several appearances can be laid over one another (see Resolve).
    ''' </summary>
    Public Class Appearance
        Public Property BackColor As Color
        Public Property BackColor2 As Color
        Public Property BackColorDisabled As Color
        Public Property BackGradientStyle As GradientStyle
        Public Property BackGradientAlignment As GradientAlignment
        Public Property BorderColor As Color
        Public Property BorderAlpha As Alpha
        Public Property ForeColor As Color
        Public Property ForeColorDisabled As Color
        Public Property ImageAlpha As Alpha
        Public Property ImageBackgroundStyle As ImageBackgroundStyle
        Public Property TextHAlign As HAlign
        Public Property TextVAlign As VAlign
        Public Property TextTrimming As TextTrimming
        Public ReadOnly Property FontData As New FontData

        ''' <summary>The designer's text form of TextHAlign ("Left", "Right").</summary>
        Public Property TextHAlignAsString As String
            Get
                Return TextHAlign.ToString()
            End Get
            Set(value As String)
                TextHAlign = CType([Enum].Parse(GetType(HAlign), value, True), HAlign)
            End Set
        End Property

        ''' <summary>One appearance from several, the first of them winning where it sets a value.</summary>
        Friend Shared Function Resolve(ParamArray layers() As Appearance) As Appearance
            Dim r As New Appearance
            For i As Integer = layers.Length - 1 To 0 Step -1
                Dim a As Appearance = layers(i)
                If a Is Nothing Then Continue For
                If Not a.BackColor.IsEmpty Then r.BackColor = a.BackColor
                If Not a.BackColor2.IsEmpty Then r.BackColor2 = a.BackColor2
                If a.BackGradientStyle <> GradientStyle.Default Then r.BackGradientStyle = a.BackGradientStyle
                If Not a.BorderColor.IsEmpty Then r.BorderColor = a.BorderColor
                If Not a.ForeColor.IsEmpty Then r.ForeColor = a.ForeColor
                If a.TextHAlign <> HAlign.Default Then r.TextHAlign = a.TextHAlign
                If a.TextVAlign <> VAlign.Default Then r.TextVAlign = a.TextVAlign
                If a.TextTrimming <> TextTrimming.Default Then r.TextTrimming = a.TextTrimming
                If a.FontData.Bold <> DefaultableBoolean.Default Then r.FontData.Bold = a.FontData.Bold
                If a.FontData.SizeInPoints > 0 Then r.FontData.SizeInPoints = a.FontData.SizeInPoints
            Next
            Return r
        End Function

        ''' <summary>Fills a rectangle with the back colour, or its gradient to BackColor2 where a style asks for one.</summary>
        Friend Sub PaintBack(g As Graphics, rect As Rectangle, fallback As Color)
            If rect.Width <= 0 OrElse rect.Height <= 0 Then Return
            Dim c1 As Color = If(BackColor.IsEmpty, fallback, BackColor)
            If BackColor2.IsEmpty OrElse BackGradientStyle = GradientStyle.Default Then
                Using b As New SolidBrush(c1)
                    g.FillRectangle(b, rect)
                End Using
                Return
            End If
            Dim mode As LinearGradientMode = LinearGradientMode.Vertical
            Select Case BackGradientStyle
                Case GradientStyle.Horizontal, GradientStyle.HorizontalCenterExplorerBar : mode = LinearGradientMode.Horizontal
                Case GradientStyle.ForwardDiagonal : mode = LinearGradientMode.ForwardDiagonal
            End Select
            Using b As New LinearGradientBrush(rect, c1, BackColor2, mode)
                g.FillRectangle(b, rect)
            End Using
        End Sub

        ''' <summary>Text placement for drawing with TextRenderer.</summary>
        Friend Function TextFlags(defaultH As HAlign) As System.Windows.Forms.TextFormatFlags
            Dim f As System.Windows.Forms.TextFormatFlags = System.Windows.Forms.TextFormatFlags.SingleLine Or System.Windows.Forms.TextFormatFlags.NoPrefix
            Select Case If(TextHAlign = HAlign.Default, defaultH, TextHAlign)
                Case HAlign.Right : f = f Or System.Windows.Forms.TextFormatFlags.Right
            End Select
            f = f Or System.Windows.Forms.TextFormatFlags.VerticalCenter
            If TextTrimming = TextTrimming.EllipsisCharacter Then f = f Or System.Windows.Forms.TextFormatFlags.EndEllipsis
            Return f
        End Function
    End Class

    ''' <summary>
    ''' A part of a control on the screen. ElementFromPoint asks the owning control for the part under a point;
    ''' GetContext answers the first object of the asked type that the part stands for (a cell, its row, its column).
    ''' </summary>
    Public Class UIElement
        Private ReadOnly m_Contexts() As Object
        Private ReadOnly m_Locate As Func(Of Point, UIElement)

        Friend Sub New(locate As Func(Of Point, UIElement), ParamArray contexts() As Object)
            m_Locate = locate
            m_Contexts = contexts
        End Sub

        Public Function ElementFromPoint(point As Point) As UIElement
            If m_Locate Is Nothing Then Return Me
            Return m_Locate(point)
        End Function

        Public Function GetContext(type As Type) As Object
            For Each o As Object In m_Contexts
                If o IsNot Nothing AndAlso type.IsInstanceOfType(o) Then Return o
            Next
            Return Nothing
        End Function
    End Class

End Namespace
