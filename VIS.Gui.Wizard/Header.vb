Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' The band above a wizard: a bold title, a description under it and an image on the right.
''' </summary>
Public Class Header
    Inherits Panel

    Private m_Title As String = ""
    Private m_Description As String = ""
    Private m_Image As Image

    Public Sub New()
        Me.SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        Me.BackColor = SystemColors.Window
    End Sub

    Public Property Title() As String
        Get
            Return m_Title
        End Get
        Set(ByVal value As String)
            m_Title = value
            Invalidate()
        End Set
    End Property

    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal value As String)
            m_Description = value
            Invalidate()
        End Set
    End Property

    Public Property Image() As Image
        Get
            Return m_Image
        End Get
        Set(ByVal value As Image)
            m_Image = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Dim textRight As Integer = Me.Width - 8
        If m_Image IsNot Nothing Then
            Dim top As Integer = Math.Max(0, (Me.Height - m_Image.Height) \ 2)
            e.Graphics.DrawImage(m_Image, Me.Width - m_Image.Width - 8, top, m_Image.Width, m_Image.Height)
            textRight -= m_Image.Width + 8
        End If
        Using titleFont As New Font(Me.Font, FontStyle.Bold)
            TextRenderer.DrawText(e.Graphics, m_Title, titleFont, New Rectangle(8, 6, Math.Max(0, textRight - 8), titleFont.Height + 2), Me.ForeColor, TextFormatFlags.EndEllipsis)
            TextRenderer.DrawText(e.Graphics, m_Description, Me.Font, New Rectangle(20, 10 + titleFont.Height, Math.Max(0, textRight - 20), Math.Max(0, Me.Height - titleFont.Height - 12)), Me.ForeColor, TextFormatFlags.WordBreak)
        End Using
        e.Graphics.DrawLine(SystemPens.ControlDark, 0, Me.Height - 1, Me.Width, Me.Height - 1)
    End Sub

End Class
