Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

''' <summary>
''' A busy indicator: NumberSpoke spokes between InnerCircleRadius and OuterCircleRadius, drawn in Color with the
''' leading spoke darkest, turning one spoke every RotationSpeed milliseconds while Active.
''' </summary>
Public Class LoadingCircle
    Inherits Control
    Private ReadOnly m_Timer As New Timer
    Private m_Active As Boolean
    Private m_Lead As Integer
    Private m_Color As Color = Color.DarkGray
    Private m_Inner As Integer = 8
    Private m_Outer As Integer = 10
    Private m_Spokes As Integer = 10
    Private m_Thickness As Integer = 4

    Public Sub New()
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
        m_Timer.Interval = 100
        AddHandler m_Timer.Tick, Sub()
                                     m_Lead = (m_Lead + 1) Mod Math.Max(m_Spokes, 1)
                                     Invalidate()
                                 End Sub
    End Sub

    Public Property Active As Boolean
        Get
            Return m_Active
        End Get
        Set(value As Boolean)
            m_Active = value
            m_Timer.Enabled = value
            Invalidate()
        End Set
    End Property

    Public Property Color As Color
        Get
            Return m_Color
        End Get
        Set(value As Color)
            m_Color = value : Invalidate()
        End Set
    End Property

    Public Property InnerCircleRadius As Integer
        Get
            Return m_Inner
        End Get
        Set(value As Integer)
            m_Inner = value : Invalidate()
        End Set
    End Property

    Public Property OuterCircleRadius As Integer
        Get
            Return m_Outer
        End Get
        Set(value As Integer)
            m_Outer = value : Invalidate()
        End Set
    End Property

    Public Property NumberSpoke As Integer
        Get
            Return m_Spokes
        End Get
        Set(value As Integer)
            m_Spokes = Math.Max(value, 1) : Invalidate()
        End Set
    End Property

    Public Property SpokeThickness As Integer
        Get
            Return m_Thickness
        End Get
        Set(value As Integer)
            m_Thickness = Math.Max(value, 1) : Invalidate()
        End Set
    End Property

    ''' <summary>Milliseconds between two steps of the turn.</summary>
    Public Property RotationSpeed As Integer
        Get
            Return m_Timer.Interval
        End Get
        Set(value As Integer)
            m_Timer.Interval = Math.Max(value, 1)
        End Set
    End Property

    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        If Not m_Active Then Return
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias
        Dim centre As New PointF(Width / 2.0F, Height / 2.0F)
        For i As Integer = 0 To m_Spokes - 1
            Dim angle As Double = 2 * Math.PI * i / m_Spokes
            Dim age As Integer = (m_Lead - i + m_Spokes) Mod m_Spokes
            Dim alpha As Integer = 255 - CInt(200.0 * age / m_Spokes)
            Using pen As New Pen(Color.FromArgb(alpha, m_Color), m_Thickness)
                pen.StartCap = LineCap.Round
                pen.EndCap = LineCap.Round
                e.Graphics.DrawLine(pen,
                    CSng(centre.X + m_Inner * Math.Cos(angle)), CSng(centre.Y + m_Inner * Math.Sin(angle)),
                    CSng(centre.X + m_Outer * Math.Cos(angle)), CSng(centre.Y + m_Outer * Math.Sin(angle)))
            End Using
        Next
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then m_Timer.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
