' A movable, resizable note control whose text sits in the NotePad text box, with a header and
' border strips painted in code according to the chosen skin. Presses on the header or border
' strips select the note through ShowSizers and pass the press to ControlDrag.Start. The four
' corner resizers share m_IsResizing and m_PreviousX/Y to change the size between their MouseDown,
' MouseMove and MouseUp handlers. Presses on the note itself or on its parent container clear the
' selection. Saved state travels in the public xmlStickyNote object: SyncronizeSerializedMembers
' fills it from the live control, InitializeSerializedMembers copies it back, and GetObjectData
' and the serialization constructor carry only that object.
Imports System.Runtime.InteropServices

Namespace Controls
  <Serializable()> _
    Partial Public Class StickyNote
        Inherits System.Windows.Forms.UserControl
        Implements System.Runtime.Serialization.ISerializable

#Region "Enums"
        ''' <summary>
        ''' The numeric values are what SyncronizeSerializedMembers stores in xmlStickyNote.m_Skin,
        ''' so renumbering a member changes which skin a saved note reloads with.
        ''' </summary>
        Public Enum SkinTypes
            WinXP = 0
            StickyNote = 1
            Caramel = 2
            Asphalt = 3
            Sky = 4
            RedAlert = 5
        End Enum
        ''' <summary>
        ''' Selects the branch of SkinPainter: Border ignores the skin, while Header and XButton use
        ''' the skin's gradient.
        ''' </summary>
        Private Enum ControlType
            Border = 0
            Header = 1
            XButton = 2
        End Enum
#End Region

#Region "Member Variables"
        ''' <summary>
        ''' Pale yellow used both as the StickyNote skin's text background and as the end colour of
        ''' that skin's header gradient, so the header blends into the text area.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> Private DefaultColor As Color = Color.FromArgb(255, 255, 192)
        <System.Xml.Serialization.XmlIgnore()> Private m_SkinType As SkinTypes
        <System.Xml.Serialization.XmlIgnore()> Private m_HeaderText As String
        <System.Xml.Serialization.XmlIgnore()> Private m_HeaderToolTip As String
        ''' <summary>
        ''' When False, KeyPress swallows typed characters and every HideCaret call moves the focus
        ''' off NotePad.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> Private m_AllowInPlaceEditing As Boolean
        <System.Xml.Serialization.XmlIgnore()> Private m_WordWrap As Boolean
        ''' <summary>
        ''' While True, the edit and close buttons return at once without doing anything.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> Private m_EditMode As Boolean
        Private Const WM_NCLBUTTONDOWN As Integer = &HA1
        Private Const HTCAPTION As Integer = 2
        ''' <summary>
        ''' A corner drag is refused whenever it would leave the height or the width at 40 pixels or
        ''' less.
        ''' </summary>
        Private Const MIN_WINDOW_SIZE As Integer = 40

        ''' <summary>
        ''' Shared by all four corner resizers: set on a left-button press and cleared on any
        ''' MouseUp, including a MouseUp on the parent container.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> Private m_IsResizing As Boolean
        ''' <summary>
        ''' The mouse position at the press, in the pressed resizer's own coordinates; each
        ''' MouseMove measures its change from here.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> Private m_PreviousX As Integer
        <System.Xml.Serialization.XmlIgnore()> Private m_PreviousY As Integer
        ''' <summary>
        ''' Kept as Object because it may be a Form, a Panel or another ContainerControl, and every
        ''' use tests or casts the type first.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> Private m_Parent As Object

        <System.Xml.Serialization.XmlIgnore()> Private m_IsSelected As Boolean
        <System.Xml.Serialization.XmlIgnore()> Private m_ShowHeaderDate As Boolean
        ''' <summary>
        ''' Created only by the main constructor; HeaderToolTip and InitializeSerializedMembers skip
        ''' the tooltip when it is Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> Private tt As System.Windows.Forms.ToolTip
        <System.Xml.Serialization.XmlIgnore()> Private m_Alias As String
#End Region

#Region "Public Member Variables"
        <System.Xml.Serialization.XmlIgnore()> Public HiddenFlag As Boolean

        'Serialized Object
        Public xmlStickyNote As xmlStickyNoteObject
        ''' <summary>
        ''' Raised with the note's alias after a confirmed close, even when removing the note from
        ''' its parent fails.
        ''' </summary>
        Public Event StickyNoteClosed(ByVal sAlias As String)
        ''' <summary>
        ''' Raised on every move and on every step and release of a corner resize, so listeners can
        ''' redraw whatever depends on the note's position or size.
        ''' </summary>
        Public Event RepaintObjects()
        ''' <summary>
        ''' Carries the note's Tag and is raised on every ShowSizers(True), even when the note was
        ''' already selected.
        ''' </summary>
        Public Event StickyNoteSelected(ByVal tag As Object)
#End Region

#Region "Windows Form Designer generated code"
        ''' <summary>
        ''' The container is only remembered here; its mouse handlers are attached when the control
        ''' loads, or at once by AddToParent.
        ''' </summary>
        Public Sub New(ByVal ParentContainer As Object)
            MyBase.New()
            'This call is required by the Windows Form Designer.
            InitializeComponent()
            HiddenFlag = False
            m_ShowHeaderDate = False
            m_Parent = ParentContainer
            m_SkinType = SkinTypes.StickyNote
            ' The skin must be set before this call, since the text box colours are chosen from
            ' m_SkinType.
            Me.SetNotePadBackgroundColor()
            tt = New System.Windows.Forms.ToolTip
            m_EditMode = False
            xmlStickyNote = New xmlStickyNoteObject()
        End Sub

        ''' <summary>
        ''' Restores only the xmlStickyNote field and sets nothing else; if reading it throws for
        ''' any reason, the field is left as Nothing.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New()
            Try
                xmlStickyNote = New xmlStickyNoteObject()
                xmlStickyNote = CType(info.GetValue("xmlStickyNote", GetType(xmlStickyNoteObject)), xmlStickyNoteObject)
            Catch ex As Exception
                xmlStickyNote = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' Writes only xmlStickyNote, so callers should run SyncronizeSerializedMembers first or
        ''' the saved values may be out of date.
        ''' </summary>
        Public Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
            info.AddValue("xmlStickyNote", xmlStickyNote)
        End Sub
#End Region

#Region "Load Events"
        ''' <summary>
        ''' A MouseUp on the parent ends any corner resize, even one released outside the resizer,
        ''' and a MouseDown on the parent deselects the note.
        ''' </summary>
        Private Sub StickyNote_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            'HIdes the StickyNote form's sizers.
            m_IsResizing = False
            If TypeOf m_Parent Is System.Windows.Forms.Form Then
                AddHandler CType(m_Parent, System.Windows.Forms.Form).MouseUp, AddressOf Me.BottomRightResizer_MouseUp
                AddHandler CType(m_Parent, System.Windows.Forms.Form).MouseDown, AddressOf Me.Container_MouseDown
            ElseIf TypeOf m_Parent Is Panel Then
                AddHandler CType(m_Parent, Panel).MouseUp, AddressOf Me.BottomRightResizer_MouseUp
                AddHandler CType(m_Parent, Panel).MouseDown, AddressOf Me.Container_MouseDown
            Else
                ' Neither a Form nor a Panel: a cast to ContainerControl is tried, and if that
                ' fails the handlers are not attached and the note gets no parent-driven
                ' deselection.
                Try
                    AddHandler CType(m_Parent, System.Windows.Forms.ContainerControl).MouseUp, AddressOf Me.BottomRightResizer_MouseUp
                    AddHandler CType(m_Parent, System.Windows.Forms.ContainerControl).MouseDown, AddressOf Me.Container_MouseDown
                Catch ex As Exception
                    'do nothing - we don't know what to do
                End Try
            End If
            ' Every note starts unselected, with thin border strips and hidden corner resizers.
            Me.ShowSizers(False)

            Me.NotePad.Multiline = True
            If Not m_AllowInPlaceEditing Then
                HideCaret(Me.NotePad.Handle)
            Else
                ShowCaret(NotePad.Handle)
            End If
        End Sub

        ''' <summary>
        ''' Does the same wiring as the Load handler and also inserts the note into the container's
        ''' Controls, using the same Form, Panel, then ContainerControl order.
        ''' </summary>
        Public Sub AddToParent(ByVal ParentContainer As Object)
            m_Parent = ParentContainer
            If TypeOf m_Parent Is System.Windows.Forms.Form Then
                AddHandler CType(m_Parent, System.Windows.Forms.Form).MouseUp, AddressOf Me.BottomRightResizer_MouseUp
                AddHandler CType(m_Parent, System.Windows.Forms.Form).MouseDown, AddressOf Me.Container_MouseDown
                CType(m_Parent, System.Windows.Forms.Form).Controls.Add(Me)
            ElseIf TypeOf m_Parent Is Panel Then
                AddHandler CType(m_Parent, Panel).MouseUp, AddressOf Me.BottomRightResizer_MouseUp
                AddHandler CType(m_Parent, Panel).MouseDown, AddressOf Me.Container_MouseDown
                CType(m_Parent, Panel).Controls.Add(Me)
            Else
                Try
                    AddHandler CType(m_Parent, System.Windows.Forms.ContainerControl).MouseUp, AddressOf Me.BottomRightResizer_MouseUp
                    AddHandler CType(m_Parent, System.Windows.Forms.ContainerControl).MouseDown, AddressOf Me.Container_MouseDown
                    CType(m_Parent, System.Windows.Forms.ContainerControl).Controls.Add(Me)
                Catch ex As Exception
                    'do nothing - we don't know what to do
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Copies the live control into xmlStickyNote so it can be saved; it reads NotePad and its
        ''' Font, so the child controls must exist.
        ''' </summary>
        Public Sub SyncronizeSerializedMembers()
            Dim sSearch As String = vbNewLine
            Dim sReplace As String = "<NL>"

            xmlStickyNote.m_Alias = m_Alias
            xmlStickyNote.m_HeaderText = Me.m_HeaderText
            xmlStickyNote.m_Skin = Me.m_SkinType
            xmlStickyNote.m_WrapText = Me.NotePad.WordWrap
            xmlStickyNote.m_FontSize = Me.NotePad.Font.Size
            ' Line breaks are stored as the token <NL>, so "a" followed by CRLF and then "b" is
            ' saved as "a<NL>b"; InitializeSerializedMembers reverses this.
            xmlStickyNote.m_StickyNoteText = Me.NotePad.Text.Replace(sSearch, sReplace)
            xmlStickyNote.m_Height = Me.Height
            xmlStickyNote.m_Width = Me.Width
            xmlStickyNote.m_BubbleHelpText = Me.m_HeaderToolTip
            ' Tag is converted to a String for storage, so on reload the note's Tag is that string
            ' and not the original object.
            xmlStickyNote.m_Tag = CType(Me.Tag, String)
            xmlStickyNote.X = Me.Location.X
            xmlStickyNote.Y = Me.Location.Y
        End Sub

        ''' <summary>
        ''' Reverse of SyncronizeSerializedMembers: xmlStickyNote and its m_StickyNoteText must both
        ''' be set, since the text's Replace is called on them directly.
        ''' </summary>
        Public Sub InitializeSerializedMembers()

            Dim sSearch As String = vbNewLine
            Dim sReplace As String = "<NL>"
            Dim newFont As Font
            Dim newLocation As Point

            Me.m_Alias = xmlStickyNote.m_Alias
            Me.m_HeaderText = xmlStickyNote.m_HeaderText
            Me.m_SkinType = xmlStickyNote.m_Skin
            Me.NotePad.WordWrap = xmlStickyNote.m_WrapText

            ' Only the size is restored; the family is kept from the current font and the style is
            ' always Regular, so bold or italic is not preserved.
            newFont = New Font(Me.NotePad.Font.FontFamily, xmlStickyNote.m_FontSize, FontStyle.Regular)
            Me.NotePad.Font = newFont

            Me.NotePad.Text = xmlStickyNote.m_StickyNoteText.Replace(sReplace, sSearch)
            Me.Height = xmlStickyNote.m_Height
            Me.Width = xmlStickyNote.m_Width

            ' The tooltip text is restored only when the ToolTip exists, which matches the rule in
            ' the HeaderToolTip setter.
            If Not tt Is Nothing Then
                tt.RemoveAll()
                tt.SetToolTip(Me.Header, xmlStickyNote.m_BubbleHelpText)
                m_HeaderToolTip = xmlStickyNote.m_BubbleHelpText
            End If

            Me.Tag = xmlStickyNote.m_Tag

            newLocation = New Point()
            newLocation.X = xmlStickyNote.X
            newLocation.Y = xmlStickyNote.Y
            Me.Location = newLocation

            ' The skin was assigned straight to the field above, so the text box colours have to
            ' be reapplied here.
            Me.SetNotePadBackgroundColor()
            If Not Me.m_AllowInPlaceEditing Then
                HideCaret(NotePad.Handle)
            Else
                ShowCaret(NotePad.Handle)
            End If
        End Sub

        ''' <summary>
        ''' Toggles only the flag that blocks the edit and close buttons; nothing else changes.
        ''' </summary>
        Public Sub EditMode(ByVal IsInEditMode As Boolean)
            Me.m_EditMode = IsInEditMode
        End Sub
#End Region

#Region "Properties"
        <System.ComponentModel.Browsable(False), System.Xml.Serialization.XmlIgnore()> _
        Public Property [Alias]() As String
            Get
                Return m_Alias
            End Get
            Set(ByVal Value As String)
                m_Alias = Value
            End Set
        End Property

        ''' <summary>
        ''' The setter applies the new focus rule at once instead of waiting for the next focus
        ''' change.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore(), System.ComponentModel.Browsable(False)> _
        Public Property AllowInPlaceEditing() As Boolean
            Get
                Return m_AllowInPlaceEditing
            End Get
            Set(ByVal Value As Boolean)
                m_AllowInPlaceEditing = Value

                If Not m_AllowInPlaceEditing Then
                    HideCaret(Me.NotePad.Handle)
                Else
                    ShowCaret(Me.NotePad.Handle)
                End If
            End Set
        End Property

        ''' <summary>
        ''' Reads and writes the text box's setting directly with no copy kept, so it always matches
        ''' NotePad.
        ''' </summary>
        <System.ComponentModel.Browsable(False), System.Xml.Serialization.XmlIgnore()> _
        Public Property WordWrap() As Boolean
            Get
                Return NotePad.WordWrap
            End Get
            Set(ByVal Value As Boolean)
                NotePad.WordWrap = Value
            End Set
        End Property

        ''' <summary>
        ''' Each set builds a new Regular font of the current family, so any font style is dropped;
        ''' as with any Font, a size of zero or less is rejected with an exception.
        ''' </summary>
        <System.ComponentModel.Browsable(False), System.Xml.Serialization.XmlIgnore()> _
        Public Property FontSize() As Single
            Get
                Return NotePad.Font.Size
            End Get
            Set(ByVal Value As Single)
                Dim newFont As Font

                newFont = New Font(Me.NotePad.Font.FontFamily, Value, FontStyle.Regular)
                NotePad.Font = newFont
            End Set
        End Property

        ''' <summary>
        ''' Changing the skin repaints both header parts and recolours the text box right away; the
        ''' border strips do not depend on the skin.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore(), System.ComponentModel.Browsable(False)> _
        Public Property SkinType() As StickyNote.SkinTypes
            Get
                Return m_SkinType
            End Get
            Set(ByVal Value As SkinTypes)
                m_SkinType = Value
                Me.Header.Invalidate()
                Me.RightHeader.Invalidate()
                SetNotePadBackgroundColor()
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnore(), System.ComponentModel.Browsable(False)> _
        Public Property HeaderText() As String
            Get
                Return m_HeaderText
            End Get
            Set(ByVal Value As String)
                m_HeaderText = Value
            End Set
        End Property

        ''' <summary>
        ''' The value is stored only when the ToolTip exists. RemoveAll clears every tip on this
        ''' ToolTip component, and Header is the only control ever given one.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore(), System.ComponentModel.Browsable(False)> _
        Public Property HeaderToolTip() As String
            Get
                Return m_HeaderToolTip
            End Get
            Set(ByVal Value As String)
                If Not tt Is Nothing Then
                    tt.RemoveAll()
                    tt.SetToolTip(Me.Header, Value)
                    m_HeaderToolTip = Value
                End If
            End Set
        End Property

        ''' <summary>
        ''' The setter leaves the field to ShowSizers, which sets m_IsSelected and raises
        ''' StickyNoteSelected when the value is True.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore(), System.ComponentModel.Browsable(False)> _
        Public Property IsSelected() As Boolean
            Get
                Return m_IsSelected
            End Get
            Set(ByVal Value As Boolean)
                ShowSizers(Value)

                If Not Value Then
                    If Not m_AllowInPlaceEditing Then
                        HideCaret(Me.NotePad.Handle)
                    Else
                        ShowCaret(Me.NotePad.Handle)
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Points the control's Text at the text box, so reading or setting Text on the note works
        ''' on its visible contents.
        ''' </summary>
        <System.ComponentModel.Browsable(False), System.Xml.Serialization.XmlIgnore()> _
        Public Overrides Property Text() As String
            Get
                Return NotePad.Text
            End Get
            Set(ByVal Value As String)
                NotePad.Text = Value
            End Set
        End Property

        ''' <summary>
        ''' Only repaints: the date is added while the header is painted, never stored in
        ''' m_HeaderText.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore(), System.ComponentModel.Browsable(False)> _
        Public Property ShowHeaderDate() As Boolean
            Get
                Return m_ShowHeaderDate
            End Get
            Set(ByVal Value As Boolean)
                m_ShowHeaderDate = Value
                InvalidateComponents()
            End Set
        End Property
#End Region

#Region "Handlers"
        ''' <summary>
        ''' Header_MouseDown has already called ShowSizers(True) by the time Click fires, so a
        ''' header click raises StickyNoteSelected from both handlers.
        ''' </summary>
        Private Sub Header_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Header.Click
            ShowSizers(True)
        End Sub

        ''' <summary>
        ''' Only character keys pass through KeyPress, and marking them handled stops them reaching
        ''' the text when in-place editing is off.
        ''' </summary>
        Private Sub NotePad_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NotePad.KeyPress
            If Not m_AllowInPlaceEditing Then
                e.Handled = True
            End If
        End Sub

        Private Sub NotePad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotePad.Click
            ShowSizers(True)
        End Sub
        Private Sub NotePad_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotePad.LostFocus
            ' LostFocus can arrive while the control is being torn down, which is when NotePad may
            ' already be Nothing.
            If Me.NotePad Is Nothing Then Exit Sub
            If Not m_AllowInPlaceEditing Then
                HideCaret(Me.NotePad.Handle)
            Else
                ShowCaret(Me.NotePad.Handle)
            End If
        End Sub

        ''' <summary>
        ''' Also attached to the parent container's MouseDown, so a press anywhere outside the
        ''' note's child controls deselects it.
        ''' </summary>
        Private Sub Container_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown
            ShowSizers(False)
        End Sub
#End Region

#Region "Paint Functions"
        ''' <summary>
        ''' Selection is shown by making the four border strips 6 pixels thick instead of 2 and
        ''' showing the four corner resizers; m_IsSelected is kept in step here.
        ''' </summary>
        Public Sub ShowSizers(ByVal bShow As Boolean)
            If bShow Then
                TopSizer.Height = 6
                LeftSizer.Width = 6
                RightSizer.Width = 6
                BottomSizer.Height = 6
                Me.TopRightResizer.Visible = True
                Me.TopLeftResizer.Visible = True
                Me.BottomRightResizer.Visible = True
                Me.BottomLeftResizer.Visible = True

                TopSizer.Invalidate()
                LeftSizer.Invalidate()
                RightSizer.Invalidate()
                BottomSizer.Invalidate()
                m_IsSelected = True
                RaiseEvent StickyNoteSelected(Me.Tag)
            Else
                TopSizer.Height = 2
                LeftSizer.Width = 2
                RightSizer.Width = 2
                BottomSizer.Height = 2
                Me.TopRightResizer.Visible = False
                Me.TopLeftResizer.Visible = False
                Me.BottomRightResizer.Visible = False
                Me.BottomLeftResizer.Visible = False

                TopSizer.Invalidate()
                LeftSizer.Invalidate()
                RightSizer.Invalidate()
                BottomSizer.Invalidate()
                m_IsSelected = False

                ' Deselecting applies the in-place editing focus rule, so a read-only note also
                ' gives up the focus here.
                If Not m_AllowInPlaceEditing Then
                    HideCaret(Me.NotePad.Handle)
                Else
                    ShowCaret(Me.NotePad.Handle)
                End If
            End If

            ' Both header parts are repainted in either case.
            Me.Header.Invalidate()
            Me.RightHeader.Invalidate()
        End Sub

        ''' <summary>
        ''' Repaints the border strips and header parts without changing selection or size; used
        ''' after resizing and when the header date setting changes.
        ''' </summary>
        Private Sub InvalidateComponents()

            TopSizer.Invalidate()
            LeftSizer.Invalidate()
            RightSizer.Invalidate()
            BottomSizer.Invalidate()
            Me.Header.Invalidate()
            Me.RightHeader.Invalidate()

        End Sub

        ''' <summary>
        ''' Fills the w by h rectangle with a gradient in the given direction; mode is Vertical for
        ''' the header and the top and bottom strips, and Horizontal for the side strips.
        ''' </summary>
        Private Sub SkinPainter(ByRef e As Graphics, ByVal w As Integer, ByVal h As Integer, ByVal mode As Drawing2D.LinearGradientMode, ByVal Type As ControlType)
            Dim g As Graphics = e
            Dim gb As Drawing2D.LinearGradientBrush
            Dim Brush As Brush
            Dim tr As New Rectangle(0, 0, w, h)
            Brush = New System.Drawing.SolidBrush(Color.Black)

            ' Border strips use system colours and a raised outer edge whatever skin is chosen.
            If Type = ControlType.Border Then
                gb = New Drawing2D.LinearGradientBrush(tr, SystemColors.Control, SystemColors.ControlLightLight, mode)
                g.FillRectangle(gb, tr)
                ControlPaint.DrawBorder3D(g, tr, Border3DStyle.RaisedOuter)
            Else
                ' Skins without a case here paint nothing, leaving whatever was already on the
                ' surface.
                Select Case m_SkinType
                    Case SkinTypes.StickyNote
                        ' In the StickyNote skin only the XButton gets a 3D edge; the header is a
                        ' flat gradient.
                        If Type = ControlType.XButton Then
                            gb = New Drawing2D.LinearGradientBrush(tr, Color.White, DefaultColor, mode)
                            g.FillRectangle(gb, tr)
                            ControlPaint.DrawBorder3D(g, tr, Border3DStyle.RaisedInner)
                        Else
                            gb = New Drawing2D.LinearGradientBrush(tr, Color.White, DefaultColor, mode)
                            g.FillRectangle(gb, tr)
                        End If
                    Case SkinTypes.WinXP
                        gb = New Drawing2D.LinearGradientBrush(tr, Color.White, Color.FromArgb(165, 163, 189), mode)
                        g.FillRectangle(gb, tr)
                    Case SkinTypes.Caramel
                        gb = New Drawing2D.LinearGradientBrush(tr, Color.FromArgb(244, 242, 235), Color.FromArgb(233, 225, 208), mode)
                        g.FillRectangle(gb, tr)
                        ControlPaint.DrawBorder3D(g, tr, Border3DStyle.RaisedInner)
                    Case SkinTypes.Asphalt
                        gb = New Drawing2D.LinearGradientBrush(tr, Color.FromArgb(252, 252, 252), Color.FromArgb(220, 220, 220), mode)
                        g.FillRectangle(gb, tr)
                        ControlPaint.DrawBorder3D(g, tr, Border3DStyle.RaisedInner)
                    Case SkinTypes.Sky
                        gb = New Drawing2D.LinearGradientBrush(tr, Color.FromArgb(234, 252, 255), Color.FromArgb(153, 212, 248), mode)
                        g.FillRectangle(gb, tr)
                        ControlPaint.DrawBorder3D(g, tr, Border3DStyle.RaisedInner)
                    Case SkinTypes.RedAlert
                        gb = New Drawing2D.LinearGradientBrush(tr, Color.LightGray, Color.Red, mode)
                        g.FillRectangle(gb, tr)
                End Select
            End If

        End Sub
#End Region

#Region "Form Changes"

        ''' <summary>
        ''' Gives the text box the colours of the current skin, usually matching the light end of
        ''' the header gradient, so the note looks like one surface. A skin with no case here leaves
        ''' the current colours.
        ''' </summary>
        Private Sub SetNotePadBackgroundColor()

            Select Case m_SkinType
                Case SkinTypes.StickyNote
                    NotePad.ForeColor = Color.Black
                    NotePad.BackColor = DefaultColor
                    NotePad.BorderStyle = BorderStyle.None
                    HeaderBase.BorderStyle = System.Windows.Forms.BorderStyle.None
                Case SkinTypes.WinXP
                    NotePad.ForeColor = Color.Black
                    NotePad.BackColor = Color.White
                    NotePad.BorderStyle = BorderStyle.None
                    HeaderBase.BorderStyle = System.Windows.Forms.BorderStyle.None
                Case SkinTypes.Caramel
                    NotePad.ForeColor = Color.Black
                    NotePad.BackColor = Color.FromArgb(244, 242, 235)
                    NotePad.BorderStyle = BorderStyle.None
                    HeaderBase.BorderStyle = System.Windows.Forms.BorderStyle.None
                Case SkinTypes.Asphalt
                    NotePad.ForeColor = Color.Black
                    NotePad.BackColor = Color.FromArgb(248, 248, 248)
                    NotePad.BorderStyle = BorderStyle.None
                    HeaderBase.BorderStyle = System.Windows.Forms.BorderStyle.None
                Case SkinTypes.Sky
                    NotePad.ForeColor = Color.Black
                    NotePad.BackColor = Color.FromArgb(234, 252, 255)
                    NotePad.BorderStyle = BorderStyle.None
                    HeaderBase.BorderStyle = System.Windows.Forms.BorderStyle.None
                ' The only skin with white text, needed for it to show on the red background.
                Case SkinTypes.RedAlert
                    NotePad.ForeColor = Color.White
                    NotePad.BackColor = Color.Red
                    NotePad.BorderStyle = BorderStyle.None
                    HeaderBase.BorderStyle = System.Windows.Forms.BorderStyle.None
            End Select

        End Sub

#End Region

#Region "Paint Handlers"
        ''' <summary>
        ''' Each strip paints at its current width and height, which ShowSizers switches between 2
        ''' and 6 pixels.
        ''' </summary>
        Private Sub TopSizer_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TopSizer.Paint
            Me.SkinPainter(e.Graphics, TopSizer.Width, TopSizer.Height, Drawing2D.LinearGradientMode.Vertical, ControlType.Border)
        End Sub

        Private Sub LeftSizer_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles LeftSizer.Paint
            Me.SkinPainter(e.Graphics, LeftSizer.Width, LeftSizer.Height, Drawing2D.LinearGradientMode.Horizontal, ControlType.Border)
        End Sub

        Private Sub RightSizer_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles RightSizer.Paint
            Me.SkinPainter(e.Graphics, RightSizer.Width, RightSizer.Height, Drawing2D.LinearGradientMode.Horizontal, ControlType.Border)
        End Sub

        Private Sub BottomSizer_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles BottomSizer.Paint
            Me.SkinPainter(e.Graphics, BottomSizer.Width, BottomSizer.Height, Drawing2D.LinearGradientMode.Vertical, ControlType.Border)
        End Sub

        ''' <summary>
        ''' Draws the skin gradient first and then the header text on top of it, in an underlined
        ''' copy of the Header's font.
        ''' </summary>
        Private Sub Header_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Header.Paint

            Dim outStr As String

            SkinPainter(e.Graphics, Header.Width, Header.Height, Drawing2D.LinearGradientMode.Vertical, ControlType.Header)

            Dim font As Font = New Font(Me.Header.Font, FontStyle.Underline)
            Dim newBrush As Brush = Nothing
            Dim form As Graphics = e.Graphics

            ' Text colour follows the skin so it stays readable on each header gradient.
            Select Case m_SkinType
                Case SkinTypes.StickyNote
                    newBrush = New System.Drawing.SolidBrush(Color.Black)
                Case SkinTypes.WinXP
                    newBrush = New System.Drawing.SolidBrush(Color.Black)
                Case SkinTypes.Caramel
                    newBrush = New System.Drawing.SolidBrush(Color.Black)
                Case SkinTypes.Asphalt
                    newBrush = New System.Drawing.SolidBrush(Color.SteelBlue)
                Case SkinTypes.Sky
                    newBrush = New System.Drawing.SolidBrush(Color.Navy)
                Case SkinTypes.RedAlert
                    newBrush = New System.Drawing.SolidBrush(Color.White)
                Case Else
                    newBrush = New System.Drawing.SolidBrush(Color.Black)
            End Select

            ' With the date on, the header "Orders" is drawn as "Orders - [" followed by today's
            ' short date and "]", formatted for the current culture.
            If m_ShowHeaderDate Then
                outStr = Me.m_HeaderText & " - [" & Now.ToShortDateString & "]"
            Else
                outStr = Me.m_HeaderText
            End If
            ' Drawn 2 pixels in from the top-left corner, with no clipping or ellipsis, so long
            ' text runs past the header's edge.
            form.DrawString(outStr, font, newBrush, 2, 2)

        End Sub
#End Region

#Region "Resize Handlers"

        ''' <summary>
        ''' Moves made by any means, including drags and setting Location, are reported to
        ''' listeners.
        ''' </summary>
        Private Sub StickyNote_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
            RaiseEvent RepaintObjects()
        End Sub
        ''' <summary>
        ''' Only a left-button press on a border strip is passed on, together with the note and the
        ''' pressed strip.
        ''' </summary>
        Private Sub TopSizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TopSizer.MouseDown
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ControlDrag.Start(Me, sender, e)
            End If
        End Sub
        Private Sub LeftSizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles LeftSizer.MouseDown
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                ControlDrag.Start(Me, sender, e)
            End If
        End Sub
        Private Sub RightSizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RightSizer.MouseDown
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ControlDrag.Start(Me, sender, e)
            End If
        End Sub
        Private Sub BottomSizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BottomSizer.MouseDown
            If e.Button = System.Windows.Forms.MouseButtons.Left Then
                ControlDrag.Start(Me, sender, e)
            End If
        End Sub

        ''' <summary>
        ''' Selects the note on any button, but only a left-button press is passed on to
        ''' ControlDrag.Start.
        ''' </summary>
        Private Sub Header_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Header.MouseDown
            ShowSizers(True)
            If e.Button = Windows.Forms.MouseButtons.Left Then
                ControlDrag.Start(Me, sender, e)
            End If
        End Sub

        'Resizing
        Private Sub TopLeftResizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TopLeftResizer.MouseDown
            ' e.X and e.Y are relative to the resizer, so they are the offset of the press within
            ' the grip.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                m_IsResizing = True
                m_PreviousX = e.X
                m_PreviousY = e.Y
            End If
        End Sub
        ''' <summary>
        ''' Dragging the top-left grip moves the top and left edges and keeps the bottom-right
        ''' corner in place. For example, with height 100 and a press at Y 3, moving the mouse to Y
        ''' -7 gives 100 - (-7) + 3 = 110 and moves Top by -10.
        ''' </summary>
        Private Sub TopLeftResizer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TopLeftResizer.MouseMove
            ' Both limits are checked before m_IsResizing, so a move that would shrink the note to
            ' 40 pixels or less is ignored even while a drag is under way.
            If Me.Height - e.Y + m_PreviousY <= MIN_WINDOW_SIZE Then
                Exit Sub
            End If
            If Me.Width - e.X + m_PreviousX <= MIN_WINDOW_SIZE Then
                Exit Sub
            End If

            If m_IsResizing Then
                Me.Height = Me.Height - e.Y + m_PreviousY
                ' The width and left edge are updated only when the new height has been accepted
                ' above the limit.
                If Me.Height > MIN_WINDOW_SIZE Then
                    Me.Top = Me.Top + e.Y - m_PreviousY
                    Me.Width = Me.Width - e.X + m_PreviousX
                End If
                If Me.Width > MIN_WINDOW_SIZE Then
                    Me.Left = Me.Left + e.X - m_PreviousX
                End If
                Me.InvalidateComponents()
                RaiseEvent RepaintObjects()
            End If
        End Sub

        Private Sub TopLeftResizer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TopLeftResizer.MouseUp
            m_IsResizing = False
            Me.InvalidateComponents()
            RaiseEvent RepaintObjects()
        End Sub

        Private Sub TopRightResizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TopRightResizer.MouseDown
            If e.Button = Windows.Forms.MouseButtons.Left Then
                m_IsResizing = True
                m_PreviousX = e.X
                m_PreviousY = e.Y
            End If
        End Sub

        ''' <summary>
        ''' The top edge follows the mouse and the right edge stretches: moving 10 pixels right from
        ''' a press at X 3 (e.X 13) adds 13 - 3 = 10 to the width, while Left stays where it was.
        ''' </summary>
        Private Sub TopRightResizer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TopRightResizer.MouseMove
            If Me.Height - e.Y + m_PreviousY <= MIN_WINDOW_SIZE Then
                Exit Sub
            End If
            If Me.Width + e.X - m_PreviousX <= MIN_WINDOW_SIZE Then
                Exit Sub
            End If
            If m_IsResizing Then
                Me.Height = Me.Height - e.Y + m_PreviousY
                If Me.Height > MIN_WINDOW_SIZE Then
                    Me.Top = Me.Top + e.Y - m_PreviousY
                    Me.Width = Me.Width + e.X - m_PreviousX
                End If
                Me.InvalidateComponents()
                RaiseEvent RepaintObjects()
            End If
        End Sub

        Private Sub TopRightResizer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TopRightResizer.MouseUp
            m_IsResizing = False
            Me.InvalidateComponents()
            RaiseEvent RepaintObjects()
        End Sub

        Private Sub BottomLeftResizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BottomLeftResizer.MouseDown
            If e.Button = Windows.Forms.MouseButtons.Left Then
                m_IsResizing = True
                m_PreviousX = e.X
                m_PreviousY = e.Y
            End If
        End Sub
        ''' <summary>
        ''' The bottom edge stretches and the left edge follows the mouse, so the height grows by
        ''' e.Y - m_PreviousY, the width shrinks by the same amount the left edge moves right, and
        ''' the top-right corner stays put.
        ''' </summary>
        Private Sub BottomLeftResizer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BottomLeftResizer.MouseMove
            If Me.Height + e.Y - m_PreviousY <= MIN_WINDOW_SIZE Then
                Exit Sub
            End If
            If Me.Width - e.X + m_PreviousX <= MIN_WINDOW_SIZE Then
                Exit Sub
            End If
            If m_IsResizing Then
                Me.Height = Me.Height + e.Y - m_PreviousY
                Me.Width = Me.Width - e.X + m_PreviousX
                If Me.Width > MIN_WINDOW_SIZE Then
                    Me.Left = Me.Left + e.X - m_PreviousX
                End If
                Me.InvalidateComponents()
                RaiseEvent RepaintObjects()
            End If
        End Sub
        Private Sub BottomLeftResizer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BottomLeftResizer.MouseUp
            m_IsResizing = False
            Me.InvalidateComponents()
            RaiseEvent RepaintObjects()
        End Sub

        Private Sub BottomRightResizer_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BottomRightResizer.MouseDown
            If e.Button = Windows.Forms.MouseButtons.Left Then
                m_IsResizing = True
                m_PreviousX = e.X
                m_PreviousY = e.Y
            End If
        End Sub

        ''' <summary>
        ''' Neither the top nor the left edge moves. With height 100 and a press at Y 4, moving the
        ''' mouse to Y 14 gives 100 + 14 - 4 = 110; a result of 40 pixels or less is ignored.
        ''' </summary>
        Private Sub BottomRightResizer_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BottomRightResizer.MouseMove
            If Me.Height + e.Y - m_PreviousY <= MIN_WINDOW_SIZE Then
                Exit Sub
            End If
            If Me.Width + e.X - m_PreviousX <= MIN_WINDOW_SIZE Then
                Exit Sub
            End If
            If m_IsResizing Then
                Me.Height = Me.Height + e.Y - m_PreviousY
                Me.Width = Me.Width + e.X - m_PreviousX
                Me.InvalidateComponents()
                RaiseEvent RepaintObjects()
            End If
        End Sub

        ''' <summary>
        ''' Also attached to the parent's MouseUp, so letting go anywhere over the container ends
        ''' the resize and repaints.
        ''' </summary>
        Private Sub BottomRightResizer_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BottomRightResizer.MouseUp
            m_IsResizing = False
            Me.InvalidateComponents()
            RaiseEvent RepaintObjects()
        End Sub

#End Region

#Region "Click Handlers"
        ''' <summary>
        ''' Opens a modal editor filled with the current values. The note changes only if the
        ''' dialog's Status is True, and the new values go through the properties so that the skin
        ''' repaint and tooltip registration happen.
        ''' </summary>
        Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
            If Me.m_EditMode Then
                Exit Sub
            End If

            ' The header text goes in from the field, so the date suffix shown when ShowHeaderDate
            ' is on is never edited.
            Dim DisplayDlg As New StickyNoteEditor(Me.m_HeaderText, Me.m_SkinType, Me.NotePad.WordWrap, Me.NotePad.Font.Size, Me.NotePad.Text, Me.Height, Me.Width, Me.HeaderToolTip)
            DisplayDlg.ShowDialog()

            If DisplayDlg.Status Then
                Me.HeaderText = DisplayDlg.HeaderText
                Me.SkinType = DisplayDlg.Skin
                Me.WordWrap = DisplayDlg.WrapText
                Me.Text = DisplayDlg.StickyNoteText
                Me.FontSize = DisplayDlg.FontSize
                Me.Height = DisplayDlg.StickyNoteHeight
                Me.Width = DisplayDlg.StickyNoteWidth
                Me.HeaderToolTip = DisplayDlg.BubbleHelpText
            End If
        End Sub
        ''' <summary>
        ''' After the user confirms, the note removes itself from its container using the same type
        ''' checks as AddToParent.
        ''' </summary>
        Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click

            If Me.m_EditMode Then
                Exit Sub
            End If

            If MsgBox("Remove this sticky note?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Remove") = MsgBoxResult.No Then
                Exit Sub
            End If

            ' Any exception from the removal is swallowed, and Finally raises StickyNoteClosed
            ' with the alias whether removal worked or not.
            Try
                If TypeOf m_Parent Is System.Windows.Forms.Form Then
                    CType(m_Parent, System.Windows.Forms.Form).Controls.Remove(Me)
                ElseIf TypeOf m_Parent Is Panel Then
                    CType(m_Parent, Panel).Controls.Remove(Me)
                Else
                    Try
                        CType(m_Parent, System.Windows.Forms.ContainerControl).Controls.Remove(Me)
                    Catch ex As Exception
                        'do nothing - we don't know what to do
                    End Try

                End If
            Catch ex As Exception

            Finally
                RaiseEvent StickyNoteClosed(Me.m_Alias)
            End Try

        End Sub
#End Region

        Private Declare Function ReleaseCapture Lib "user32" () As Long
        Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

        ''' <summary>
        ''' The caret calls in Windows Forms terms (user32 is not to be had): a text box shows its caret
        ''' while it has the focus, so the caret is hidden by moving the focus from the box to the note.
        ''' </summary>
        Public Shared Function HideCaret(ByVal hwnd As IntPtr) As Integer
            ' FromHandle returns Nothing for a handle that does not belong to a Windows Forms
            ' control, and then 0 is returned with no change in focus.
            Dim box As Control = Control.FromHandle(hwnd)
            If box Is Nothing OrElse Not box.Focused Then Return 0
            ' Giving the focus to the parent takes it away from the text box, and the result 1
            ' reports that the focus was moved.
            box.Parent.Focus()
            Return 1
        End Function
        ''' <summary>
        ''' Changes nothing: it returns 1 when the handle's control exists and has the focus, and 0
        ''' otherwise.
        ''' </summary>
        Public Shared Function ShowCaret(ByVal hwnd As IntPtr) As Integer
            Dim box As Control = Control.FromHandle(hwnd)
            Return If(box IsNot Nothing AndAlso box.Focused, 1, 0)
        End Function

    End Class
End Namespace
