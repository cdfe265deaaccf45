Imports System.Drawing.Drawing2D
Imports System.Math
Imports System.Runtime.Serialization
Imports System.Drawing
Imports System.Xml.Serialization
Imports System.IO

Namespace Documents
''' <summary>
''' A join line between two boxes. It holds the end points and pen style, draws with GDI+ onto
''' m_Graphics and records a clickable band. Values that survive saving pass through xmlLineObject.
''' </summary>
<Serializable()> Public Class cLine
    Public Enum JoinTypes
        InnerJoin
        LeftOuterJoin
        RightOuterJoin
        CrossJoin
        Union
    End Enum
    ''' <summary>
    ''' ForBatch picks the side from the label edges, and ForJob from right-angled wedges around
    ''' label1's centre.
    ''' </summary>
    Public Enum Strategies
        ForJob
        ForBatch
    End Enum
    Public Enum cIOTypes
        PrimaryInput
        Reference
        Output
    End Enum
    Private m_X1 As Integer
    Private m_X2 As Integer
    Private m_Y1 As Integer
    Private m_Y2 As Integer
    Private m_ShowArrow As Boolean
    Private m_ShowERIndicators As Boolean = True
    Private m_ShowQueryJoinText As Boolean = False
    Private m_ShowGrabHandles As Boolean
    Private m_ArrowLength As Integer
    Private m_LineToIconOffset As Integer
    Private m_Width As Integer
    Private m_Graphics As Graphics
    Private m_Pen As Pen
    Private m_Color As Color
    ''' <summary>
    ''' The clickable band, rebuilt on every DrawArrow45 call and tested by InHotSpot.
    ''' </summary>
    Private HotSpot As GraphicsPath
    Private m_LastQuadrant As Integer
    Public m_JoinType As JoinTypes
    Private m_JoinFromTableLevel As String
    Private m_JoinToTableLevel As String
    Public LineIOType As cIOTypes

    Public xmlLineObject As xmlLine

    ''' <summary>
    ''' LineToIconOffset is -3 here but 10 in the parameterless constructor. Depending on which
    ''' constructor made the line, label-to-label lines overlap the labels by 3 px or stop 10 px
    ''' short.
    ''' </summary>
    Public Sub New(ByVal pGraphics As Graphics)
        m_X1 = 0
        m_X2 = 0
        m_Y1 = 0
        m_Y2 = 0
        m_ShowArrow = True
        m_ShowERIndicators = True
        m_ShowQueryJoinText = False
        m_ShowGrabHandles = False
        m_Graphics = pGraphics
        m_Color = Color.Black
        m_ArrowLength = 6
        m_LineToIconOffset = -3
        m_LastQuadrant = 0
        m_Pen = New Pen(Color.Black)
        m_Pen.Width = 1.0F
        m_Pen.DashStyle = DashStyle.Solid
        HotSpot = New GraphicsPath
        m_JoinFromTableLevel = ""
        m_JoinToTableLevel = ""
        xmlLineObject = New xmlLine
    End Sub
    ''' <summary>
    ''' Graphics starts as Nothing, and DrawArrow draws nothing until g, Graphics or
    ''' SetExternalMembers supplies one.
    ''' </summary>
    Public Sub New()
        m_X1 = 0
        m_X2 = 0
        m_Y1 = 0
        m_Y2 = 0
        m_ShowArrow = True
        m_ShowERIndicators = True
        m_ShowQueryJoinText = False
        m_ShowGrabHandles = False
        m_Graphics = Nothing
        m_Color = Color.Black
        m_ArrowLength = 6
        m_LineToIconOffset = 10
        m_LastQuadrant = 0
        m_Pen = New Pen(Color.Black)
        m_Pen.Width = 1.0F
        m_Pen.DashStyle = DashStyle.Solid
        m_JoinFromTableLevel = ""
        m_JoinToTableLevel = ""
        HotSpot = New GraphicsPath
        xmlLineObject = New xmlLine
    End Sub

#Region " Public Properties "
    <XmlIgnore()> Public Property g() As Graphics
        Get
            Return m_Graphics
        End Get
        Set(ByVal value As Graphics)
            m_Graphics = value
        End Set
    End Property
    ''' <summary>
    ''' Stays 0 until ConnectTheseLabels or DrawJoin runs, and is 0 again when ConnectTheseLabels
    ''' finds no side. In ConnectTheseLabels, 1 to 4 mean label2 is above, left of, below or right
    ''' of label1.
    ''' </summary>
    <XmlIgnore()> Public ReadOnly Property LastQuadrant() As Integer
        Get
            Return m_LastQuadrant
        End Get
    End Property

    <XmlIgnore()> Public Property X1() As Integer
        Get
            X1 = m_X1
        End Get
        Set(ByVal Value As Integer)
            m_X1 = Value
        End Set
    End Property
    <XmlIgnore()> Public Property X2() As Integer
        Get
            X2 = m_X2
        End Get
        Set(ByVal Value As Integer)
            m_X2 = Value
        End Set
    End Property
    <XmlIgnore()> Public Property Y1() As Integer
        Get
            Y1 = m_Y1
        End Get
        Set(ByVal Value As Integer)
            m_Y1 = Value
        End Set
    End Property
    <XmlIgnore()> Public Property Y2() As Integer
        Get
            Y2 = m_Y2
        End Get
        Set(ByVal Value As Integer)
            m_Y2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Shares m_Graphics with g.
    ''' </summary>
    <XmlIgnore()> Public Property Graphics() As Graphics
        Get
            Return m_Graphics
        End Get
        Set(ByVal Value As Graphics)
            m_Graphics = Value
        End Set
    End Property
    <XmlIgnore()> Public Property PenColor() As Color
        Get
            Return m_Pen.Color
        End Get

        Set(ByVal value As Color)
            m_Pen.Color = value
            m_Color = value
        End Set
    End Property
    <XmlIgnore()> Public Property PenWidth() As Long
        Get
            Return CLng(m_Pen.Width)
        End Get

        Set(ByVal value As Long)
            ' m_Width is the value that gets saved. It changes only here and on load, not when
            ' m_Pen.Width is set elsewhere, and it stays 0 until assigned even though the pen
            ' starts 1 px wide.
            m_Pen.Width = value
            m_Width = CInt(value)
        End Set
    End Property
    <XmlIgnore()> Public Property PenDashStyle() As Drawing2D.DashStyle
        Get
            Return m_Pen.DashStyle
        End Get

        Set(ByVal value As Drawing2D.DashStyle)
            m_Pen.DashStyle = value
        End Set
    End Property
    <XmlIgnore()> Public Property ShowArrow() As Boolean
        Get
            Return m_ShowArrow
        End Get
        Set(ByVal Value As Boolean)
            m_ShowArrow = Value
        End Set
    End Property
    <XmlIgnore()> Public Property ShowERIndicators() As Boolean
        Get
            Return m_ShowERIndicators
        End Get
        Set(ByVal Value As Boolean)
            m_ShowERIndicators = Value
        End Set
    End Property
    <XmlIgnore()> Public Property ShowQueryJoinText() As Boolean
        Get
            Return m_ShowQueryJoinText
        End Get
        Set(ByVal Value As Boolean)
            m_ShowQueryJoinText = Value
        End Set
    End Property
    <XmlIgnore()> Public Property ArrowLength() As Integer
        Get
            Return m_ArrowLength
        End Get
        Set(ByVal Value As Integer)
            m_ArrowLength = Value
        End Set
    End Property
    <XmlIgnore()> Public Property ShowGrabHandles() As Boolean
        Get
            Return m_ShowGrabHandles
        End Get
        Set(ByVal value As Boolean)
            m_ShowGrabHandles = value
        End Set
    End Property
    <XmlIgnore()> Public Property Color() As Color
        Get
            Return m_Color
        End Get
        Set(ByVal value As Color)
            ' Sets only m_Color. Drawing uses the pen colour, and SyncronizeSerializedMembers
            ' overwrites m_Color from the pen; PenColor changes both.
            m_Color = value
        End Set
    End Property
    Public Property LineToIconOffset() As Integer
        Get
            Return m_LineToIconOffset
        End Get
        Set(ByVal value As Integer)
            m_LineToIconOffset = value
        End Set
    End Property
    Public Property JoinFromTableLevel() As String
        Get
            Return m_JoinFromTableLevel
        End Get
        Set(ByVal value As String)
            m_JoinFromTableLevel = value
        End Set
    End Property
    Public Property JoinToTableLevel() As String
        Get
            Return m_JoinToTableLevel
        End Get
        Set(ByVal value As String)
            m_JoinToTableLevel = value
        End Set
    End Property
#End Region
    Public Sub DrawJoin(ByVal DrawArrowFlag As Boolean, ByVal qtObj1 As QueryDesigner.QueryDesignObjects.TableDesignObject, _
                        ByVal qtObj2 As QueryDesigner.QueryDesignObjects.TableDesignObject, ByVal FromPt As Point, _
                        ByVal ToPt As Point, ByVal Strategy As Strategies)
        Dim GPath As Drawing2D.GraphicsPath
        Dim RowPadding As Integer = 8
        Dim Quadrant As Integer
        Dim Points() As Point

        ReDim Points(2)
        GPath = New Drawing2D.GraphicsPath

        ' Only quadrants 2 and 4 come out of this method. Here 2 means qtObj2 starts at or right
        ' of qtObj1, so the line runs from qtObj1's right edge to qtObj2's left edge.
        ' ConnectTheseLabels uses 2 for label2 lying to the left.
        If qtObj1.Left <= qtObj2.Left Then
            Quadrant = 2
        Else
            Quadrant = 4
        End If

        Select Case Quadrant
            Case 2
                ' FromPt.X and ToPt.X are taken as the boxes' left edges, and adding Width moves
                ' the end to the right edge. RowPadding drops both ends 8 px below the given row
                ' point.
                m_X1 = FromPt.X + qtObj1.Width
                m_Y1 = FromPt.Y + RowPadding
                m_X2 = ToPt.X
                m_Y2 = ToPt.Y + RowPadding
            Case 4
                m_X1 = FromPt.X
                m_Y1 = FromPt.Y + RowPadding
                m_X2 = ToPt.X + qtObj2.Width
                m_Y2 = ToPt.Y + RowPadding
        End Select

        m_LastQuadrant = Quadrant

        'draw arrow
        If DrawArrowFlag Then
            DrawArrow(Quadrant, Strategy)
        End If

    End Sub
    ''' <summary>
    ''' Picks the side of label1 that faces label2, places both ends just outside the facing edges,
    ''' and draws if DrawArrowFlag is set.
    ''' </summary>
    Public Sub ConnectTheseLabels(ByVal DrawArrowFlag As Boolean, ByVal label1 As Windows.Forms.Label, ByVal label2 As Windows.Forms.Label, ByVal Strategy As Strategies)
        'Objects used to implements 360 degree collision detection test between 2 labels center points.
        Dim dX As Integer
        Dim dY As Integer
        Dim Projection As Integer
        Dim ProjectionY As Integer
        Dim ProjectionX As Integer
        Dim Hyp As Integer
        Dim iCounter As Integer
        Dim GPath As Drawing2D.GraphicsPath
        Dim ProjectCenterPoints() As Point
        Dim Quadrant As Integer
        Dim Quadrants As Integer
        Dim Label1TopSpot As Integer
        Dim Label2BottomSpot As Integer
        Dim Label2TopSpot As Integer
        Dim Label1BottomSpot As Integer
        Dim Label1LeftSpot As Integer
        Dim Label1RightSpot As Integer
        Dim Label2LeftSpot As Integer
        Dim Label2RightSpot As Integer
        Dim Label1CenterX As Integer
        Dim Label1CenterY As Integer
        Dim Label2CenterX As Integer
        Dim Label2CenterY As Integer

        ReDim ProjectCenterPoints(2)

        'Load GraphicsPath object used to collision test the center points of the two labels.
        GPath = New Drawing2D.GraphicsPath
        ' CInt rounds halves to even, so Left 10 and Width 5 give 12.5, which becomes 12.
        Label1CenterX = CInt(label1.Left + (label1.Width / 2))
        Label1CenterY = CInt(label1.Top + (label1.Height / 2))
        ProjectCenterPoints(0).X = Label1CenterX
        ProjectCenterPoints(0).Y = Label1CenterY
        Label2CenterX = CInt(label2.Left + (label2.Width / 2))
        Label2CenterY = CInt(label2.Top + (label2.Height / 2))

        If Strategy = cLine.Strategies.ForBatch Then
            Quadrants = 4
            Label1TopSpot = label1.Top
            Label1BottomSpot = label1.Top + label1.Height
            Label2TopSpot = label2.Top
            Label2BottomSpot = label2.Top + label2.Height
            Label1LeftSpot = label1.Left
            Label1RightSpot = label1.Left + label1.Width
            Label2LeftSpot = label2.Left
            Label2RightSpot = label2.Left + label2.Width

            ' Later tests overwrite earlier ones. Quadrant is 1 or 3 only when the labels do not
            ' overlap vertically, and touching edges count as overlap. With overlap, the side is
            ' chosen by label2's right edge against label1's left edge. A label2 that reaches past
            ' label1 at both top and bottom passes none of the tests, and Quadrant stays 0.
            If Label2BottomSpot < Label1TopSpot Then Quadrant = 1
            If Label2TopSpot > Label1BottomSpot Then Quadrant = 3
            If Label2BottomSpot >= Label1TopSpot And Label2BottomSpot <= Label1BottomSpot Then
                If Label2RightSpot < Label1LeftSpot Then Quadrant = 2
                If Label2RightSpot >= Label1LeftSpot Then Quadrant = 4
            End If
            If Label2TopSpot >= Label1TopSpot And Label2TopSpot <= Label1BottomSpot Then
                If Label2RightSpot < Label1LeftSpot Then Quadrant = 2
                If Label2RightSpot >= Label1LeftSpot Then Quadrant = 4
            End If
            GPath.Dispose()

        Else

            'See which quadrant the center point of label2 rests in, relative to label1.
            'Project a polygon 4096 times the width of the a unit vector, using N, S, E, W as the base quadrant base points.
            Quadrants = 4
            ' Every later wedge that contains label2's centre overwrites Quadrant, so a centre on
            ' a shared diagonal edge takes the higher number. If no wedge contains it, Quadrant
            ' stays 0.
            For iCounter = 1 To Quadrants
                Projection = 4096
                Select Case iCounter
                    Case 1 : ProjectionX = 0 : ProjectionY = Label1CenterY   'North
                    Case 2 : ProjectionX = Label1CenterX : ProjectionY = 0  'East
                    Case 3 : ProjectionX = 0 : ProjectionY = Label1CenterY - (Label1CenterY * 2)   'South
                    Case 4 : ProjectionX = Label1CenterX - (Label1CenterX * 2) : ProjectionY = 0    'West
                End Select

                'Calculate polygon verticies
                'projection values converted into a unit vector by dividing the projection by the hypotenuse.
                Hyp = CInt(Sqrt(ProjectionX * ProjectionX + ProjectionY * ProjectionY))
                ' A label centred on 0 gives Hyp 0. Using 1 avoids dividing by zero and leaves a
                ' zero vector, so that wedge can never match.
                If Hyp <= 0 Then Hyp = 1
                ' Integer division turns each projection into -1, 0 or 1. North gives the unit
                ' vector (0,1), so the wedge corners land at centre + (-4096,-4096) and centre +
                ' (4096,-4096). That is a right-angled wedge opening toward smaller Y. Case 2
                ' opens toward smaller X, case 3 toward larger Y and case 4 toward larger X,
                ' whatever the trailing comments say. This holds only for a positive centre: a
                ' centre coordinate of 0 gives a zero vector and an empty wedge, and a negative
                ' one flips the wedge.
                ProjectionX = CInt(ProjectionX / Hyp)
                ProjectionY = CInt(ProjectionY / Hyp)

                'Calculate the X and Y coordinates of all three polygon verticies.
                dX = -ProjectionY - ProjectionX
                dY = ProjectionX - ProjectionY
                dX *= Projection
                dY *= Projection
                ProjectCenterPoints(1).X = ProjectCenterPoints(0).X + dX
                ProjectCenterPoints(1).Y = ProjectCenterPoints(0).Y + dY

                'Match up the projections 3 verticies with the bounding box from label1
                dX = (ProjectionY - ProjectionX) * Projection
                dY = (-ProjectionX - ProjectionY) * Projection
                ProjectCenterPoints(2).X = ProjectCenterPoints(0).X + dX
                ProjectCenterPoints(2).Y = ProjectCenterPoints(0).Y + dY

                'Add poly
                GPath.AddPolygon(ProjectCenterPoints)

                'See if label2 center point is within range into one of the four projected Quadrants form label1.
                If GPath.IsVisible(Label2CenterX, Label2CenterY) Then Quadrant = iCounter

                'Reset polygon/path object
                GPath.Reset()
            Next
            GPath.Dispose()
        End If

        ' Quadrant 0 matches no case, so the previous end points are kept and LastQuadrant becomes
        ' 0. m_LineToIconOffset pushes each end outward from its label. With 10, a label at Left
        ' 200 starts a quadrant-2 line at x 190; with -3 the line starts 3 px inside the label, at
        ' 203.
        Select Case Quadrant
            Case 1
                m_X1 = CInt(label1.Left + (label1.Width / 2))
                m_Y1 = label1.Top - m_LineToIconOffset
                m_X2 = CInt(label2.Left + (label2.Width / 2))
                m_Y2 = label2.Top + label2.Height + m_LineToIconOffset
            Case 2
                m_X1 = label1.Left - m_LineToIconOffset
                m_Y1 = CInt(label1.Top + (label1.Height / 2))
                m_X2 = label2.Left + label2.Width + m_LineToIconOffset
                m_Y2 = CInt(label2.Top + (label2.Height / 2))
            Case 3
                m_X1 = CInt(label1.Left + (label1.Width / 2))
                m_Y1 = label1.Top + label1.Height + m_LineToIconOffset
                m_X2 = CInt(label2.Left + (label2.Width / 2))
                m_Y2 = label2.Top - m_LineToIconOffset
            Case 4
                m_X1 = label1.Left + label1.Width + m_LineToIconOffset
                m_Y1 = CInt(label1.Top + (label1.Height / 2))
                m_X2 = label2.Left - m_LineToIconOffset
                m_Y2 = CInt(label2.Top + (label2.Height / 2))
        End Select

        m_LastQuadrant = Quadrant

        'draw center point from label1 to label2 using the derived quadrant found inside the for statements.

        If DrawArrowFlag Then DrawArrow(Quadrant, Strategy)

    End Sub
    ''' <summary>
    ''' Draws from the stored end points, so DrawJoin or ConnectTheseLabels must run first to place
    ''' them for Quadrant. AntiAlias stays set on the shared Graphics after the call.
    ''' </summary>
    Public Sub DrawArrow(ByVal Quadrant As Integer, ByVal Strategy As Strategies)
        If Not m_Graphics Is Nothing Then
            m_Graphics.SmoothingMode = SmoothingMode.AntiAlias
            DrawArrow45(m_Graphics, m_Pen, m_X1, m_Y1, m_X2, m_Y2, m_ArrowLength, m_ShowArrow, m_ShowGrabHandles, Quadrant, Strategy)
        End If
    End Sub
    ''' <summary>
    ''' Draws the shaded line, the join icon at its midpoint, the one/many end markers and the grab
    ''' handles, then rebuilds HotSpot. x1 to y2 are copies, so the quadrant-1 shift of y2 never
    ''' reaches m_Y2. DrawArrow always passes m_Pen, whose colour is put back before the call
    ''' returns.
    ''' </summary>
    Private Sub DrawArrow45(ByVal pic As Graphics, ByVal pPen As Pen, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal length As Integer, ByVal DrawArrow As Boolean, ByVal DrawGrabHandles As Boolean, ByVal Quadrant As Integer, ByVal Strategy As Strategies)
        Dim RowPadding As Integer = 10
        Dim hyp As Integer
        Dim dX As Integer
        Dim dY As Integer
        Dim x As Integer
        Dim y As Integer
        Dim Points(4) As Point
        Dim ArrowPoints(2) As Point
        Dim SaveGrabHandleColor As Color
        Dim SaveLineColor As Color
        Dim JoinColor As Color
        Dim JoinColors() As Color
        Dim JoinTextFont As Font
        Dim JoinTextFontFamily As FontFamily
        Dim x1Top, y1Top, x2Top, y2Top, x1Bot, y1Bot, x2Bot, y2Bot As Integer
        Dim FillBrush As Brush
        Dim NormLineColor As Pen
        Dim TopLineColor As Pen
        Dim UnderLineColor As Pen
        Dim JoinGrHrSrcBrush As Drawing2D.LinearGradientBrush
        Dim rectj As RectangleF
        Dim GrabHandle As Pen

        ' The line is four parallel 1 px strokes, one pixel apart: pen colour, white, light blue
        ' (steel blue for a blue pen), then pen colour again, which gives a bevelled look.
        NormLineColor = New Pen(Color.DarkGray)
        TopLineColor = New Pen(Color.LightBlue)
        UnderLineColor = New Pen(Color.White)
        FillBrush = New SolidBrush(pPen.Color)
        JoinColor = pPen.Color
        ReDim JoinColors(2)

        pic.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        ' The pen turns black before the grab-handle colour is saved. The colour held before
        ' this point is put back at the end of the draw.
        SaveLineColor = pPen.Color
        If m_JoinType = cLine.JoinTypes.Union Then
            pPen.Color = Color.Black
        End If

        ' In grab-handle mode the line is drawn in a highlight colour. The colour in force before
        ' this point is put back once the handles are drawn.
        If DrawGrabHandles Then
            If m_JoinType = cLine.JoinTypes.Union Then
                SaveGrabHandleColor = pPen.Color
                pPen.Color = Color.DarkGray
                JoinColor = Color.DarkGray
            Else
                SaveGrabHandleColor = pPen.Color
                pPen.Color = Color.Olive
                JoinColor = Color.Olive
            End If
        End If

        'Set background lined color values.
        NormLineColor.Width = 1.0F
        NormLineColor.DashStyle = DashStyle.Solid
        TopLineColor.Width = 1.0F
        TopLineColor.DashStyle = DashStyle.Solid
        UnderLineColor.Width = 1.0F
        UnderLineColor.DashStyle = DashStyle.Solid

        'pen color flag for if you use "pen color blue" yet the pen name is not "blue."  If this statement
        'evaluates to true, then the pen is really using the blue color reference.
        If pPen.Color.Equals(Color.Blue) Or pPen.Color.Name = "ff0000ff" Then
            NormLineColor.Color = Color.DarkBlue
            TopLineColor.Color = Color.SteelBlue
        End If

        'Set font and font family for join text (sometimes an i, l, r or u) inside of table-to-table join link icons.
        JoinTextFontFamily = New FontFamily("Arial")
        JoinTextFont = New Font(JoinTextFontFamily, 7.0!, System.Drawing.FontStyle.Regular)

        'If the join line is drawn from a table at the top of the layout and to a table at the 
        'bottom of the layout, the arrow at the end of the line pointing to the table one is drawn inside of the
        'table.  Instead the line is drawn to the adjacent table's nearest side.
        If Quadrant = 2 Or Quadrant = 4 Then
            ' This branch covers lines running up to the right or down to the left, and the next
            ' If takes the other two directions. When x1 = x2 both conditions hold, so the line
            ' and icon are drawn twice.
            If (y1 >= y2 And x1 <= x2) Or (y1 < y2 And x1 >= x2) Then
                ' Level ends get one straight run. Otherwise the line leaves straight for the
                ' first 20% of the horizontal distance, slants to 80%, then runs straight into x2.
                ' For x1 100 and x2 300 the bends fall at x 140 and 260, and the icon sits at 200.
                If y1 = y2 Then

                    pic.DrawLine(pPen, x1 - 1, y2 - 1, x2 - 2, y2 - 1)
                    pic.DrawLine(UnderLineColor, x1, y2, x2 - 2, y2)
                    pic.DrawLine(TopLineColor, x1 + 1, y2 + 1, x2 - 2, y2 + 1)
                    pic.DrawLine(pPen, x1 + 2, y2 + 2, x2 - 2, y2 + 2)

                    DrawJoinIndicator(pic, m_JoinType, CInt(x1 + ((x2 - x1) * 0.5)), CInt(y1 + ((y2 - y1) * 0.5)), x1, x2)
                Else

                    'make line to connection
                    pic.DrawLine(pPen, x1 - 1, y1 - 1, CInt(x1 + ((x2 - x1) * 0.2)) - 1, y1 - 1)
                    pic.DrawLine(UnderLineColor, x1, y1, CInt(x1 + ((x2 - x1) * 0.2)), y1)
                    pic.DrawLine(TopLineColor, x1 + 1, y1 + 1, CInt(x1 + ((x2 - x1) * 0.2)) + 1, y1 + 1)
                    pic.DrawLine(pPen, x1 + 2, y1 + 2, CInt(x1 + ((x2 - x1) * 0.2)) + 2, y1 + 2)

                    'make join line from 20 percent of origin to 80 percent of destination
                    pic.DrawLine(pPen, CInt(x1 + ((x2 - x1) * 0.2)) - 1, y1 - 1, CInt(x1 + ((x2 - x1) * 0.8)) - 1, y2 - 1)
                    pic.DrawLine(UnderLineColor, CInt(x1 + ((x2 - x1) * 0.2)), y1, CInt(x1 + ((x2 - x1) * 0.8)), y2)
                    pic.DrawLine(TopLineColor, CInt(x1 + ((x2 - x1) * 0.2)) + 1, y1 + 1, CInt(x1 + ((x2 - x1) * 0.8)) + 1, y2 + 1)
                    pic.DrawLine(pPen, CInt(x1 + ((x2 - x1) * 0.2)) + 2, y1 + 2, CInt(x1 + ((x2 - x1) * 0.8)) + 2, y2 + 2)

                    'make line to connection
                    If Quadrant = 2 Then
                        pic.DrawLine(pPen, CInt(x1 + ((x2 - x1) * 0.8)) - 1, y2 - 1, x2 + 2, y2 - 1)
                        pic.DrawLine(UnderLineColor, CInt(x1 + ((x2 - x1) * 0.8)), y2, x2, y2)
                        pic.DrawLine(TopLineColor, CInt(x1 + ((x2 - x1) * 0.8)) + 1, y2 + 1, x2 + 2, y2 + 1)
                        pic.DrawLine(pPen, CInt(x1 + ((x2 - x1) * 0.8)) + 2, y2 + 2, x2 + 2, y2 + 2)
                    Else
                        pic.DrawLine(pPen, CInt(x1 + ((x2 - x1) * 0.8)) - 1, y2 - 1, x2 - 1, y2 - 1)
                        pic.DrawLine(UnderLineColor, CInt(x1 + ((x2 - x1) * 0.8)), y2, x2, y2)
                        pic.DrawLine(TopLineColor, CInt(x1 + ((x2 - x1) * 0.8)) + 1, y2 + 1, x2 - 2, y2 + 1)
                        pic.DrawLine(pPen, CInt(x1 + ((x2 - x1) * 0.8)) + 2, y2 + 2, x2 - 2, y2 + 2)

                    End If
                    DrawJoinIndicator(pic, m_JoinType, CInt(x1 + ((x2 - x1) * 0.5)), CInt(y1 + ((y2 - y1) * 0.5)), x1, x2)
                End If
            End If

            'Inverse of above.
            If (y1 < y2 And x1 <= x2) Or (y1 >= y2 And x1 >= x2) Then
                If y1 = y2 Then
                    'make line to connection
                    pic.DrawLine(pPen, x1 - 1, y1 + 1, x2 + 2, y2 + 1)
                    pic.DrawLine(UnderLineColor, x1, y1, x2 + 2, y2)
                    pic.DrawLine(TopLineColor, x1 + 1, y1 - 1, x2 + 2, y2 - 1)
                    pic.DrawLine(pPen, x1 + 2, y1 - 2, x2 + 2, y2 - 2)

                    DrawJoinIndicator(pic, m_JoinType, CInt(x1 + ((x2 - x1) * 0.5)), CInt(y1 + ((y2 - y1) * 0.5)), x1, x2)
                Else
                    'make line to connection
                    pic.DrawLine(pPen, x1 - 1, y1 + 1, CInt(x1 + ((x2 - x1) * 0.2)) - 1, y1 + 1)
                    pic.DrawLine(UnderLineColor, x1, y1, CInt(x1 + ((x2 - x1) * 0.2)), y1)
                    pic.DrawLine(TopLineColor, x1 + 1, y1 - 1, CInt(x1 + ((x2 - x1) * 0.2)) + 1, y1 - 1)
                    pic.DrawLine(pPen, x1 + 2, y1 - 2, CInt(x1 + ((x2 - x1) * 0.2)) + 2, y1 - 2)

                    'make join line from 20 percent of origin to 80 percent of destination
                    pic.DrawLine(pPen, CInt(x1 + ((x2 - x1) * 0.2)) - 1, y1 + 1, CInt(x1 + ((x2 - x1) * 0.8)) - 2, y2 + 2)
                    pic.DrawLine(UnderLineColor, CInt(x1 + ((x2 - x1) * 0.2)), y1, CInt(x1 + ((x2 - x1) * 0.8)), y2)
                    pic.DrawLine(TopLineColor, CInt(x1 + ((x2 - x1) * 0.2)) + 1, y1 - 1, CInt(x1 + ((x2 - x1) * 0.8)) + 1, y2 - 1)
                    pic.DrawLine(pPen, CInt(x1 + ((x2 - x1) * 0.2)) + 2, y1 - 2, CInt(x1 + ((x2 - x1) * 0.8)), y2 - 1)

                    'make line to connection
                    If Quadrant = 2 Then
                        pic.DrawLine(pPen, CInt(x1 + ((x2 - x1) * 0.8)), y2 - 1, x2 + 2, y2 - 1)
                        pic.DrawLine(UnderLineColor, CInt(x1 + ((x2 - x1) * 0.8)), y2, x2 + 2, y2)
                        pic.DrawLine(TopLineColor, CInt(x1 + ((x2 - x1) * 0.8)) - 1, y2 + 1, x2 + 2, y2 + 1)
                        pic.DrawLine(pPen, CInt(x1 + ((x2 - x1) * 0.8)) - 2, y2 + 2, x2 + 2, y2 + 2)
                    Else
                        pic.DrawLine(pPen, CInt(x1 + ((x2 - x1) * 0.8)), y2 - 1, x2 - 2, y2 - 1)
                        pic.DrawLine(UnderLineColor, CInt(x1 + ((x2 - x1) * 0.8)), y2, x2 - 2, y2)
                        pic.DrawLine(TopLineColor, CInt(x1 + ((x2 - x1) * 0.8)) - 1, y2 + 1, x2 - 2, y2 + 1)
                        pic.DrawLine(pPen, CInt(x1 + ((x2 - x1) * 0.8)) - 2, y2 + 2, x2 - 2, y2 + 2)
                    End If

                End If
                DrawJoinIndicator(pic, m_JoinType, CInt(x1 + ((x2 - x1) * 0.5)), CInt(y1 + ((y2 - y1) * 0.5)), x1, x2)
            End If

        End If

        ' Vertical case: the line runs from y1 to the midway height, across to x2, then on to y2.
        ' For y1 50 and y2 250 the crossing runs at y 150. In quadrant 1 the far end moves 14 px
        ' down first, so the line, far marker, grab handle and HotSpot all use y2 + 14.
        If Quadrant = 1 Or Quadrant = 3 Then
            If Quadrant = 1 Then y2 = y2 + 14
            'check to see if there is a left to right or right to left dir.
            If (y1 >= y2 And x1 <= x2) Or (y1 < y2 And x1 >= x2) Then
                'make line to connection
                pic.DrawLine(pPen, x1 - 2, y1 - 2, x1 - 2, CInt(y1 + ((y2 - y1) / 2)) - 2)
                pic.DrawLine(UnderLineColor, x1 - 1, y1 - 1, x1 - 1, CInt(y1 + ((y2 - y1) / 2)) - 1)
                pic.DrawLine(TopLineColor, x1, y1, x1, CInt(y1 + ((y2 - y1) / 2)))
                pic.DrawLine(pPen, x1 + 1, y1 + 1, x1 + 1, CInt(y1 + ((y2 - y1) / 2)) + 1)

                pic.DrawLine(pPen, x1 - 2, CInt(y1 + ((y2 - y1) / 2)) - 2, x2 - 2, CInt(y1 + ((y2 - y1) / 2)) - 2)
                pic.DrawLine(UnderLineColor, x1 - 1, CInt(y1 + ((y2 - y1) / 2)) - 1, x2 - 1, CInt(y1 + ((y2 - y1) / 2)) - 1)
                pic.DrawLine(TopLineColor, x1, CInt(y1 + ((y2 - y1) / 2)), x2, CInt(y1 + ((y2 - y1) / 2)))
                pic.DrawLine(pPen, x1 + 1, CInt(y1 + ((y2 - y1) / 2)) + 1, x2 + 1, CInt(y1 + ((y2 - y1) / 2)) + 1)

                'make line to connection
                If Quadrant = 1 Then
                    pic.DrawLine(pPen, x2 - 2, CInt(y1 + ((y2 - y1) / 2)) - 2, x2 - 2, y2 + 2) 'From here 
                    pic.DrawLine(UnderLineColor, x2 - 1, CInt(y1 + ((y2 - y1) / 2)) - 1, x2 - 1, y2 + 1) 'From here 
                    pic.DrawLine(TopLineColor, x2, CInt(y1 + ((y2 - y1) / 2)), x2, y2) 'From here
                    pic.DrawLine(pPen, x2 + 1, CInt(y1 + ((y2 - y1) / 2)) + 1, x2 + 1, y2 + 1) 'From here
                Else
                    pic.DrawLine(pPen, x2 - 2, CInt(y1 + ((y2 - y1) / 2)) - 2, x2 - 2, y2 - 2) 'to here
                    pic.DrawLine(UnderLineColor, x2 - 1, CInt(y1 + ((y2 - y1) / 2)) - 1, x2 - 1, y2 - 1) 'to here
                    pic.DrawLine(TopLineColor, x2, CInt(y1 + ((y2 - y1) / 2)), x2, y2) 'to here
                    pic.DrawLine(pPen, x2 + 1, CInt(y1 + ((y2 - y1) / 2)) + 1, x2 + 1, y2 - 1) 'to here
                End If
                DrawJoinIndicator(pic, m_JoinType, CInt(x1 + ((x2 - x1) * 0.5)), CInt(y1 + ((y2 - y1) * 0.5)), x1, x2)
            End If

            ' Unlike the horizontal tests these are strict on x, so x1 = x2 is drawn by the first
            ' branch only.
            If (y1 < y2 And x1 < x2) Or (y1 >= y2 And x1 > x2) Then
                'make line to connection
                pic.DrawLine(pPen, x1 + 2, y1 - 2, x1 + 2, CInt(y1 + ((y2 - y1) / 2)) - 2)
                pic.DrawLine(UnderLineColor, x1 + 1, y1 - 1, x1 + 1, CInt(y1 + ((y2 - y1) / 2)) - 1)
                pic.DrawLine(TopLineColor, x1, y1, x1, CInt(y1 + ((y2 - y1) / 2)))
                pic.DrawLine(pPen, x1 - 1, y1 + 1, x1 - 1, CInt(y1 + ((y2 - y1) / 2)) + 1)

                pic.DrawLine(pPen, x1 - 2, CInt(y1 + ((y2 - y1) / 2)) + 2, x2 - 2, CInt(y1 + ((y2 - y1) / 2)) + 2)
                pic.DrawLine(UnderLineColor, x1 - 1, CInt(y1 + ((y2 - y1) / 2)) + 1, x2 - 1, CInt(y1 + ((y2 - y1) / 2)) + 1)
                pic.DrawLine(TopLineColor, x1, CInt(y1 + ((y2 - y1) / 2)), x2, CInt(y1 + ((y2 - y1) / 2)))
                pic.DrawLine(pPen, x1 + 1, CInt(y1 + ((y2 - y1) / 2)) - 1, x2 + 1, CInt(y1 + ((y2 - y1) / 2)) - 1)

                'make line to connection
                If Quadrant = 1 Then
                    pic.DrawLine(pPen, x2 - 2, CInt(y1 + ((y2 - y1) / 2)) + 2, x2 - 2, y2 + 2) 'from here
                    pic.DrawLine(UnderLineColor, x2 - 1, CInt(y1 + ((y2 - y1) / 2)) + 1, x2 - 1, y2 + 1) 'from here
                    pic.DrawLine(TopLineColor, x2, CInt(y1 + ((y2 - y1) / 2)), x2, y2) 'from here
                    pic.DrawLine(pPen, x2 + 1, CInt(y1 + ((y2 - y1) / 2)) - 1, x2 + 1, y2 + 1) 'from here
                Else
                    pic.DrawLine(pPen, x2 - 2, CInt(y1 + ((y2 - y1) / 2)) + 2, x2 - 2, y2 - 2)
                    pic.DrawLine(UnderLineColor, x2 - 1, CInt(y1 + ((y2 - y1) / 2)) + 1, x2 - 1, y2 - 1)
                    pic.DrawLine(TopLineColor, x2, CInt(y1 + ((y2 - y1) / 2)), x2, y2)
                    pic.DrawLine(pPen, x2 + 1, CInt(y1 + ((y2 - y1) / 2)) - 1, x2 + 1, y2 - 1)

                End If
                DrawJoinIndicator(pic, m_JoinType, CInt(x1 + ((x2 - x1) * 0.5)), CInt(y1 + ((y2 - y1) * 0.5)), x1, x2)
            End If
        End If

        'Attach small many to many line to each end of join line.
        'Prevent Nothing errors by setting to default article if variable not set.

        If m_JoinFromTableLevel = "" Then
            ' This writes the fields rather than locals, so from the first draw on an unset level
            ' stays stored as Many or One.
            m_JoinFromTableLevel = "Many"
        End If
        If m_JoinToTableLevel = "" Then
            m_JoinToTableLevel = "One"
        End If

        'Place the points of the arrow head on the end of the join line.
        'Check quadrant first for coloring schemes.
        If m_ShowERIndicators Then
            ' The comparison is upper-cased, so any casing of Many gives the triangle. Every other
            ' value, One included, gives the bar marker.
            If m_JoinFromTableLevel.ToUpper = "MANY" Then
                If Quadrant = 3 Then
                    ArrowPoints(0).X = x1
                    ArrowPoints(0).Y = y1 + 37
                    ArrowPoints(1).X = x1 - 6
                    ArrowPoints(1).Y = y1 + 22
                    ArrowPoints(2).X = x1 + 6
                    ArrowPoints(2).Y = y1 + 22
                    pic.DrawPolygon(pPen, ArrowPoints)

                    ' The rectangle only positions the red-to-white ramp. A LinearGradientBrush
                    ' tiles beyond its rectangle, so the rectangle need not overlap the triangle.
                    rectj = New RectangleF(x1 + 12, y1 + 37, 20, 20)
                    'linear gradiant brush definitions.
                    JoinGrHrSrcBrush = New Drawing2D.LinearGradientBrush(rectj, JoinColor, Color.White, Drawing2D.LinearGradientMode.BackwardDiagonal)
                    pic.FillPolygon(JoinGrHrSrcBrush, ArrowPoints, FillMode.Alternate)

                ElseIf Quadrant = 1 Then
                    ArrowPoints(0).X = x1
                    ArrowPoints(0).Y = y1 - 15
                    ArrowPoints(1).X = x1 - 6
                    ArrowPoints(1).Y = y1 + 1
                    ArrowPoints(2).X = x1 + 6
                    ArrowPoints(2).Y = y1 + 1
                    pic.DrawPolygon(pPen, ArrowPoints)

                    rectj = New RectangleF(x1 - 12, y1 - 15, 20, 20)
                    'linear gradiant brush definitions.
                    JoinGrHrSrcBrush = New Drawing2D.LinearGradientBrush(rectj, JoinColor, Color.White, Drawing2D.LinearGradientMode.BackwardDiagonal)
                    pic.FillPolygon(JoinGrHrSrcBrush, ArrowPoints, FillMode.Alternate)

                Else
                    If x1 <= x2 Then
                        ArrowPoints(0).X = x1 + 12
                        ArrowPoints(0).Y = y1
                        ArrowPoints(1).X = x1 - 4
                        ArrowPoints(1).Y = y1 - 6
                        ArrowPoints(2).X = x1 - 4
                        ArrowPoints(2).Y = y1 + 6
                        pic.DrawPolygon(pPen, ArrowPoints)

                        rectj = New RectangleF(x1 + 12, y1 + 6, 20, 20)
                        'linear gradiant brush definitions.
                        JoinGrHrSrcBrush = New Drawing2D.LinearGradientBrush(rectj, JoinColor, Color.White, Drawing2D.LinearGradientMode.BackwardDiagonal)
                        pic.FillPolygon(JoinGrHrSrcBrush, ArrowPoints, FillMode.Alternate)
                    Else
                        ArrowPoints(0).X = x1 - 18
                        ArrowPoints(0).Y = y1
                        ArrowPoints(1).X = x1 + 2
                        ArrowPoints(1).Y = y1 - 6
                        ArrowPoints(2).X = x1 + 2
                        ArrowPoints(2).Y = y1 + 6
                        pic.DrawPolygon(pPen, ArrowPoints)

                        rectj = New RectangleF(x1 - 25, y1 - 6, 20, 20)
                        'linear gradiant brush definitions.
                        JoinGrHrSrcBrush = New Drawing2D.LinearGradientBrush(rectj, JoinColor, Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
                        pic.FillPolygon(JoinGrHrSrcBrush, ArrowPoints, FillMode.Alternate)

                    End If
                End If
            Else
                ' The bar marker is three short strokes 1 px apart, 8 to 10 px from the end point,
                ' laid across the line.
                If Quadrant = 3 Then
                    pic.DrawLine(TopLineColor, x1 - 6, y1 - 10, x1 + 6, y1 - 10)
                    pic.DrawLine(UnderLineColor, x1 - 6, y1 - 9, x1 + 6, y1 - 9)
                    pic.DrawLine(TopLineColor, x1 - 6, y1 - 8, x1 + 6, y1 - 8)

                ElseIf Quadrant = 1 Then
                    pic.DrawLine(TopLineColor, x1 - 6, y1 + 10, x1 + 6, y1 + 10)
                    pic.DrawLine(UnderLineColor, x1 - 6, y1 + 9, x1 + 6, y1 + 9)
                    pic.DrawLine(TopLineColor, x1 - 6, y1 + 8, x1 + 6, y1 + 8)

                Else
                    If x2 <= x1 Then
                        pic.DrawLine(TopLineColor, x1 - 10, y1 - 6, x1 - 10, y1 + 6)
                        pic.DrawLine(UnderLineColor, x1 - 9, y1 - 10, x1 - 9, y1 + 10)
                        pic.DrawLine(TopLineColor, x1 - 8, y1 - 6, x1 - 8, y1 + 6)
                    Else
                        pic.DrawLine(TopLineColor, x1 + 10, y1 - 6, x1 + 10, y1 + 6)
                        pic.DrawLine(UnderLineColor, x1 + 9, y1 - 6, x1 + 9, y1 + 6)
                        pic.DrawLine(TopLineColor, x1 + 8, y1 - 6, x1 + 8, y1 + 6)
                    End If
                End If

            End If

            If JoinGrHrSrcBrush IsNot Nothing Then JoinGrHrSrcBrush.Dispose()
            JoinGrHrSrcBrush = Nothing

            If m_JoinToTableLevel.ToUpper = "MANY" Then
                If Quadrant = 3 Then

                    ArrowPoints(0).X = x2
                    ArrowPoints(0).Y = y2 + 36
                    ArrowPoints(1).X = x2 - 6
                    ArrowPoints(1).Y = y2 + 21
                    ArrowPoints(2).X = x2 + 6
                    ArrowPoints(2).Y = y2 + 21
                    pic.DrawPolygon(pPen, ArrowPoints)

                    rectj = New RectangleF(x2 + 12, y2 + 36, 20, 20)
                    'linear gradiant brush definitions.
                    JoinGrHrSrcBrush = New Drawing2D.LinearGradientBrush(rectj, JoinColor, Color.White, Drawing2D.LinearGradientMode.BackwardDiagonal)
                    pic.FillPolygon(JoinGrHrSrcBrush, ArrowPoints, FillMode.Alternate)

                ElseIf Quadrant = 1 Then
                    ArrowPoints(0).X = x2
                    ArrowPoints(0).Y = y2 - 15
                    ArrowPoints(1).X = x2 - 6
                    ArrowPoints(1).Y = y2 + 1
                    ArrowPoints(2).X = x2 + 6
                    ArrowPoints(2).Y = y2 + 1
                    pic.DrawPolygon(pPen, ArrowPoints)

                    rectj = New RectangleF(x2 - 12, y2 - 15, 20, 20)
                    'linear gradiant brush definitions.
                    JoinGrHrSrcBrush = New Drawing2D.LinearGradientBrush(rectj, JoinColor, Color.White, Drawing2D.LinearGradientMode.BackwardDiagonal)
                    pic.FillPolygon(JoinGrHrSrcBrush, ArrowPoints, FillMode.Alternate)

                Else
                    If x2 <= x1 Then
                        ArrowPoints(0).X = x2 + 12
                        ArrowPoints(0).Y = y2
                        ArrowPoints(1).X = x2 - 4
                        ArrowPoints(1).Y = y2 - 6
                        ArrowPoints(2).X = x2 - 4
                        ArrowPoints(2).Y = y2 + 6
                        pic.DrawPolygon(pPen, ArrowPoints)

                        rectj = New RectangleF(x2 + 12, y2 + 6, 20, 20)
                        'linear gradiant brush definitions.
                        JoinGrHrSrcBrush = New Drawing2D.LinearGradientBrush(rectj, JoinColor, Color.White, Drawing2D.LinearGradientMode.BackwardDiagonal)
                        pic.FillPolygon(JoinGrHrSrcBrush, ArrowPoints, FillMode.Alternate)
                    Else
                        ArrowPoints(0).X = x2 - 18
                        ArrowPoints(0).Y = y2
                        ArrowPoints(1).X = x2 - 3
                        ArrowPoints(1).Y = y2 - 6
                        ArrowPoints(2).X = x2 - 3
                        ArrowPoints(2).Y = y2 + 6
                        pic.DrawPolygon(pPen, ArrowPoints)

                        rectj = New RectangleF(x2 - 25, y2 - 6, 20, 20)
                        JoinGrHrSrcBrush = New Drawing2D.LinearGradientBrush(rectj, JoinColor, Color.White, Drawing2D.LinearGradientMode.ForwardDiagonal)
                        pic.FillPolygon(JoinGrHrSrcBrush, ArrowPoints, FillMode.Alternate)

                    End If
                End If
            Else
                If Quadrant = 3 Then
                    pic.DrawLine(TopLineColor, x2 - 6, y2 - 10, x2 + 6, y2 - 10)
                    pic.DrawLine(UnderLineColor, x2 - 6, y2 - 9, x2 + 6, y2 - 9)
                    pic.DrawLine(TopLineColor, x2 - 6, y2 - 8, x2 + 6, y2 - 8)

                ElseIf Quadrant = 1 Then
                    pic.DrawLine(TopLineColor, x2 - 6, y2 + 18, x2 + 6, y2 + 18)
                    pic.DrawLine(UnderLineColor, x2 - 6, y2 + 17, x2 + 6, y2 + 17)
                    pic.DrawLine(TopLineColor, x2 - 6, y2 + 16, x2 + 6, y2 + 16)

                Else
                    If x1 <= x2 Then
                        pic.DrawLine(TopLineColor, x2 - 10, y2 - 6, x2 - 10, y2 + 6)
                        pic.DrawLine(UnderLineColor, x2 - 9, y2 - 10, x2 - 9, y2 + 10)
                        pic.DrawLine(TopLineColor, x2 - 8, y2 - 6, x2 - 8, y2 + 6)
                    Else
                        pic.DrawLine(TopLineColor, x2 + 10, y2 - 6, x2 + 10, y2 + 6)
                        pic.DrawLine(UnderLineColor, x2 + 9, y2 - 6, x2 + 9, y2 + 6)
                        pic.DrawLine(TopLineColor, x2 + 8, y2 - 6, x2 + 8, y2 + 6)
                    End If
                End If
            End If

        End If

        'Get difference between the end points of the line
        dX = x2 - x1
        dY = y2 - y1
        'Add squared value for each point to get the hypotenuse
        hyp = CInt(Sqrt(dX * dX + dY * dY))
        ' Equal end points give hyp 0. Using 1 avoids the division and leaves a zero-size band.
        If hyp <= 0 Then hyp = 1
        'Convert the distances to a unit vector
        dX = CInt(dX / hyp)
        dY = CInt(dY / hyp)
        'Get point on left of line and multiply by length
        x = -dY - dX
        y = dX - dY
        x *= length
        y *= length
        x1Bot = x1 + x
        y1Bot = y1 + y
        x2Bot = x2 + x
        y2Bot = y2 + y
        'Get point on right of line and multiply by length
        x = (dY - dX) * length
        y = (-dX - dY) * length
        x1Top = x1 + x
        y1Top = y1 + y
        x2Top = x2 + x
        y2Top = y2 + y
        'Create polygon for drawing
        Points(0).X = x1Top
        Points(0).Y = y1Top
        Points(1).X = x2Top
        Points(1).Y = y2Top
        Points(2).X = x2Bot
        Points(2).Y = y2Bot
        Points(3).X = x1Bot
        Points(3).Y = y1Bot
        Points(4).X = x1Top
        Points(4).Y = y1Top

        'failing to reset the hotspot will cause join icons to be highlighted in batch link builder,
        'creating a flash effect each time join crit builder is opened and closed....
        HotSpot.Reset()
        HotSpot.AddPolygon(Points)

        'Mark ends of line with a small black rectangle.
        'the end points of the join line is adjusted depending on which quadrant the line is drawn in.
        If DrawGrabHandles Then
            'now that the join icon is drawn, reassign the default pen coloring 
            'so the grab handles render correct.
            pPen.Color = SaveGrabHandleColor
            JoinColor = SaveGrabHandleColor
            GrabHandle = New Pen(Color.Black)  'system.drawing.pen
            GrabHandle.Width = 1.0F
            ' An 8 by 8 outline covers 9 pixels a side. The 7 by 7 white fill starting 1 px in
            ' leaves a 1 px black border.
            Select Case Quadrant
                Case 1
                    pic.DrawRectangle(GrabHandle, x1 - 4, y1 - 4, 8, 8) 'draw rectangle of points to join icon and join to.
                    pic.FillRectangle(Brushes.White, x1 - 3, y1 - 3, 7, 7) 'fill rectangles with white paint brush.
                    pic.DrawRectangle(GrabHandle, x2 - 4, y2 + 10, 8, 8) 'draw rectangle of points to join icon and join to.
                    pic.FillRectangle(Brushes.White, x2 - 3, y2 + 11, 7, 7) 'fill rectangles with white paint brush.
                Case 2
                    pic.DrawRectangle(GrabHandle, x1 - 2, y1 - 4, 8, 8) 'draw rectangle of points to join icon and join to.
                    pic.FillRectangle(Brushes.White, x1 - 1, y1 - 3, 7, 7) 'fill rectangles with white paint brush.
                    pic.DrawRectangle(GrabHandle, x2 - 10, y2 - 4, 8, 8) 'draw rectangle of points to join icon and join to.
                    pic.FillRectangle(Brushes.White, x2 - 9, y2 - 3, 7, 7) 'fill rectangles with white paint brush.
                Case 3
                    pic.DrawRectangle(GrabHandle, x1 - 4, y1 + 24, 8, 8) 'draw rectangle of points to join icon and join to.
                    pic.FillRectangle(Brushes.White, x1 - 3, y1 + 25, 7, 7) 'fill rectangles with white paint brush.
                    pic.DrawRectangle(GrabHandle, x2 - 4, y2 - 4, 8, 8) 'draw rectangle of points to join icon and join to.
                    pic.FillRectangle(Brushes.White, x2 - 3, y2 - 3, 7, 7) 'fill rectangles with white paint brush.
                Case 4
                    pic.DrawRectangle(GrabHandle, x1 - 10, y1 - 4, 8, 8) 'draw rectangle of points to join icon and join to.
                    pic.FillRectangle(Brushes.White, x1 - 9, y1 - 3, 7, 7) 'fill rectangles with white paint brush.
                    pic.DrawRectangle(GrabHandle, x2 - 2, y2 - 4, 8, 8) 'draw rectangle of points to join icon and join to.
                    pic.FillRectangle(Brushes.White, x2 - 1, y2 - 3, 7, 7) 'fill rectangles with white paint brush.
            End Select
            GrabHandle.Dispose()

        End If
        pPen.Color = SaveLineColor

        If JoinGrHrSrcBrush IsNot Nothing Then JoinGrHrSrcBrush.Dispose()
        NormLineColor.Dispose()
        TopLineColor.Dispose()
        UnderLineColor.Dispose()
        FillBrush.Dispose()
        JoinTextFont.Dispose()
        JoinTextFontFamily.Dispose()

    End Sub
    ''' <summary>
    ''' Draws a 20 px diamond centred on (CenterX, CenterY), with shaded triangular halves for outer
    ''' and cross joins. x1 and x2 are the line's start and end x, used only to decide which half
    ''' faces which table.
    ''' </summary>
    Public Sub DrawJoinIndicator(ByVal pic As Graphics, ByVal JoinType As JoinTypes, ByVal CenterX As Integer, ByVal CenterY As Integer, ByVal x1 As Integer, ByVal x2 As Integer)
        Dim SQUARE_WIDTH As Integer = 20
        Dim SQUARE_HALF As Integer = CInt(SQUARE_WIDTH / 2)
        Dim linePen As Pen = New Pen(Color.Black)
        'rectJ is a rectangle that will be used to pass to a linear gradiant brush definition.
        Dim rectJ As RectangleF = New RectangleF
        'JoinColor is the color used for the gradient fill of the center join shape.
        Dim JoinColor As Color = Color.Red
        'FillColor is the color for the gradient fill of the left and right halves.
        Dim FillColor As Color = Color.Red
        'This variable carries the 'outer left or right' or 'none' join type condition.
        Dim LeftRightNoneArticle As String = "NONE"
        Dim JoinTextFont As Font
        Dim JoinTextFontFamily As FontFamily
        Dim SolidWhiteBrush As SolidBrush
        'Polygon verticies at the corners of the join icon.
        Dim x1r, y1r, x2r, y2r, x3r, y3r, x4r, y4r As Integer
        'Polygon verticies at the side centers of the join icon.
        Dim x1t, y1t, x2t, y2t, x3t, y3t, x4t, y4t As Integer
        Dim SrcBrush As System.Drawing.Drawing2D.LinearGradientBrush
        Dim ArrowPoints() As PointF

        JoinTextFontFamily = New FontFamily("Arial")
        JoinTextFont = New Font(JoinTextFontFamily, 7.0!, System.Drawing.FontStyle.Bold)

        SolidWhiteBrush = New SolidBrush(Color.White)


        'Set square coordinates relative to the center of the join line.
        'The quadrant doesn't matter.
        'Top left
        x1r = CenterX - SQUARE_HALF : y1r = CenterY - SQUARE_HALF
        'Top right
        x2r = CenterX + SQUARE_HALF : y2r = CenterY - SQUARE_HALF
        'Bottom Left
        x3r = CenterX - SQUARE_HALF : y3r = CenterY + SQUARE_HALF
        'Bottom right
        x4r = CenterX + SQUARE_HALF : y4r = CenterY + SQUARE_HALF
        'Center top, center bottom, center left, center right.
        'Center/top
        x1t = CenterX : y1t = CenterY - SQUARE_HALF
        'Center/bottom
        x2t = CenterX : y2t = CenterY + SQUARE_HALF
        'Center/left
        x3t = CenterX - SQUARE_HALF : y3t = CenterY
        'Center/right
        x4t = CenterX + SQUARE_HALF : y4t = CenterY

        ' A left outer join shades the half facing x1, the line's start, and a right outer join
        ' shades the half facing x2. A cross join shades both halves and an inner join neither. A
        ' union keeps NONE from the declaration and also shades neither.
        If JoinType = JoinTypes.InnerJoin Or JoinType = JoinTypes.CrossJoin Then
            LeftRightNoneArticle = "NONE"
        ElseIf JoinType = JoinTypes.LeftOuterJoin Then
            If x1 <= x2 Then
                'draw triangle for left outer join only.
                LeftRightNoneArticle = "LEFT"
            Else
                LeftRightNoneArticle = "RIGHT"
            End If
        ElseIf JoinType = JoinTypes.RightOuterJoin Then
            If x2 <= x1 Then
                'Draw triangle for right outer join only.
                LeftRightNoneArticle = "LEFT"
            Else
                LeftRightNoneArticle = "RIGHT"
            End If
        End If

        'Redefine empty ArrowPoints array with exactly 5 elements of type point.
        ReDim ArrowPoints(4)

        If LeftRightNoneArticle = "LEFT" Or JoinType = JoinTypes.CrossJoin Then
            'Draw the left half of the join icon.
            ArrowPoints(0).X = x1r : ArrowPoints(0).Y = y1r
            ArrowPoints(1).X = x1t : ArrowPoints(1).Y = y1t
            ArrowPoints(2).X = x2t : ArrowPoints(2).Y = y2t
            ArrowPoints(3).X = x3r : ArrowPoints(3).Y = y3r
            ArrowPoints(4).X = x1r : ArrowPoints(4).Y = y1r

            ' The gradient box is only the top 10 px at the icon's left. The brush tiles, so the
            ' ramp repeats every 10 px down the half.
            rectJ.X = x1r
            rectJ.Y = y2r
            rectJ.Width = SQUARE_HALF
            rectJ.Height = SQUARE_HALF


            SrcBrush = New Drawing2D.LinearGradientBrush(rectJ, FillColor, Color.White, Drawing2D.LinearGradientMode.Vertical)
            'Draw the frame of the left half.
            pic.DrawPolygon(Pens.DarkGray, ArrowPoints)
            'Fill the left half with the red fill.
            pic.FillPolygon(SrcBrush, ArrowPoints)
            SrcBrush.Dispose()
        End If
        If LeftRightNoneArticle = "RIGHT" Or JoinType = JoinTypes.CrossJoin Then
            'Draw the right half of the join icon.
            ArrowPoints(0).X = x1t : ArrowPoints(0).Y = y1t
            ArrowPoints(1).X = x2r : ArrowPoints(1).Y = y2r
            ArrowPoints(2).X = x4r : ArrowPoints(2).Y = y4r
            ArrowPoints(3).X = x2t : ArrowPoints(3).Y = y2t
            ArrowPoints(4).X = x1t : ArrowPoints(4).Y = y1t

            rectJ.X = x1t
            rectJ.Y = y1t
            rectJ.Width = SQUARE_HALF
            rectJ.Height = SQUARE_HALF

            SrcBrush = New Drawing2D.LinearGradientBrush(rectJ, FillColor, Color.White, Drawing2D.LinearGradientMode.Vertical)
            'Draw the frame of the right half.
            pic.DrawPolygon(Pens.DarkGray, ArrowPoints)
            'Fill the right half with the red fill.
            pic.FillPolygon(SrcBrush, ArrowPoints)
            SrcBrush.Dispose()
        End If

        'Draw the center join shape.
        ArrowPoints(0).X = x1t : ArrowPoints(0).Y = y1t
        ArrowPoints(1).X = x3t : ArrowPoints(1).Y = y3t
        ArrowPoints(2).X = x2t : ArrowPoints(2).Y = y2t
        ArrowPoints(3).X = x4t : ArrowPoints(3).Y = y4t
        ArrowPoints(4).X = x1t : ArrowPoints(4).Y = y1t

        rectJ.X = x1r
        rectJ.Y = y2r
        rectJ.Width = SQUARE_WIDTH
        rectJ.Height = SQUARE_WIDTH

        SrcBrush = New Drawing2D.LinearGradientBrush(rectJ, JoinColor, Color.White, Drawing2D.LinearGradientMode.Vertical)
        'Draw the frame of the inner join symbol.
        pic.DrawPolygon(linePen, ArrowPoints)
        'Fill the join frame with the red fill.
        pic.FillPolygon(SrcBrush, ArrowPoints)
        SrcBrush.Dispose()
        ' The white stroke along the upper-left edge gives the diamond a highlight.
        pic.DrawLine(Pens.White, x1t, y1t, x3t, y3t)


        ' The letter follows m_JoinType, while the halves follow the JoinType argument.
        ' DrawArrow45 passes m_JoinType, so the two agree there.
        If m_ShowQueryJoinText Then
            'Define which letters are used to show the text version of the type of join it is.
            Select Case m_JoinType
                Case JoinTypes.CrossJoin
                    'Cross Join - F
                    pic.DrawString("F", JoinTextFont, SolidWhiteBrush, x3t + 6, y3t - 5)
                Case JoinTypes.InnerJoin
                    'Inner Join - I
                    pic.DrawString("I", JoinTextFont, SolidWhiteBrush, x3t + 8, y3t - 5)
                Case JoinTypes.LeftOuterJoin
                    'Left Outer Join - L
                    pic.DrawString("L", JoinTextFont, SolidWhiteBrush, x3t + 6, y3t - 5)
                Case JoinTypes.RightOuterJoin
                    'Right Outer Join - R
                    pic.DrawString("R", JoinTextFont, SolidWhiteBrush, x3t + 6, y3t - 5)
                Case JoinTypes.Union
                    'Union Join - U
                    pic.DrawString("U", JoinTextFont, SolidWhiteBrush, x3t + 6, y3t - 5)
            End Select
        End If
        linePen.Dispose()
        SolidWhiteBrush.Dispose()
        JoinTextFont.Dispose()
        JoinTextFontFamily.Dispose()
    End Sub

    Public Function InHotSpot(ByVal x As Integer, ByVal y As Integer) As Boolean
        ' Returns False until a line has been drawn, since HotSpot starts as an empty path. It
        ' reflects the last draw rather than the current end points.
        Return HotSpot.IsVisible(x, y)
    End Function
    ''' <summary>
    ''' Sets non-serialized members (those referring to external classes) from existing graphics object.
    ''' </summary>
    ''' <param name="pGraphics">Graphics object from form.</param>
    ''' <remarks></remarks>
    Public Overridable Sub SetExternalMembers(ByVal pGraphics As Graphics)
        m_Graphics = pGraphics
    End Sub
#Region " New ML Serialization functions. "
    ''' <summary>
    ''' Deserialize classes with custom serialized members.
    ''' </summary>
    ''' <param name="info">Serialization info object.</param>
    ''' <param name="context">Streaming context.</param>
    ''' <remarks></remarks>
    Public Sub Deserialize(ByRef info As SerializationInfo, ByRef context As StreamingContext)
        ' Any failure, not only a missing entry, leaves xmlLineObject Nothing. Both
        ' InitializeSerializedMembers and SyncronizeSerializedMembers dereference it, so it must
        ' be checked for Nothing before either is called.
        Try
            'Deserialize the custom objects found in this document.
            xmlLineObject = CType(info.GetValue("xmlLineObject", GetType(xmlLine)), xmlLine)
        Catch ex As Exception
            'If for some reason the latter value is not found, assign empty values because the read file
            'is probably a version of the application saved before these added values were implemented.
            xmlLineObject = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Serialize classes with custom serialized members.
    ''' </summary>
    ''' <param name="info">Serialization info object.</param>
    ''' <param name="context">Streaming context.</param>
    ''' <remarks></remarks>
    Public Sub Serialize(ByRef info As SerializationInfo, ByRef context As StreamingContext)
        'Serialize the custom members (non-serialized objects) found in later versions of the query designer.
        info.AddValue("xmlLineObject", xmlLineObject)
    End Sub
    ''' <summary>
    ''' Moves object down.
    ''' </summary>
    ''' <param name="AddPx">Distance to move object.</param>
    ''' <remarks></remarks>
    Public Sub MoveObjectDown(ByVal AddPx As Integer)
        ' Only the stored ends move. HotSpot keeps the old band until the next draw.
        m_Y1 += AddPx
        m_Y2 += AddPx
    End Sub
    ''' <summary>
    ''' Moves object right.
    ''' </summary>
    ''' <param name="AddPx">Distance to move object.</param>
    ''' <remarks></remarks>
    Public Sub MoveObjectRight(ByVal AddPx As Integer)
        m_X1 += AddPx
        m_X2 += AddPx
    End Sub
    ''' <summary>
    ''' Copies this object's member values to the serializable object.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SyncronizeSerializedMembers()
        ' Only these fields are copied into xmlLineObject. The join type, the table levels and the
        ' ER and join-text flags are not copied here.
        xmlLineObject.m_X1 = m_X1
        xmlLineObject.m_X2 = m_X2
        xmlLineObject.m_Y1 = m_Y1
        xmlLineObject.m_Y2 = m_Y2
        xmlLineObject.m_ShowArrow = m_ShowArrow
        xmlLineObject.m_ShowGrabHandles = m_ShowGrabHandles
        xmlLineObject.m_ArrowLength = m_ArrowLength
        xmlLineObject.m_LineToIconOffset = m_LineToIconOffset
        xmlLineObject.m_Width = m_Width
        ' m_Color is refreshed from the pen first, so a value set only through the Color property
        ' is not what gets saved.
        m_Color = m_Pen.Color
        xmlLineObject.m_Color = m_Color
        ' Both forms are stored, but InitializeSerializedMembers reads back only the ARGB integer.
        xmlLineObject.m_ArgBColor = m_Color.ToArgb
    End Sub
    ''' <summary>
    ''' Copies de-serialized values to this object's member values.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub InitializeSerializedMembers()
        m_X1 = xmlLineObject.m_X1
        m_X2 = xmlLineObject.m_X2
        m_Y1 = xmlLineObject.m_Y1
        m_Y2 = xmlLineObject.m_Y2
        m_ShowArrow = xmlLineObject.m_ShowArrow
        m_ShowGrabHandles = xmlLineObject.m_ShowGrabHandles
        m_ArrowLength = xmlLineObject.m_ArrowLength
        m_LineToIconOffset = xmlLineObject.m_LineToIconOffset
        m_Width = xmlLineObject.m_Width
        ' The pen width comes from m_Width, which stays 0 unless PenWidth was assigned before
        ' saving.
        m_Pen.Width = m_Width
        ' FromArgb gives an unnamed colour, so a reloaded Color.Blue no longer compares equal to
        ' Color.Blue.
        m_Color = Color.FromArgb(xmlLineObject.m_ArgBColor)
        m_Pen.Color = m_Color
    End Sub
#End Region
End Class
End Namespace
