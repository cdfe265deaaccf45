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
        Public Property Format As IFormatProvider
    End Class

    Public Class AppearanceOptions
        Public Property UseBorderColor As Boolean
        Public Property UseBackColor As Boolean
        Public Property UseForeColor As Boolean
        Public Property UseFont As Boolean
        Public Property UseImage As Boolean
        Public Property UseTextOptions As Boolean
    End Class

    Public Class TextOptions
        Public Property WordWrap As WordWrap = WordWrap.Default
        Public Property HAlignment As HorzAlignment = HorzAlignment.Default
        Public Property VAlignment As VertAlignment = VertAlignment.Default
        Public Property Trimming As Trimming = Trimming.Default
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
        ''' <summary>The default font until one is set, as the callers build their bold and larger fonts from it.</summary>
        Public Property Font As Font
            Get
                Return If(m_Font, Control.DefaultFont)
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

        ''' <summary>The string format of the text options: horizontal and vertical alignment, wrapping.</summary>
        Public Function GetStringFormat() As StringFormat
            Dim f As New StringFormat
            Select Case TextOptions.HAlignment
                Case HorzAlignment.Center : f.Alignment = StringAlignment.Center
                Case HorzAlignment.Far : f.Alignment = StringAlignment.Far
            End Select
            Select Case TextOptions.VAlignment
                Case VertAlignment.Center : f.LineAlignment = StringAlignment.Center
                Case VertAlignment.Bottom : f.LineAlignment = StringAlignment.Far
            End Select
            If TextOptions.WordWrap <> WordWrap.Wrap Then f.FormatFlags = StringFormatFlags.NoWrap
            Return f
        End Function

        Public Sub DrawBackground(cache As GraphicsCache, bounds As Rectangle)
            If m_BackColor = Color.Empty Then Return
            If BackColor2 = Color.Empty OrElse bounds.Width <= 0 OrElse bounds.Height <= 0 Then
                Using b As New SolidBrush(m_BackColor)
                    cache.Graphics.FillRectangle(b, bounds)
                End Using
            Else
                Using b As New Drawing2D.LinearGradientBrush(bounds, m_BackColor, BackColor2, GradientMode)
                    cache.Graphics.FillRectangle(b, bounds)
                End Using
            End If
        End Sub

        Public Sub DrawString(cache As GraphicsCache, text As String, bounds As Rectangle)
            Using b As New SolidBrush(If(m_ForeColor = Color.Empty, SystemColors.ControlText, m_ForeColor))
                DrawString(cache, text, bounds, If(m_Font, Control.DefaultFont), b, GetStringFormat())
            End Using
        End Sub

        Public Sub DrawString(cache As GraphicsCache, text As String, bounds As Rectangle, font As Font, brush As Brush, format As StringFormat)
            cache.Graphics.DrawString(text, font, brush, bounds, format)
        End Sub

        Public Function CalcTextSize(cache As GraphicsCache, text As String, width As Integer) As SizeF
            Return cache.Graphics.MeasureString(text, If(m_Font, Control.DefaultFont), width, GetStringFormat())
        End Function

        Friend Sub ApplyTo(c As Control)
            If m_BackColor <> Color.Empty Then c.BackColor = m_BackColor
            If m_ForeColor <> Color.Empty Then c.ForeColor = m_ForeColor
            If m_Font IsNot Nothing Then c.Font = m_Font
        End Sub
        Public Property GradientMode As Drawing2D.LinearGradientMode
        Public Property BorderColor As Color = Color.Empty

        ''' <summary>The image at ImageIndex of ImageList becomes the Image.</summary>
        Public Property ImageIndex As Integer
            Get
                Return m_ImageIndex
            End Get
            Set(value As Integer)
                m_ImageIndex = value
                Dim il As ImageList = ImageCollection.ToImageList(m_ImageList)
                If il IsNot Nothing AndAlso value >= 0 AndAlso value < il.Images.Count Then Image = il.Images(value)
            End Set
        End Property
        Private m_ImageIndex As Integer = -1

        Public Property ImageList As Object
            Get
                Return m_ImageList
            End Get
            Set(value As Object)
                m_ImageList = value
                ImageIndex = m_ImageIndex
            End Set
        End Property
        Private m_ImageList As Object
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
        Public ReadOnly Property GroupRow As New AppearanceObject
        Public ReadOnly Property HorzLine As New AppearanceObject
        Public ReadOnly Property VertLine As New AppearanceObject
        Public ReadOnly Property HeaderPanel As New AppearanceObject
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
        Public Property OwnerAllowHtmlText As Boolean

        ''' <summary>Replaces the items with the title and contents of args.</summary>
        Public Sub Setup(args As SuperToolTipSetupArgs)
            Items.Clear()
            Items.Add(args.Title)
            Items.Add(args.Contents)
        End Sub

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
        Public Property ToolTipType As ToolTipType = ToolTipType.Default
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
        Public Property ShowBeak As Boolean
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Event BeforeShow As ToolTipControllerBeforeShowEventHandler
        Private m_HintOwner As Control

        Public Sub SetToolTip(c As Control, text As String)
            m_Fixed(c) = text
            m_Tip.SetToolTip(c, text)
        End Sub

        ''' <summary>Html tags are not drawn here: the text is shown as it stands.</summary>
        Public Sub SetAllowHtmlText(c As Control, allow As DefaultBoolean)
        End Sub

        ''' <summary>Shows text at a point on the screen (the hint's corner; the location is not used).</summary>
        Public Sub ShowHint(text As String, location As ToolTipLocation, screenPoint As Point)
            Dim e As New ToolTipControllerShowEventArgs With {.ToolTip = text}
            RaiseEvent BeforeShow(Me, e)
            Dim owner As Control = Form.ActiveForm
            If owner Is Nothing Then Return
            HideHint()
            m_HintOwner = owner
            m_Tip.Show(e.ToolTip, owner, owner.PointToClient(screenPoint))
        End Sub

        Public Sub HideHint()
            If m_HintOwner IsNot Nothing Then m_Tip.Hide(m_HintOwner)
            m_HintOwner = Nothing
        End Sub
    End Class

    Public Class ToolTipControllerShowEventArgs
        Inherits EventArgs
        Public Property ToolTip As String = ""
    End Class

    Public Delegate Sub ToolTipControllerBeforeShowEventHandler(sender As Object, e As ToolTipControllerShowEventArgs)

    Public Enum ToolTipLocation
        [Default]
        BottomRight
    End Enum

    Public Enum VertAlignment
        [Default]
        Top
        Center
        Bottom
    End Enum

    Public Enum Trimming
        [Default]
        None
        EllipsisWord
    End Enum

    Public Enum EditorShowMode
        [Default]
        MouseDown
        MouseUp
        Click
        MouseDownFocused
    End Enum

    Public Enum Locations
        [Default]
        Top
        Bottom
        Left
        Right
    End Enum

    Public Enum GroupElementLocation
        [Default]
        BeforeText
        AfterText
    End Enum

    ''' <summary>Which parts of a layout a control saves and restores.</summary>
    Public Class OptionsLayoutBase
        Public Shared ReadOnly Property FullLayout As New OptionsLayoutBase
    End Class

    Public Class KeyShortcut
        Public Sub New(key As Keys)
            Me.Key = key
        End Sub
        Public ReadOnly Property Key As Keys
    End Class

    ''' <summary>A title and contents that SuperToolTip.Setup makes into tip items.</summary>
    Public Class SuperToolTipSetupArgs
        Public Sub New()
        End Sub
        Public Sub New(tip As SuperToolTip)
        End Sub
        Public ReadOnly Property Title As New ToolTipTitleItem
        Public ReadOnly Property Contents As New ToolTipItem
        Public Property ShowFooterSeparator As Boolean
    End Class

    ''' <summary>The graphics a custom-draw event paints on. It stands in DevExpress.Utils: no caller names its type, and a
    ''' DevExpress.Utils.Drawing namespace would take the name Drawing from System.Drawing in the files that import
    ''' DevExpress.Utils (they write Drawing.Bitmap).</summary>
    Public Class GraphicsCache
        Public Sub New(graphics As Graphics)
            Me.Graphics = graphics
        End Sub
        Public ReadOnly Property Graphics As Graphics
    End Class

    ''' <summary>The images of a bar manager or list: a Windows Forms ImageList under the name.</summary>
    Public Class ImageCollection
        Inherits Component
        Implements ISupportInitialize
        Friend ReadOnly List As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit}

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property Images As ImageList.ImageCollection
            Get
                Return List.Images
            End Get
        End Property

        Public Property TransparentColor As Color
            Get
                Return List.TransparentColor
            End Get
            Set(value As Color)
                List.TransparentColor = value
            End Set
        End Property

        Public Property ImageSize As Size
            Get
                Return List.ImageSize
            End Get
            Set(value As Size)
                List.ImageSize = value
            End Set
        End Property

        ''' <summary>The images a form's resources hold, added in their order.</summary>
        Public Property ImageStream As ImageCollectionStreamer
            Get
                Return New ImageCollectionStreamer(List)
            End Get
            Set(value As ImageCollectionStreamer)
                If value IsNot Nothing Then value.AddTo(List)
            End Set
        End Property

        ''' <summary>An ImageList as it is, or the ImageList behind an ImageCollection.</summary>
        Friend Shared Function ToImageList(images As Object) As ImageList
            Dim ic As ImageCollection = TryCast(images, ImageCollection)
            Return If(ic IsNot Nothing, ic.List, TryCast(images, ImageList))
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>The images of an ImageCollection as a form's resources keep them (serialized).</summary>
    <Serializable>
    Public Class ImageCollectionStreamer
        Private ReadOnly m_Images As New List(Of Image)
        Friend Sub New(list As ImageList)
            For Each im As Image In list.Images
                m_Images.Add(im)
            Next
        End Sub
        Friend Sub AddTo(list As ImageList)
            For Each im As Image In m_Images
                list.Images.Add(im)
            Next
        End Sub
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

Namespace DevExpress.Utils.Text
    Public Class TextUtils
        Public Shared Function GetStringSize(g As Graphics, text As String, font As Font) As Size
            Return Size.Ceiling(g.MeasureString(text, font))
        End Function
    End Class
End Namespace

Namespace DevExpress.LookAndFeel
    Public Enum LookAndFeelStyle
        Flat
        UltraFlat
        Style3D
        Office2003
        Skin
    End Enum

    ''' <summary>The look a control asks for; controls here keep the Windows Forms look.</summary>
    Public Class UserLookAndFeel
        Public Property Style As LookAndFeelStyle = LookAndFeelStyle.Skin
        Public Property UseDefaultLookAndFeel As Boolean = True
        Public Property UseWindowsXPTheme As Boolean
        Public Property SkinName As String = ""
    End Class
End Namespace

Namespace DevExpress.Skins
    Public Class Skin
        Friend Sub New(name As String)
            Me.Name = name
        End Sub
        Public ReadOnly Property Name As String

        ''' <summary>The skin's own colours are the system colours here.</summary>
        Public Function TranslateColor(c As System.Drawing.Color) As System.Drawing.Color
            Return c
        End Function
    End Class

    Public Class CommonSkins
        Public Shared Function GetSkin(provider As DevExpress.LookAndFeel.UserLookAndFeel) As Skin
            Return New Skin(If(provider Is Nothing, "", provider.SkinName))
        End Function
    End Class
End Namespace
