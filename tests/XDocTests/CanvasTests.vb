Imports System.Drawing
Imports System.Windows.Forms
Imports XDoc.CRDocument
Imports Xunit

''' <summary>The design document as the canvas of the designer's job window.</summary>
Public Class CanvasTests

    <Fact>
    Public Sub DroppedStepsConnectDrawAndLeaveWithTheirConnectors()
        Using f As New Form With {.Size = New Size(600, 400)}, p As New Panel With {.Dock = DockStyle.Fill}, images As New ImageList
            images.Images.Add(New Bitmap(32, 32))
            f.Controls.Add(p)
            f.Show()
            Dim d As New XDocument("Canvas", p, Nothing, Nothing, 600, Nothing)
            Dim attached As Integer = 0
            AddHandler d.ConnectorAttached, Sub() attached += 1
            Dim a As CRObjectIcon = d.AddCRObjectIcon(images, images, False, "EXEC", p.PointToScreen(New Point(41, 38)).X, p.PointToScreen(New Point(41, 38)).Y)
            Dim b As CRObjectIcon = d.AddCRObjectIcon(images, images, False, "RUNSQL", p.PointToScreen(New Point(300, 40)).X, p.PointToScreen(New Point(300, 40)).Y)
            Assert.Equal(New Point(40, 40), New Point(a.Left, a.Top))
            Assert.Equal(2, p.Controls.Count)
            Assert.True(b.IsSelected)
            Assert.False(a.IsSelected)

            Assert.NotNull(d.AddConnector(a, b))
            Assert.Null(d.AddConnector(b, a))
            Assert.Equal(2, attached)
            Using bmp As New Bitmap(600, 400), g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                d.ReDrawConnectors(g)
                Dim c As Connections = d.ConnectionArray(0)
                Assert.Equal(1, c.LastQuadrant)
                Dim mid As New Point((c.X1 + c.X2) \ 2, (c.Y1 + c.Y2) \ 2)
                Assert.NotEqual(Color.White.ToArgb, bmp.GetPixel(mid.X, mid.Y).ToArgb)
                Assert.True(c.InHotSpot(mid.X, mid.Y))
                Assert.False(c.InHotSpot(mid.X, mid.Y + 40))
            End Using

            a.DeleteCRObject()
            Assert.Equal(0, d.ConnectionArray.Count)
            Assert.Equal(1, p.Controls.Count)
            Assert.False(b.IsConnected)
            Assert.True(d.DocumentChanged)
        End Using
    End Sub

End Class
