' Stand-in for the ScrewTurn drop-down panel (no registry serves it): a panel with a header band that
' folds the panel to the header height and unfolds it again (SwitchStatus, or a click on the header).
' Only the members the callers use; the look-and-feel settings are kept but not drawn.
Imports System.Drawing
Imports System.Windows.Forms

Public Enum AnimationSpeed
    Slow
    Medium
    Fast
    Faster
    VeryFast
End Enum

Public Enum HotTrackStyle
    None
    Disabled
    Ribbon
End Enum

Public Class DropDownPanel
    Inherits Panel

    Private m_Expanded As Boolean = True
    Private m_ExpandedHeight As Integer
    Private m_HeaderHeight As Integer = 20
    Private m_HeaderText As String = ""
    Private m_HeaderFont As Font
    Private m_HeaderIconNormal As Bitmap
    Private m_HeaderIconOver As Bitmap
    Private m_MouseOver As Boolean

    Public Property AutoCollapseDelay As Integer = -1
    Public Property EnableHeaderMenu As Boolean
    Public Property ExpandAnimationSpeed As AnimationSpeed = AnimationSpeed.Medium
    Public Property HomeLocation As Point
    Public Property HotTrackStyle As HotTrackStyle = HotTrackStyle.None
    Public Property ManageControls As Boolean
    Public Property Moveable As Boolean
    Public Property RoundedCorners As Boolean

    Public Sub New()
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
    End Sub

    Public Property Expanded() As Boolean
        Get
            Return m_Expanded
        End Get
        Set(ByVal value As Boolean)
            If value <> m_Expanded Then SwitchStatus()
        End Set
    End Property

    ''' <summary>Folds an unfolded panel to its header, or unfolds a folded one to its former height.</summary>
    Public Sub SwitchStatus()
        If m_Expanded Then
            m_ExpandedHeight = Me.Height
            m_Expanded = False
            Me.Height = m_HeaderHeight
        Else
            m_Expanded = True
            If m_ExpandedHeight > m_HeaderHeight Then Me.Height = m_ExpandedHeight
        End If
        Invalidate()
    End Sub

    Public Property HeaderHeight() As Integer
        Get
            Return m_HeaderHeight
        End Get
        Set(ByVal value As Integer)
            m_HeaderHeight = value
            Me.Padding = New Padding(0, value, 0, 0)
            Invalidate()
        End Set
    End Property

    Public Property HeaderText() As String
        Get
            Return m_HeaderText
        End Get
        Set(ByVal value As String)
            m_HeaderText = value
            Invalidate()
        End Set
    End Property

    Public Property HeaderFont() As Font
        Get
            Return If(m_HeaderFont, Me.Font)
        End Get
        Set(ByVal value As Font)
            m_HeaderFont = value
            Invalidate()
        End Set
    End Property

    Public Property HeaderIconNormal() As Bitmap
        Get
            Return m_HeaderIconNormal
        End Get
        Set(ByVal value As Bitmap)
            m_HeaderIconNormal = value
            Invalidate()
        End Set
    End Property

    Public Property HeaderIconOver() As Bitmap
        Get
            Return m_HeaderIconOver
        End Get
        Set(ByVal value As Bitmap)
            m_HeaderIconOver = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim header As New Rectangle(0, 0, Me.Width - 1, m_HeaderHeight - 1)
        e.Graphics.FillRectangle(SystemBrushes.ControlLight, header)
        e.Graphics.DrawRectangle(SystemPens.ControlDark, header)
        Dim icon As Bitmap = If(m_MouseOver AndAlso m_HeaderIconOver IsNot Nothing, m_HeaderIconOver, m_HeaderIconNormal)
        Dim textLeft As Integer = 4
        If icon IsNot Nothing Then
            e.Graphics.DrawImage(icon, 2, Math.Max(0, (m_HeaderHeight - icon.Height) \ 2), icon.Width, icon.Height)
            textLeft += icon.Width + 2
        End If
        TextRenderer.DrawText(e.Graphics, m_HeaderText, HeaderFont, New Rectangle(textLeft, 0, Math.Max(0, Me.Width - textLeft), m_HeaderHeight), Me.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
    End Sub

    Protected Overrides Sub OnMouseClick(ByVal e As MouseEventArgs)
        MyBase.OnMouseClick(e)
        If e.Y < m_HeaderHeight Then SwitchStatus()
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        MyBase.OnMouseEnter(e)
        m_MouseOver = True
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        MyBase.OnMouseLeave(e)
        m_MouseOver = False
        Invalidate()
    End Sub
End Class
