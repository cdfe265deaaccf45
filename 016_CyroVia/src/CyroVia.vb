' Loads a list of messages from a SOAP service and draws a skinned frame around them. LoadAsync
' starts the BackgroundWorker. Its DoWork handler calls the service with AppId and LiveOrTrial and
' stores each non-null reply item as a string in m_Lines. The completed handler then splits each
' line into fields and docks one ELDENIAMessage per valid line in pContainer. m_Lines is the only
' state the two handlers share, and the completed handler reads it only after DoWork has returned.
' Four paint handlers draw the header, bottom band and side edges from m_SkinColor. A second class
' copies part of the screen into a Bitmap and stretches bitmaps to two fixed sizes.
Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices

''' <summary>
''' User control that fetches message lines on a BackgroundWorker and adds one ELDENIAMessage per
''' line to pContainer. It draws a header, a bottom band and two side edges in SkinColor.
''' </summary>
Public Class ELDENIAMessages

    ''' <summary>
    ''' The header text over this default skin is white, because its channel sum, 0+0+139, is below
    ''' 255 (see GetAppropriateBrush).
    ''' </summary>
    Private m_SkinColor As Color = Drawing.Color.DarkBlue
    Private m_AppId As String
    Private m_LiveOrTrial As String
    ''' <summary>
    ''' Filled by bw_DoWork on the worker thread and read by bw_RunWorkerCompleted after the worker
    ''' ends. Nothing in this class removes entries, so a second LoadAsync appends the new lines
    ''' after the old ones, and the completed handler builds controls for all of them again.
    ''' </summary>
    Private m_Lines As ArrayList

    Public Sub New(ByVal AppId As String, ByVal LiveOrTrial As String)
        Me.InitializeComponent()
        m_AppId = AppId
        m_LiveOrTrial = LiveOrTrial
        m_Lines = New ArrayList
    End Sub
    ''' <summary>
    ''' With both strings empty, LoadAsync fetches nothing until AppId and LiveOrTrial are set
    ''' through the properties.
    ''' </summary>
    Public Sub New()
        Me.InitializeComponent()
        m_AppId = ""
        m_LiveOrTrial = ""
        m_Lines = New ArrayList
    End Sub
    Public Property AppId() As String
        Get
            Return m_AppId
        End Get
        Set(ByVal value As String)
            m_AppId = value
        End Set
    End Property
    Public Property LiveOrTrial() As String
        Get
            Return m_LiveOrTrial
        End Get
        Set(ByVal value As String)
            m_LiveOrTrial = value
        End Set
    End Property
    Public Property HeaderText() As String
        Get
            Return pHeader.Text
        End Get
        Set(ByVal value As String)
            ' The header panel's own Text holds the value, and Header_Paint reads it from there
            ' when it draws.
            pHeader.Text = value
            Me.pHeader.Invalidate()
        End Set
    End Property
    Public Property SkinColor() As Color
        Get
            Return m_SkinColor
        End Get
        Set(ByVal value As Color)
            ' All four painted panels read m_SkinColor, so each one must be invalidated to repaint
            ' in the new colour.
            m_SkinColor = value
            pHeader.Invalidate()
            pLeft.Invalidate()
            pRight.Invalidate()
            pBottom.Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' RunWorkerAsync throws InvalidOperationException if the worker is still busy, so call this
    ''' again only after the previous load has completed.
    ''' </summary>
    Public Sub LoadAsync()
        bw.RunWorkerAsync()
    End Sub

    Private Sub bw_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bw.DoWork
        Dim ws As CyroVia.ELDENIAMessagesWebService.ELDENIAMessageClass = Nothing
        Dim objs As Object()
        Dim s As Stopwatch
        Dim idx As Integer
        Dim line As String

        ' Both values are passed to the service. If either is empty, the worker returns without
        ' calling it, and m_Lines is left unchanged.
        If m_AppId = "" Then Return
        If m_LiveOrTrial = "" Then Return
        ' Any failure here, such as a network error, a timeout or a null reply, is caught and
        ' dropped. Lines added before the failure stay in m_Lines, and the completed handler still
        ' runs normally.
        Try
            ws = New CyroVia.ELDENIAMessagesWebService.ELDENIAMessageClass
            ' Timeout is in milliseconds, so 180000 gives the SOAP call three minutes before it
            ' fails.
            ws.Timeout = 180000
            s = New Stopwatch
            s.Start()
            objs = ws.ELDENIAMessages(m_AppId, m_LiveOrTrial)
            s.Stop()
            ' GetUpperBound(0) is the last index, so a 3-item reply runs idx from 0 to 2. Null
            ' items are skipped, and every other item is converted with CStr.
            For idx = 0 To objs.GetUpperBound(0)
                If Not objs(idx) Is Nothing Then
                    line = CStr(objs(idx))
                    m_Lines.Add(line)
                End If
            Next
        Catch ex As Exception
        Finally
            ws = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Runs after DoWork returns, in the synchronization context that called LoadAsync, which is
    ''' what makes adding child controls here valid when LoadAsync was called from the UI thread.
    ''' </summary>
    Private Sub bw_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bw.RunWorkerCompleted
        Dim line As String
        Dim arr As String()
        Dim rmc As ELDENIAMessage

        ' An exception while building rows stops the loop, and rows already added to pContainer
        ' remain.
        Try
            For Each line In m_Lines
                ' A line needs at least three pipe-separated fields. "a|b|c|d" gives upper bound 3
                ' and uses a, b and c. "a|b" gives 1 and is skipped.
                arr = line.Split("|"c)
                If arr.GetUpperBound(0) >= 2 Then
                    ' Each message is built for the width this control has at the moment loading
                    ' completes.
                    rmc = New ELDENIAMessage(arr(0), arr(1), arr(2), Me.Width)
                    rmc.Dock = DockStyle.Top
                    pContainer.Controls.Add(rmc)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Header_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pHeader.Paint
        Dim gfx As Graphics = e.Graphics
        Dim r As Rectangle
        Dim lgb As LinearGradientBrush
        Dim f As Font
        Dim br As Brush
        Dim brText As Brush
        r = New Rectangle(0, 0, Me.pHeader.Width, Me.pHeader.Height)
        f = New Font(Me.pHeader.Font, FontStyle.Bold)
        br = New SolidBrush(Drawing.Color.LightGray)
        ' The start and end colours are the same, so this gradient fills the panel with a flat
        ' SkinColor.
        lgb = New LinearGradientBrush(r, m_SkinColor, m_SkinColor, LinearGradientMode.Vertical)
        gfx.FillRectangle(lgb, r)
        ControlPaint.DrawBorder3D(gfx, r, Border3DStyle.RaisedOuter)
        ' This is the gloss band over the top half. CInt rounds halves to even, so a 25-pixel
        ' header gives 12.5, which rounds to 12 rows.
        r = New Rectangle(0, 0, Me.pHeader.Width - 1, CInt(Me.pHeader.Height / 2))
        ' Runs from opaque white to white at alpha 150, lightening the skin colour most strongly
        ' at the top of the band.
        lgb = New LinearGradientBrush(r, Color.FromArgb(255, Color.White), Color.FromArgb(150, Color.White), LinearGradientMode.Vertical)
        gfx.FillRectangle(lgb, r)

        ' The text colour depends on the skin colour, not on the white gloss. The text is drawn at
        ' 5,5 in a bold copy of the panel font.
        brText = GetAppropriateBrush(m_SkinColor)
        gfx.DrawString(Me.pHeader.Text, f, brText, 5, 5)

    End Sub

    Private Sub Bottom_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pBottom.Paint
        Dim grx As Graphics = e.Graphics
        Dim r As Rectangle
        Dim lgb As LinearGradientBrush
        Dim f As Font
        Dim br As Brush
        r = New Rectangle(0, 0, Me.pBottom.Width, Me.pBottom.Height)
        ' The bottom band repeats the header's flat fill, 3D border and gloss, without text.
        f = New Font(Me.pHeader.Font, FontStyle.Bold)
        br = New SolidBrush(Drawing.Color.LightGray)
        lgb = New LinearGradientBrush(r, m_SkinColor, m_SkinColor, LinearGradientMode.Vertical)
        grx.FillRectangle(lgb, r)
        ControlPaint.DrawBorder3D(grx, r, Border3DStyle.RaisedOuter)
        r = New Rectangle(0, 0, Me.pBottom.Width - 1, CInt(Me.pBottom.Height / 2))
        lgb = New LinearGradientBrush(r, Color.FromArgb(255, Color.White), Color.FromArgb(150, Color.White), LinearGradientMode.Vertical)
        grx.FillRectangle(lgb, r)
    End Sub

    Private Sub Left_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pLeft.Paint
        Dim grx As Graphics = e.Graphics
        Dim r As Rectangle
        Dim lgb As LinearGradientBrush

        r = New Rectangle(0, 0, Me.pLeft.Width, Me.pLeft.Height)
        ' Fills the panel white first, then draws a one-pixel SkinColor line along the left edge
        ' at x = 0.
        lgb = New LinearGradientBrush(r, Drawing.Color.White, Drawing.Color.White, LinearGradientMode.Vertical)
        grx.FillRectangle(lgb, r)

        r = New Rectangle(0, 0, 1, Me.pLeft.Height)
        lgb = New LinearGradientBrush(r, m_SkinColor, m_SkinColor, LinearGradientMode.Vertical)
        grx.FillRectangle(lgb, r)
    End Sub

    Private Sub Right_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pRight.Paint
        Dim gfx As Graphics = e.Graphics
        Dim r As Rectangle
        Dim lgb As LinearGradientBrush

        r = New Rectangle(0, 0, Me.pRight.Width, Me.pRight.Height)
        lgb = New LinearGradientBrush(r, Drawing.Color.White, Drawing.Color.White, LinearGradientMode.Vertical)
        gfx.FillRectangle(lgb, r)

        ' The strip starts at the last pixel column. Its width runs past the panel and is clipped,
        ' leaving a one-pixel SkinColor line on the right edge.
        r = New Rectangle(Me.pRight.Width - 1, 0, Me.pRight.Width, Me.pRight.Height)
        lgb = New LinearGradientBrush(r, m_SkinColor, m_SkinColor, LinearGradientMode.Vertical)
        gfx.FillRectangle(lgb, r)
    End Sub

    ''' <summary>
    ''' Returns black when R+G+B exceeds 254 and white otherwise. DarkBlue (0,0,139) sums to 139 and
    ''' gets white; Gray (128,128,128) sums to 384 and gets black. Each call creates a new brush.
    ''' </summary>
    Private Function GetAppropriateBrush(ByVal clr As Color) As SolidBrush
        Dim total As Integer = CInt(clr.R) + CInt(clr.G) + CInt(clr.B)

        If total > 254 Then
            Return New SolidBrush(Color.Black)
        Else
            Return New SolidBrush(Color.White)
        End If
    End Function


End Class
''' <summary>
''' Copies a window, or the whole desktop, into a Bitmap from the screen, and scales bitmaps to fixed
''' sizes.
''' </summary>
Public Class ScreenshotGenerator

    Private Structure POINTAPI
        Dim x As Integer
        Dim y As Integer
    End Structure

    ''' <summary>
    ''' The fields are in Win32 RECT order, left, top, right, bottom, as 32-bit Integers.
    ''' </summary>
    Private Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
    End Structure

    Private Declare Function GetDesktopWindow Lib "user32.dll" () As IntPtr

    Private Declare Function GetDC Lib "user32.dll" (ByVal hWnd As IntPtr) As IntPtr

    Private Declare Function ReleaseDC Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hdc As IntPtr) As Integer

    Private Declare Function GetWindowRect Lib "user32.dll" (ByVal hWnd As IntPtr, ByRef lpRect As RECT) As Integer

    Private Declare Function ScreenToClient Lib "user32.dll" (ByVal hWnd As IntPtr, ByRef lpPoint As POINTAPI) As Integer

    Private Declare Function StretchBlt Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal nWidth As Integer, ByVal nHeight As Integer, ByVal hSrcDC As IntPtr, ByVal xSrc As Integer, ByVal ySrc As Integer, ByVal nSrcWidth As Integer, ByVal nSrcHeight As Integer, ByVal dwRop As Integer) As Integer

    Private Const SRCCOPY As Integer = &HCC0020

    Private Const CAPTUREBLT As Integer = &H40000000

    ''' <summary>
    ''' Zero means capture the whole primary screen. Any other value must be a handle that
    ''' Control.FromHandle can resolve.
    ''' </summary>
    Private m_Window As IntPtr

    Public Property Window() As IntPtr
        Get
            Return Me.m_Window
        End Get
        Set(ByVal value As IntPtr)
            Me.m_Window = value
        End Set
    End Property

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Copies what the screen shows of the window, or of the whole desktop, with the Windows Forms
    ''' screen copy (the GDI calls above cannot run here).
    ''' </summary>
    Public Function Capture() As Bitmap
        Dim _rect As Rectangle

        Dim _ctrl As Control

        If Me.Window.Equals(IntPtr.Zero) Then
            _rect = Screen.PrimaryScreen.Bounds
        Else
            ' Screen coordinates of the whole window, including its frame.
            _ctrl = Control.FromHandle(Me.Window)
            ' Control.FromHandle returns Nothing for a handle no Windows Forms control in this
            ' process owns, and reading Parent then throws. A top-level form's Bounds are already
            ' in screen coordinates, while a child's Bounds are relative to its parent, so the
            ' parent converts them.
            If _ctrl.Parent Is Nothing Then
                _rect = _ctrl.Bounds
            Else
                _rect = _ctrl.Parent.RectangleToScreen(_ctrl.Bounds)
            End If
        End If

        ' A rectangle with zero width or height makes the Bitmap constructor throw
        ' ArgumentException.
        Dim _returnBitmap As New Bitmap(_rect.Width, _rect.Height)

        Using _graphics As Graphics = Graphics.FromImage(_returnBitmap)
            ' Copies screen pixels from the rectangle's location to the bitmap's origin, so any
            ' window lying on top of the target at that moment is captured too.
            _graphics.CopyFromScreen(_rect.Location, Point.Empty, _rect.Size)
        End Using

        Return _returnBitmap

    End Function

    Public Function ResizeBitmap640480(ByVal b As Bitmap) As Bitmap
        ' Stretches any input to exactly 640 by 480 without keeping its aspect ratio. The 24-bit
        ' format drops alpha, and the caller receives a new bitmap to dispose.
        Dim result As New Bitmap(640, 480, PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(result)
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g.DrawImage(b, 0, 0, result.Width, result.Height)
        g.Dispose()
        Return result
    End Function
    Public Function ResizeBitmapLargeQuadrant(ByVal b As Bitmap) As Bitmap
        ' The same bicubic stretch, to a fixed 388 by 231.
        Dim result As New Bitmap(388, 231, PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(result)
        g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g.DrawImage(b, 0, 0, result.Width, result.Height)
        g.Dispose()
        Return result
    End Function

End Class
