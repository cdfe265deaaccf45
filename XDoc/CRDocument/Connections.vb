Imports System.Drawing.Drawing2D
Imports System.Xml.Serialization

Namespace CRDocument

    ''' <summary>
    ''' A connector line between two steps, drawn as an arrow from the first to the second. It remembers where it
    ''' was drawn last (its end points and the quadrant the arrow pointed to) so a click can be tested against it.
    ''' </summary>
    Public Class cLine
        ''' <summary>SequenceJob: one colour, the order steps run in. ETLJobMappingIcons: the colour tells the
        ''' flow of rows (input, reference, output, join file).</summary>
        Public Enum Strategies
            SequenceJob
            ETLJobMappingIcons
        End Enum
        Public Enum cIOTypes
            eOutput
            eInput
            eReference
            JoinFile
        End Enum

        Private Const HandleSize As Integer = 6
        Private Const IconClearance As Integer = 22
        Private Const HotSpotWidth As Integer = 4
        Private m_Drawn As Boolean

        <XmlIgnore()> Public X1, Y1, X2, Y2 As Integer
        <XmlIgnore()> Public Graphics As Graphics
        <XmlIgnore()> Public Property ShowGrabHandles() As Boolean
        <XmlIgnore()> Public Property LastQuadrant() As Integer
        Public Property IOType() As cIOTypes

        ''' <summary>Sets the end points from the centres of the two steps and works out the quadrant (1 right, 2
        ''' below, 3 left, 4 above) the second lies in as seen from the first.</summary>
        Public Sub SetEnds(ByVal FromX As Integer, ByVal FromY As Integer, ByVal ToX As Integer, ByVal ToY As Integer)
            Dim dx As Integer = ToX - FromX, dy As Integer = ToY - FromY
            Dim len As Double = Math.Max(1, Math.Sqrt(dx * dx + dy * dy))
            Dim cut As Double = Math.Min(IconClearance, len / 3)
            X1 = CInt(FromX + dx * cut / len) : Y1 = CInt(FromY + dy * cut / len)
            X2 = CInt(ToX - dx * cut / len) : Y2 = CInt(ToY - dy * cut / len)
            If Math.Abs(dx) >= Math.Abs(dy) Then
                LastQuadrant = If(dx >= 0, 1, 3)
            Else
                LastQuadrant = If(dy >= 0, 2, 4)
            End If
        End Sub

        ''' <summary>Draws the line with its arrow head (and grab handles when selected) onto Graphics; from then on
        ''' InHotSpot tests points against it.</summary>
        Public Sub DrawArrow(ByVal Quadrant As Integer, ByVal Strategy As Strategies)
            LastQuadrant = Quadrant
            Dim c As Color = Color.Navy
            Dim dash As DashStyle = DashStyle.Solid
            If Strategy = Strategies.ETLJobMappingIcons Then
                Select Case IOType
                    Case cIOTypes.eInput : c = Color.DarkGreen
                    Case cIOTypes.eReference : c = Color.DarkOrange : dash = DashStyle.Dash
                    Case cIOTypes.eOutput : c = Color.Blue
                    Case cIOTypes.JoinFile : c = Color.Purple : dash = DashStyle.DashDot
                End Select
            End If
            m_Drawn = True
            If Graphics Is Nothing Then Exit Sub
            Using p As New Pen(c, 2)
                p.DashStyle = dash
                p.CustomEndCap = New AdjustableArrowCap(4, 5)
                Graphics.DrawLine(p, X1, Y1, X2, Y2)
            End Using
            If ShowGrabHandles Then
                For Each pt As Point In {New Point(X1, Y1), New Point(X2, Y2)}
                    Graphics.FillRectangle(Brushes.Black, pt.X - HandleSize \ 2, pt.Y - HandleSize \ 2, HandleSize, HandleSize)
                Next
            End If
        End Sub

        ''' <summary>True when the point is within a few pixels of the line as it was drawn last.</summary>
        Public Function InHotSpot(ByVal X As Integer, ByVal Y As Integer) As Boolean
            If Not m_Drawn Then Return False
            Dim dx As Double = X2 - X1, dy As Double = Y2 - Y1
            Dim len2 As Double = dx * dx + dy * dy
            Dim t As Double = If(len2 = 0, 0, Math.Max(0, Math.Min(1, ((X - X1) * dx + (Y - Y1) * dy) / len2)))
            Dim px As Double = X1 + t * dx - X, py As Double = Y1 + t * dy - Y
            Return px * px + py * py <= HotSpotWidth * HotSpotWidth
        End Function
    End Class

    ''' <summary>A connector of a design: from one step to another by their keys.</summary>
    Public Class Connections
        Inherits cLine
        Public Property FromCRObject() As String = ""
        Public Property ToCRObject() As String = ""
        Public Property ConnectionKey() As String = ""
    End Class

    ''' <summary>The connectors of a design, found by their key.</summary>
    Public Class CRCollectionConnections
        Inherits CollectionBase

        Public Function Add(ByVal Value As Connections) As Connections
            InnerList.Add(Value)
            Return Value
        End Function

        Default Public ReadOnly Property Item(ByVal idx As Integer) As Connections
            Get
                Return CType(InnerList(idx), Connections)
            End Get
        End Property

        Public Function ItemData(ByVal Key As String) As Connections
            For Each c As Connections In InnerList
                If c.ConnectionKey = Key Then Return c
            Next
            Return Nothing
        End Function

        ''' <summary>Removes the connector with this key.</summary>
        Public Sub Remove(ByVal Key As String)
            Dim c As Connections = ItemData(Key)
            If c IsNot Nothing Then InnerList.Remove(c)
        End Sub
    End Class

End Namespace
