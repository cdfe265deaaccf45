' Stand-in for Infragistics.Win.UltraWinChart (no registry serves Infragistics; Mono's own chart control throws
' NotImplementedException): a column chart of its bound table drawn with GDI+. Each numeric column is an item on the X
' axis (its name as the label), each row a series named by its first text column; titles, legend, grid lines, label
' formats and the linear colour model as the designer sets them, and the empty-chart text while there is no data.
Imports System.Data
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Infragistics.UltraChart.Shared.Styles
    Public Enum ColorModels
        [Default]
        CustomLinear
    End Enum
End Namespace

Namespace Infragistics.Win.UltraWinChart

    Public Class GridLinesAppearance
        Public Property Color As Color = Color.Gray
        Public Property Visible As Boolean = True
    End Class

    Public Class AxisLabelsAppearance
        ''' <summary>The label text; "&lt;DATA_VALUE:format&gt;" stands for the value in that number format.</summary>
        Public Property ItemFormatString As String = "<DATA_VALUE:0.##>"
    End Class

    Public Class AxisAppearance
        Public Property Extent As Integer
        Public Property TickmarkInterval As Double
        Public ReadOnly Property MajorGridLines As New GridLinesAppearance
        Public ReadOnly Property MinorGridLines As New GridLinesAppearance With {.Visible = False}
        Public ReadOnly Property Labels As New AxisLabelsAppearance
    End Class

    Public Class AxisCollection
        Public ReadOnly Property X As New AxisAppearance
        Public ReadOnly Property Y As New AxisAppearance
        Public ReadOnly Property Z As New AxisAppearance
    End Class

    Public Class ColorModelAppearance
        Public Property ColorBegin As Color = Color.SteelBlue
        Public Property ModelStyle As Infragistics.UltraChart.Shared.Styles.ColorModels
    End Class

    Public Class LegendAppearance
        Public Property SpanPercentage As Integer = 20
        Public Property Visible As Boolean
    End Class

    Public Class TitleAppearance
        Public Property Text As String = ""
        Public Property Extent As Integer
        Public Property HorizontalAlign As StringAlignment = StringAlignment.Center
        Public Property VerticalAlign As StringAlignment = StringAlignment.Center
        Public Property Visible As Boolean = True
    End Class

    Public Class ChartData
        Private ReadOnly m_Chart As UltraChart

        Friend Sub New(chart As UltraChart)
            m_Chart = chart
        End Sub

        Public Property DataSource As Object

        ''' <summary>Takes the data source's current rows and redraws.</summary>
        Public Sub DataBind()
            m_Chart.Bind(DataSource)
        End Sub
    End Class

    Public Class UltraChart
        Inherits ScrollableControl

        Private m_Table As DataTable

        Public ReadOnly Property Axis As New AxisCollection
        Public ReadOnly Property ColorModel As New ColorModelAppearance
        Public ReadOnly Property Legend As New LegendAppearance
        Public ReadOnly Property TitleTop As New TitleAppearance
        Public ReadOnly Property TitleLeft As New TitleAppearance With {.Visible = False}
        Public ReadOnly Property TitleBottom As New TitleAppearance
        Public ReadOnly Property Data As ChartData
        Public Property EmptyChartText As String = ""

        Public Sub New()
            Data = New ChartData(Me)
            DoubleBuffered = True
            ResizeRedraw = True
            BackColor = Color.White
        End Sub

        Friend Sub Bind(source As Object)
            Dim t As DataTable = TryCast(source, DataTable)
            If t Is Nothing AndAlso TypeOf source Is DataView Then t = DirectCast(source, DataView).ToTable()
            If t Is Nothing AndAlso TypeOf source Is DataSet AndAlso DirectCast(source, DataSet).Tables.Count > 0 Then t = DirectCast(source, DataSet).Tables(0)
            m_Table = If(t Is Nothing, Nothing, t.Copy())
            Invalidate()
        End Sub

        ''' <summary>Replaces the &lt;TODAY_DATETIME:format&gt; and &lt;DATA_VALUE:format&gt; tokens of a title or label.</summary>
        Private Shared Function Expand(template As String, value As Double) As String
            Return System.Text.RegularExpressions.Regex.Replace(template, "<(TODAY_DATETIME|DATA_VALUE):\s*([^>]*)>",
                Function(m) If(m.Groups(1).Value = "DATA_VALUE", value.ToString(m.Groups(2).Value), Now.ToString(m.Groups(2).Value)))
        End Function

        Private Shared Function IsNumeric(t As Type) As Boolean
            Select Case Type.GetTypeCode(t)
                Case TypeCode.Byte, TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal,
                     TypeCode.SByte, TypeCode.UInt16, TypeCode.UInt32, TypeCode.UInt64
                    Return True
            End Select
            Return False
        End Function

        Private Function SeriesColor(i As Integer, count As Integer) As Color
            Dim b As Color = ColorModel.ColorBegin
            Dim e As Color = Color.FromArgb(b.R \ 3, b.G \ 3, b.B \ 3)
            Dim f As Double = If(count <= 1, 0, i / (count - 1))
            Return Color.FromArgb(CInt(b.R + (CInt(e.R) - b.R) * f), CInt(b.G + (CInt(e.G) - b.G) * f), CInt(b.B + (CInt(e.B) - b.B) * f))
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim area As Rectangle = ClientRectangle
            area.Inflate(-4, -4)
            Dim lineH As Integer = Font.Height + 6
            Dim center As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
            If TitleTop.Visible AndAlso TitleTop.Text <> "" Then
                Dim h As Integer = If(TitleTop.Extent > 0, TitleTop.Extent, lineH)
                g.DrawString(Expand(TitleTop.Text, 0), Font, Brushes.Black, New RectangleF(area.X, area.Y, area.Width, h), New StringFormat With {.Alignment = TitleTop.HorizontalAlign, .LineAlignment = StringAlignment.Center})
                area = New Rectangle(area.X, area.Y + h, area.Width, area.Height - h)
            End If
            If TitleBottom.Visible AndAlso TitleBottom.Text <> "" Then
                Dim h As Integer = If(TitleBottom.Extent > 0, TitleBottom.Extent, lineH)
                g.DrawString(Expand(TitleBottom.Text, 0), Font, Brushes.Gray, New RectangleF(area.X, area.Bottom - h, area.Width, h), New StringFormat With {.Alignment = TitleBottom.HorizontalAlign, .LineAlignment = StringAlignment.Center})
                area.Height -= h
            End If
            If TitleLeft.Visible AndAlso TitleLeft.Text <> "" Then
                Dim w As Integer = If(TitleLeft.Extent > 0, TitleLeft.Extent, lineH)
                Dim state As Drawing2D.GraphicsState = g.Save()
                g.TranslateTransform(area.X, area.Bottom)
                g.RotateTransform(-90)
                g.DrawString(Expand(TitleLeft.Text, 0), Font, Brushes.Black, New RectangleF(0, 0, area.Height, w), New StringFormat With {.Alignment = TitleLeft.HorizontalAlign, .LineAlignment = StringAlignment.Center})
                g.Restore(state)
                area = New Rectangle(area.X + w, area.Y, area.Width - w, area.Height)
            End If
            Dim values As New List(Of DataColumn)
            Dim labelCol As DataColumn = Nothing
            If m_Table IsNot Nothing Then
                For Each c As DataColumn In m_Table.Columns
                    If IsNumeric(c.DataType) Then
                        values.Add(c)
                    ElseIf labelCol Is Nothing Then
                        labelCol = c
                    End If
                Next
            End If
            If m_Table Is Nothing OrElse m_Table.Rows.Count = 0 OrElse values.Count = 0 Then
                g.DrawString(EmptyChartText, Font, Brushes.Gray, area, center)
                Return
            End If
            Dim series As Integer = m_Table.Rows.Count
            If Legend.Visible Then
                Dim w As Integer = area.Width * Legend.SpanPercentage \ 100
                Dim lr As New Rectangle(area.Right - w, area.Y, w, area.Height)
                Dim names As New List(Of String)
                If series = 1 Then
                    names = values.ConvertAll(Function(c) c.ColumnName)
                Else
                    For i As Integer = 0 To series - 1
                        names.Add(If(labelCol Is Nothing, "Series " & (i + 1), Convert.ToString(m_Table.Rows(i)(labelCol))))
                    Next
                End If
                For i As Integer = 0 To names.Count - 1
                    Dim y As Integer = lr.Y + 4 + i * lineH
                    If y + lineH > lr.Bottom Then Exit For
                    Using b As New SolidBrush(SeriesColor(i, names.Count))
                        g.FillRectangle(b, lr.X + 4, y + 3, 10, 10)
                    End Using
                    g.DrawString(names(i), Font, Brushes.Black, New RectangleF(lr.X + 18, y, lr.Width - 20, lineH))
                Next
                area.Width -= w
            End If
            Dim max As Double = 0
            For Each r As DataRow In m_Table.Rows
                For Each c As DataColumn In values
                    If Not IsDBNull(r(c)) Then max = Math.Max(max, Convert.ToDouble(r(c)))
                Next
            Next
            If max <= 0 Then max = 1
            Dim yLabelW As Integer = If(Axis.Y.Extent > 0, Axis.Y.Extent, 50)
            Dim xLabelH As Integer = If(Axis.X.Extent > 0, Axis.X.Extent, lineH)
            Dim plot As New Rectangle(area.X + yLabelW, area.Y + 4, area.Width - yLabelW - 4, area.Height - xLabelH - 4)
            If plot.Width <= 10 OrElse plot.Height <= 10 Then Return
            Const Ticks As Integer = 5
            Dim right As New StringFormat With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
            For i As Integer = 0 To Ticks
                Dim v As Double = max * i / Ticks
                Dim y As Single = CSng(plot.Bottom - plot.Height * i / Ticks)
                If Axis.Y.MajorGridLines.Visible Then
                    Using p As New Pen(Axis.Y.MajorGridLines.Color)
                        g.DrawLine(p, plot.Left, y, plot.Right, y)
                    End Using
                End If
                g.DrawString(Expand(Axis.Y.Labels.ItemFormatString, v), Font, Brushes.Black, New RectangleF(area.X, y - lineH / 2.0F, yLabelW - 4, lineH), right)
            Next
            g.DrawLine(Pens.Black, plot.Left, plot.Top, plot.Left, plot.Bottom)
            g.DrawLine(Pens.Black, plot.Left, plot.Bottom, plot.Right, plot.Bottom)
            Dim slot As Single = CSng(plot.Width / values.Count)
            Dim barW As Single = slot * 0.8F / series
            For ci As Integer = 0 To values.Count - 1
                Dim x0 As Single = plot.Left + ci * slot + slot * 0.1F
                For si As Integer = 0 To series - 1
                    Dim o As Object = m_Table.Rows(si)(values(ci))
                    Dim v As Double = If(IsDBNull(o), 0, Convert.ToDouble(o))
                    Dim h As Single = CSng(plot.Height * v / max)
                    Using b As New SolidBrush(If(series = 1, SeriesColor(ci, values.Count), SeriesColor(si, series)))
                        g.FillRectangle(b, x0 + si * barW, plot.Bottom - h, Math.Max(1, barW - 1), h)
                    End Using
                Next
                Dim state As Drawing2D.GraphicsState = g.Save()
                g.TranslateTransform(plot.Left + ci * slot + slot / 2, plot.Bottom + 2)
                g.RotateTransform(90)
                g.DrawString(values(ci).ColumnName, Font, Brushes.Black, New RectangleF(0, -lineH / 2.0F, xLabelH - 4, lineH), New StringFormat With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap})
                g.Restore(state)
            Next
        End Sub
    End Class

End Namespace
