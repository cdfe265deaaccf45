' Stand-in for DevExpress.Utils / DevExpress.Skins / DevExpress.LookAndFeel (no registry serves DevExpress):
' appearance settings, tooltips and skins with the members the parts call.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace DevExpress.Utils
    Public Enum DefaultBoolean
        [True]
        [False]
        [Default]
    End Enum

    Public Enum FormatType
        None
        Numeric
        DateTime
        Custom
    End Enum

    Public Enum WordWrap
        [Default]
        Wrap
        NoWrap
    End Enum

    Public Enum ToolTipType
        [Default]
        Standard
        SuperTip
    End Enum

    Public Class FormatInfo
        Public Property FormatString As String = ""
        Public Property FormatType As FormatType = FormatType.None
    End Class

    Public Class AppearanceOptions
        Public Property UseBackColor As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseFont As Boolean
        Public Property UseImage As Boolean
        Public Property UseTextOptions As Boolean
    End Class

    Public Class TextOptions
        Public Property WordWrap As WordWrap = WordWrap.Default
        Public Property HAlignment As HorzAlignment = HorzAlignment.Default
    End Class

    ''' <summary>Colours, font and image of one element; a control that owns it applies it to itself.</summary>
    Public Class AppearanceObject
        Public Event Changed As EventHandler
        Private m_BackColor As Color = Color.Empty
        Private m_ForeColor As Color = Color.Empty
        Private m_Font As Font
        Private m_Image As Image
        Public ReadOnly Property Options As New AppearanceOptions
        Public ReadOnly Property TextOptions As New TextOptions
        Public Property BackColor2 As Color = Color.Empty
        Public Property BackColor As Color
            Get
                Return m_BackColor
            End Get
            Set(value As Color)
                m_BackColor = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property ForeColor As Color
            Get
                Return m_ForeColor
            End Get
            Set(value As Color)
                m_ForeColor = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property Font As Font
            Get
                Return m_Font
            End Get
            Set(value As Font)
                m_Font = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
        Public Property Image As Image
            Get
                Return m_Image
            End Get
            Set(value As Image)
                m_Image = value : RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property

        Friend Sub ApplyTo(c As Control)
            If m_BackColor <> Color.Empty Then c.BackColor = m_BackColor
            If m_ForeColor <> Color.Empty Then c.ForeColor = m_ForeColor
            If m_Font IsNot Nothing Then c.Font = m_Font
        End Sub
        Public Property GradientMode As Drawing2D.LinearGradientMode
    End Class

    ''' <summary>Named appearances of a grid or tree (FocusedRow, SelectedRow, ...).</summary>
    Public Class ViewAppearances
        Public ReadOnly Property Empty As New AppearanceObject
        Public ReadOnly Property FocusedCell As New AppearanceObject
        Public ReadOnly Property FocusedRow As New AppearanceObject
        Public ReadOnly Property HideSelectionRow As New AppearanceObject
        Public ReadOnly Property Row As New AppearanceObject
        Public ReadOnly Property SelectedRow As New AppearanceObject
        Public ReadOnly Property TreeLine As New AppearanceObject
    End Class

    Public MustInherit Class BaseToolTipItem
    End Class

    Public Class ToolTipItem
        Inherits BaseToolTipItem
        Public Property Text As String = ""
        Public Property Image As Image
        Public Property LeftIndent As Integer
        Public ReadOnly Property Appearance As New AppearanceObject
    End Class

    Public Class ToolTipTitleItem
        Inherits ToolTipItem
    End Class

    Public Class ToolTipSeparatorItem
        Inherits BaseToolTipItem
    End Class

    Public Class SuperToolTip
        Public ReadOnly Property Items As New List(Of BaseToolTipItem)

        ''' <summary>The tip as plain text: the item texts, one a line.</summary>
        Public Overrides Function ToString() As String
            Dim lines As New List(Of String)
            For Each it As BaseToolTipItem In Items
                Dim t As ToolTipItem = TryCast(it, ToolTipItem)
                If t IsNot Nothing AndAlso t.Text <> "" Then lines.Add(t.Text)
            Next
            Return String.Join(Environment.NewLine, lines)
        End Function
    End Class

    Public Class ToolTipControlInfo
        Public Sub New()
        End Sub
        Public Sub New(obj As Object, text As String)
            Me.Object = obj
            Me.Text = text
        End Sub
        Public Property [Object] As Object
        Public Property Text As String = ""
        Public Property SuperTip As SuperToolTip
    End Class

    Public Class ToolTipControllerGetActiveObjectInfoEventArgs
        Inherits EventArgs
        Public Sub New(control As Control, position As Point)
            SelectedControl = control
            ControlMousePosition = position
        End Sub
        Public ReadOnly Property SelectedControl As Control
        Public ReadOnly Property ControlMousePosition As Point
        Public Property Info As ToolTipControlInfo
    End Class

    Public Delegate Sub ToolTipControllerGetActiveObjectInfoEventHandler(sender As Object, e As ToolTipControllerGetActiveObjectInfoEventArgs)

    ''' <summary>Shows tooltips through a Windows Forms ToolTip: fixed super tips per control, and for controls that
    ''' name it as their ToolTipController, the text that GetActiveObjectInfo hands back for the mouse position.</summary>
    Public Class ToolTipController
        Inherits Component
        Private ReadOnly m_Tip As New ToolTip
        Private ReadOnly m_Fixed As New Dictionary(Of Control, String)
        Private m_LastObject As Object
        Public Event GetActiveObjectInfo As ToolTipControllerGetActiveObjectInfoEventHandler
        Public Property ToolTipType As ToolTipType = ToolTipType.Default

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public Property AutoPopDelay As Integer
            Get
                Return m_Tip.AutoPopDelay
            End Get
            Set(value As Integer)
                m_Tip.AutoPopDelay = value
            End Set
        End Property

        Public Sub SetSuperTip(c As Control, tip As SuperToolTip)
            Dim text As String = If(tip Is Nothing, "", tip.ToString())
            m_Fixed(c) = text
            m_Tip.SetToolTip(c, text)
        End Sub

        Friend Sub Attach(c As Control)
            AddHandler c.MouseMove, AddressOf Control_MouseMove
        End Sub

        Friend Sub Detach(c As Control)
            RemoveHandler c.MouseMove, AddressOf Control_MouseMove
        End Sub

        Private Sub Control_MouseMove(sender As Object, e As MouseEventArgs)
            Dim c As Control = DirectCast(sender, Control)
            Dim args As New ToolTipControllerGetActiveObjectInfoEventArgs(c, e.Location)
            RaiseEvent GetActiveObjectInfo(Me, args)
            Dim obj As Object = If(args.Info Is Nothing, Nothing, args.Info.Object)
            If Equals(obj, m_LastObject) Then Return
            m_LastObject = obj
            If args.Info Is Nothing Then
                m_Tip.SetToolTip(c, "")
            ElseIf args.Info.SuperTip IsNot Nothing Then
                m_Tip.SetToolTip(c, args.Info.SuperTip.ToString())
            Else
                m_Tip.SetToolTip(c, args.Info.Text)
            End If
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then m_Tip.Dispose()
            MyBase.Dispose(disposing)
        End Sub
        Public Property Rounded As Boolean
    End Class

    Public Class DXMouseEventArgs
        Inherits MouseEventArgs
        Public Sub New(e As MouseEventArgs)
            MyBase.New(e.Button, e.Clicks, e.X, e.Y, e.Delta)
        End Sub
        Public Property Handled As Boolean

        Public Shared Function GetMouseArgs(e As MouseEventArgs) As DXMouseEventArgs
            Dim dx As DXMouseEventArgs = TryCast(e, DXMouseEventArgs)
            Return If(dx, New DXMouseEventArgs(e))
        End Function
    End Class
End Namespace

Namespace DevExpress.LookAndFeel
    Public Class UserLookAndFeel
    End Class
End Namespace

Namespace DevExpress.Skins
    Public Class Skin
        ''' <summary>The skin's own colours are the system colours here.</summary>
        Public Function TranslateColor(c As System.Drawing.Color) As System.Drawing.Color
            Return c
        End Function
    End Class

    Public Class CommonSkins
        Public Shared Function GetSkin(provider As DevExpress.LookAndFeel.UserLookAndFeel) As Skin
            Return New Skin
        End Function
    End Class
End Namespace
