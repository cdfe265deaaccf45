' Stand-in for DevExpress.XtraCharts.ChartControl (no registry serves DevExpress): a Windows Forms Control that binds its
' series to their data (a series' own DataSource or the chart's; or one series per value of SeriesDataMember, made from
' the SeriesTemplate) and draws them with GDI+ in a plain way: bars (side by side, stacked, full stacked), lines,
' splines, step lines, areas and points on an XY diagram, pies and doughnuts (3D views are drawn flat), with titles,
' legend, axis labels and titles, axis ranges and custom axis labels. Raises CustomDrawSeriesPoint for each point it
' draws and BoundDataChanged when its data changes.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

Namespace DevExpress.XtraCharts
    Public Class ChartControl
        Inherits Control
        Implements ISupportInitialize

        Private ReadOnly m_Series As ChartCollection(Of Series)
        Private ReadOnly m_Titles As ChartCollection(Of ChartTitle)
        Private ReadOnly m_Template As New SeriesBase
        Private ReadOnly m_Legend As New Legend
        Private ReadOnly m_FillStyle As New FillStyle2D
        Private ReadOnly m_BorderOptions As New BorderOptions
        Private ReadOnly m_Palettes As New PaletteRepository
        Private m_Diagram As Diagram
        Private m_DataSource As Object
        Private m_BoundList As IBindingList
        Private m_SeriesDataMember As String = ""
        Private m_PaletteName As String = ""
        Public Property AppearanceName As String

        Private Shared ReadOnly s_Charts As New List(Of WeakReference)

        Public Event BoundDataChanged As EventHandler
        Public Event CustomDrawSeriesPoint(ByVal sender As Object, ByVal e As CustomDrawSeriesPointEventArgs)

        Public Sub New()
            m_Series = New ChartCollection(Of Series)(Me)
            m_Titles = New ChartCollection(Of ChartTitle)(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.UserPaint Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
            SyncLock s_Charts
                s_Charts.Add(New WeakReference(Me))
            End SyncLock
        End Sub

        ''' <summary>Redraws the charts shown, for a change in a part (view, label) that does not know its chart.</summary>
        Friend Shared Sub RedrawAll()
            SyncLock s_Charts
                s_Charts.RemoveAll(Function(w) Not w.IsAlive)
                For Each w As WeakReference In s_Charts
                    Dim c As ChartControl = TryCast(w.Target, ChartControl)
                    If c IsNot Nothing AndAlso c.IsHandleCreated Then c.Invalidate()
                Next
            End SyncLock
        End Sub

        ''' <summary>While a designer sets the chart up (BeginInit to EndInit) it raises no BoundDataChanged.</summary>
        Private m_Initializing As Boolean

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            m_Initializing = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            m_Initializing = False
        End Sub

#Region " Settings "
        Public ReadOnly Property Series As ChartCollection(Of Series)
            Get
                Return m_Series
            End Get
        End Property

        Public WriteOnly Property SeriesSerializable As Series()
            Set(ByVal value As Series())
                m_Series.Clear()
                For Each s As Series In value
                    m_Series.Add(s)
                Next
            End Set
        End Property

        Public ReadOnly Property SeriesTemplate As SeriesBase
            Get
                Return m_Template
            End Get
        End Property

        Public ReadOnly Property Titles As ChartCollection(Of ChartTitle)
            Get
                Return m_Titles
            End Get
        End Property

        Public ReadOnly Property Legend As Legend
            Get
                Return m_Legend
            End Get
        End Property

        Public ReadOnly Property FillStyle As FillStyle2D
            Get
                Return m_FillStyle
            End Get
        End Property

        Public ReadOnly Property BorderOptions As BorderOptions
            Get
                Return m_BorderOptions
            End Get
        End Property

        Public ReadOnly Property PaletteRepository As PaletteRepository
            Get
                Return m_Palettes
            End Get
        End Property

        Public Property PaletteName As String
            Get
                Return m_PaletteName
            End Get
            Set(ByVal value As String)
                m_PaletteName = If(value, "")
                Invalidate()
            End Set
        End Property

        ''' <summary>The built-in palettes' names, then the chart's own.</summary>
        Public Function GetPaletteNames() As String()
            Dim names As New List(Of String)
            For Each p As Palette In Palette.BuiltIn()
                names.Add(p.Name)
            Next
            names.AddRange(m_Palettes.Names)
            Return names.ToArray()
        End Function

        ''' <summary>The diagram that shows the chart's view: an XY diagram for bars and lines, a simple one for pies,
        ''' their 3D kinds for 3D views. Changing the view to another kind brings a new diagram.</summary>
        Public Property Diagram As Diagram
            Get
                Dim view As SeriesViewBase = MainView()
                If m_Diagram Is Nothing OrElse Not m_Diagram.Fits(view) Then m_Diagram = Diagram.ForView(view)
                Return m_Diagram
            End Get
            Set(ByVal value As Diagram)
                m_Diagram = value
                Invalidate()
            End Set
        End Property

        Private Function MainView() As SeriesViewBase
            If m_Series.Count > 0 AndAlso m_Series(0).View IsNot Nothing Then Return m_Series(0).View
            If m_Template.View IsNot Nothing Then Return m_Template.View
            Return New SideBySideBarSeriesView
        End Function

        Public Property SeriesDataMember As String
            Get
                Return m_SeriesDataMember
            End Get
            Set(ByVal value As String)
                m_SeriesDataMember = If(value, "")
                Invalidate()
            End Set
        End Property

        ''' <summary>The rows the series read: a DataTable, DataView, list, or any IListSource.</summary>
        Public Property DataSource As Object
            Get
                Return m_DataSource
            End Get
            Set(ByVal value As Object)
                If m_BoundList IsNot Nothing Then RemoveHandler m_BoundList.ListChanged, AddressOf BoundListChanged
                m_DataSource = value
                m_BoundList = TryCast(RowsOf(value), IBindingList)
                If m_BoundList IsNot Nothing Then AddHandler m_BoundList.ListChanged, AddressOf BoundListChanged
                OnBindingChanged()
            End Set
        End Property

        Private Sub BoundListChanged(ByVal sender As Object, ByVal e As ListChangedEventArgs)
            OnBindingChanged()
        End Sub

        Friend Sub OnBindingChanged()
            If Not m_Initializing Then RaiseEvent BoundDataChanged(Me, EventArgs.Empty)
            Invalidate()
        End Sub

        Public Sub ExportToImage(ByVal stream As Stream, ByVal format As ImageFormat)
            Using bmp As Bitmap = Snapshot()
                bmp.Save(stream, format)
            End Using
        End Sub

        Public Sub ExportToImage(ByVal fileName As String, ByVal format As ImageFormat)
            Using bmp As Bitmap = Snapshot()
                bmp.Save(fileName, format)
            End Using
        End Sub

        Private Function Snapshot() As Bitmap
            Dim bmp As New Bitmap(Math.Max(1, Width), Math.Max(1, Height))
            Using g As Graphics = Graphics.FromImage(bmp)
                DrawChart(g, New Rectangle(0, 0, bmp.Width, bmp.Height))
            End Using
            Return bmp
        End Function
#End Region

#Region " Binding "
        ''' <summary>A series with the points bound to it and the texts the chart shows for them.</summary>
        Private Class DrawnSeries
            Public Series As Series
            Public ReadOnly Points As New List(Of SeriesPoint)
            Public ReadOnly Labels As New List(Of String)
            Public ReadOnly LegendTexts As New List(Of String)
            Public Color As Color
        End Class

        Private Shared Function RowsOf(ByVal source As Object) As IList
            If source Is Nothing Then Return Nothing
            Return TryCast(ListBindingHelper.GetList(source), IList)
        End Function

        Private Shared Function ToNumber(ByVal value As Object, ByRef result As Double) As Boolean
            If value Is Nothing OrElse TypeOf value Is DBNull Then Return False
            If TypeOf value Is Date Then result = CDate(value).ToOADate() : Return True
            Return Double.TryParse(Convert.ToString(value, Globalization.CultureInfo.InvariantCulture), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, result)
        End Function

        ''' <summary>The series drawn now: the chart's own series, then one per value of SeriesDataMember.</summary>
        Private Function BindSeries() As List(Of DrawnSeries)
            Dim result As New List(Of DrawnSeries)
            For Each s As Series In m_Series
                If Not s.Visible OrElse s.View Is Nothing Then Continue For
                Dim d As New DrawnSeries With {.Series = s}
                Dim rows As IList = RowsOf(If(s.DataSource, m_DataSource))
                If rows IsNot Nothing Then
                    Dim props As PropertyDescriptorCollection = ListBindingHelper.GetListItemProperties(rows)
                    For i As Integer = 0 To rows.Count - 1
                        AddPoint(d.Points, props, rows(i), i, s)
                    Next
                End If
                result.Add(d)
            Next
            If m_SeriesDataMember <> "" AndAlso m_Template.Visible AndAlso m_Template.View IsNot Nothing Then
                Dim rows As IList = RowsOf(m_DataSource)
                If rows IsNot Nothing Then
                    Dim props As PropertyDescriptorCollection = ListBindingHelper.GetListItemProperties(rows)
                    Dim member As PropertyDescriptor = props.Find(m_SeriesDataMember, True)
                    Dim byName As New Dictionary(Of String, DrawnSeries)
                    If member IsNot Nothing Then
                        For i As Integer = 0 To rows.Count - 1
                            Dim key As Object = member.GetValue(rows(i))
                            Dim name As String = If(key Is Nothing OrElse TypeOf key Is DBNull, "", Convert.ToString(key))
                            Dim d As DrawnSeries = Nothing
                            If Not byName.TryGetValue(name, d) Then
                                d = New DrawnSeries With {.Series = FromTemplate(name)}
                                byName.Add(name, d)
                                result.Add(d)
                            End If
                            AddPoint(d.Points, props, rows(i), i, m_Template)
                        Next
                    End If
                End If
            End If
            Return result
        End Function

        Private Function FromTemplate(ByVal name As String) As Series
            Dim s As New Series With {.Name = name}
            s.CopyFrom(m_Template)
            Return s
        End Function

        ''' <summary>One point of a row: its argument member's value and its first value member's number; a row with
        ''' no number gives no point, a series with no argument member takes the row's number.</summary>
        Private Shared Sub AddPoint(ByVal points As List(Of SeriesPoint), ByVal props As PropertyDescriptorCollection, ByVal row As Object, ByVal index As Integer, ByVal look As SeriesBase)
            If look.ValueDataMembers.Count = 0 Then Return
            Dim valueMember As PropertyDescriptor = props.Find(look.ValueDataMembers(0), True)
            If valueMember Is Nothing Then Return
            Dim value As Double
            If Not ToNumber(valueMember.GetValue(row), value) Then Return
            Dim argument As Object = index
            If Not String.IsNullOrEmpty(look.ArgumentDataMember) Then
                Dim argumentMember As PropertyDescriptor = props.Find(look.ArgumentDataMember, True)
                If argumentMember Is Nothing Then Return
                argument = argumentMember.GetValue(row)
                If TypeOf argument Is DBNull Then argument = Nothing
            End If
            points.Add(New SeriesPoint(argument, value))
        End Sub

        Private Function CurrentPalette() As Palette
            Dim p As Palette = If(m_PaletteName <> "", m_Palettes(m_PaletteName), Nothing)
            If p IsNot Nothing Then Return p
            Dim builtIn As List(Of Palette) = Palette.BuiltIn()
            For Each b As Palette In builtIn
                If String.Equals(b.Name, m_PaletteName, StringComparison.OrdinalIgnoreCase) Then Return b
            Next
            Return builtIn(0)
        End Function

        ''' <summary>Shares for pies (of the series' total) and full-stacked bars (of the argument's total).</summary>
        Private Shared Function Shares(ByVal drawn As List(Of DrawnSeries), ByVal d As DrawnSeries) As Double()
            Dim result(d.Points.Count - 1) As Double
            If d.Series.View.IsPie Then
                Dim total As Double = 0
                For Each p As SeriesPoint In d.Points
                    total += Math.Abs(p.Value)
                Next
                For i As Integer = 0 To d.Points.Count - 1
                    result(i) = If(total = 0, 0, Math.Abs(d.Points(i).Value) / total)
                Next
            Else
                For i As Integer = 0 To d.Points.Count - 1
                    Dim total As Double = 0
                    For Each other As DrawnSeries In drawn
                        If other.Series.View.Kind <> ViewType.FullStackedBar Then Continue For
                        For Each p As SeriesPoint In other.Points
                            If p.Argument = d.Points(i).Argument Then total += Math.Abs(p.Value)
                        Next
                    Next
                    result(i) = If(total = 0, 0, d.Points(i).Value / total)
                Next
            End If
            Return result
        End Function

        ''' <summary>Label and legend texts of every point, as CustomDrawSeriesPoint leaves them.</summary>
        Private Sub MakeTexts(ByVal drawn As List(Of DrawnSeries))
            For Each d As DrawnSeries In drawn
                Dim view As SeriesViewBase = d.Series.View
                Dim byShare As Boolean = view.IsPie OrElse view.Kind = ViewType.FullStackedBar
                Dim share As Double() = Shares(drawn, d)
                For i As Integer = 0 To d.Points.Count - 1
                    Dim p As SeriesPoint = d.Points(i)
                    Dim text As String = d.Series.PointOptions.ValueNumericOptions.ToText(If(byShare, share(i), p.Value))
                    If d.Series.PointOptions.PointView = PointView.ArgumentAndValues Then text = p.Argument & ": " & text
                    Dim e As New CustomDrawSeriesPointEventArgs(d.Series, p, text, If(view.IsPie, p.Argument, d.Series.Name))
                    RaiseEvent CustomDrawSeriesPoint(Me, e)
                    d.Labels.Add(e.LabelText)
                    d.LegendTexts.Add(If(e.LegendText, ""))
                Next
            Next
        End Sub
#End Region

#Region " Drawing "
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            DrawChart(e.Graphics, ClientRectangle)
        End Sub

        Private Sub DrawChart(ByVal g As Graphics, ByVal bounds As Rectangle)
            If bounds.Width <= 0 OrElse bounds.Height <= 0 Then Return
            Dim gradient As RectangleGradientFillOptions = TryCast(m_FillStyle.Options, RectangleGradientFillOptions)
            If gradient IsNot Nothing Then
                Using br As New LinearGradientBrush(bounds, BackColor, gradient.Color2, LinearGradientMode.Vertical)
                    g.FillRectangle(br, bounds)
                End Using
            Else
                Using br As New SolidBrush(BackColor)
                    g.FillRectangle(br, bounds)
                End Using
            End If
            If m_BorderOptions.Visible Then g.DrawRectangle(Pens.DarkGray, bounds.X, bounds.Y, bounds.Width - 1, bounds.Height - 1)
            g.SmoothingMode = SmoothingMode.AntiAlias
            Dim area As Rectangle = Rectangle.Inflate(bounds, -8, -8)
            For Each t As ChartTitle In m_Titles
                Dim h As Integer = CInt(Math.Ceiling(g.MeasureString(t.Text, t.Font, Math.Max(1, area.Width)).Height))
                Dim r As New Rectangle(area.X, area.Y, area.Width, h)
                area.Y += h
                area.Height -= h
                Using br As New SolidBrush(t.TextColor), sf As New StringFormat With {.Alignment = t.Alignment}
                    g.DrawString(t.Text, t.Font, br, r, sf)
                End Using
            Next
            Dim drawn As List(Of DrawnSeries) = BindSeries()
            If drawn.Count = 0 Then Return
            Dim pal As Palette = CurrentPalette()
            For i As Integer = 0 To drawn.Count - 1
                drawn(i).Color = pal.ColorAt(i)
            Next
            MakeTexts(drawn)
            Dim pie As Boolean = drawn(0).Series.View.IsPie
            If m_Legend.Visible Then area = DrawLegend(g, area, drawn, pie, pal)
            If area.Width < 10 OrElse area.Height < 10 Then Return
            If pie Then
                DrawPies(g, area, drawn, pal)
            Else
                Dim plot As New XYPlot(Me, TryCast(Diagram, XYDiagram), drawn)
                plot.Draw(g, area)
            End If
        End Sub

        ''' <summary>Draws the legend (one item a series, or a point of a pie) and returns what is left of the area.</summary>
        Private Function DrawLegend(ByVal g As Graphics, ByVal area As Rectangle, ByVal drawn As List(Of DrawnSeries), ByVal pie As Boolean, ByVal pal As Palette) As Rectangle
            Dim texts As New List(Of String)
            Dim colors As New List(Of Color)
            For Each d As DrawnSeries In drawn
                If pie Then
                    For i As Integer = 0 To d.Points.Count - 1
                        If Not texts.Contains(d.LegendTexts(i)) Then
                            texts.Add(d.LegendTexts(i))
                            colors.Add(pal.ColorAt(i))
                        End If
                    Next
                ElseIf d.Series.ShowInLegend Then
                    texts.Add(If(d.LegendTexts.Count > 0, d.LegendTexts(0), d.Series.Name))
                    colors.Add(d.Color)
                End If
            Next
            If texts.Count = 0 Then Return area
            Dim font As Font = m_Legend.Font
            Dim line As Integer = CInt(Math.Ceiling(font.GetHeight(g))) + 2
            Dim w As Integer = 0
            For Each t As String In texts
                w = Math.Max(w, CInt(Math.Ceiling(g.MeasureString(t, font).Width)))
            Next
            w = Math.Min(w + 24, area.Width \ 2)
            Dim h As Integer = Math.Min(texts.Count * line + 6, area.Height)
            Dim x As Integer, y As Integer
            Dim outsideH As Boolean = True
            Select Case m_Legend.AlignmentHorizontal
                Case LegendAlignmentHorizontal.LeftOutside
                    x = area.X : area.X += w + 4 : area.Width -= w + 4
                Case LegendAlignmentHorizontal.RightOutside
                    x = area.Right - w : area.Width -= w + 4
                Case LegendAlignmentHorizontal.Left
                    x = area.X + 4 : outsideH = False
                Case LegendAlignmentHorizontal.Center
                    x = area.X + (area.Width - w) \ 2 : outsideH = False
                Case Else
                    x = area.Right - w - 4 : outsideH = False
            End Select
            Select Case m_Legend.AlignmentVertical
                Case LegendAlignmentVertical.TopOutside
                    y = area.Y
                    If Not outsideH Then area.Y += h + 4 : area.Height -= h + 4
                Case LegendAlignmentVertical.BottomOutside
                    y = area.Bottom - h
                    If Not outsideH Then area.Height -= h + 4
                Case LegendAlignmentVertical.Top
                    y = area.Y + 4
                Case LegendAlignmentVertical.Center
                    y = area.Y + (area.Height - h) \ 2
                Case Else
                    y = area.Bottom - h - 4
            End Select
            g.FillRectangle(Brushes.White, x, y, w, h)
            g.DrawRectangle(Pens.Gray, x, y, w, h)
            Using sf As New StringFormat With {.Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
                For i As Integer = 0 To texts.Count - 1
                    Dim top As Integer = y + 3 + i * line
                    If top + line > y + h Then Exit For
                    Using br As New SolidBrush(colors(i))
                        g.FillRectangle(br, x + 5, top + (line - 10) \ 2, 10, 10)
                    End Using
                    g.DrawString(texts(i), font, Brushes.Black, New RectangleF(x + 19, top, w - 21, line), sf)
                Next
            End Using
            Return area
        End Function

        ''' <summary>One pie (or doughnut) a series, side by side; the slices take the palette's colours in turn.</summary>
        Private Sub DrawPies(ByVal g As Graphics, ByVal area As Rectangle, ByVal drawn As List(Of DrawnSeries), ByVal pal As Palette)
            Dim cellW As Integer = area.Width \ drawn.Count
            For n As Integer = 0 To drawn.Count - 1
                Dim d As DrawnSeries = drawn(n)
                Dim cell As New Rectangle(area.X + n * cellW, area.Y, cellW, area.Height)
                If drawn.Count > 1 Then
                    g.DrawString(d.Series.Name, Font, Brushes.Black, New RectangleF(cell.X, cell.Bottom - Font.Height, cell.Width, Font.Height), New StringFormat With {.Alignment = StringAlignment.Center})
                    cell.Height -= Font.Height
                End If
                Dim size As Integer = CInt(Math.Min(cell.Width, cell.Height) * 0.8)
                If size < 4 Then Continue For
                Dim box As New Rectangle(cell.X + (cell.Width - size) \ 2, cell.Y + (cell.Height - size) \ 2, size, size)
                Dim hole As Boolean = d.Series.View.Kind = ViewType.Doughnut OrElse d.Series.View.Kind = ViewType.Doughnut3D
                Dim inner As Rectangle = Rectangle.Inflate(box, -size \ 4, -size \ 4)
                Dim share As Double() = Shares(drawn, d)
                Dim start As Single = -90
                For i As Integer = 0 To d.Points.Count - 1
                    Dim sweep As Single = CSng(share(i) * 360)
                    If sweep <= 0 Then Continue For
                    Using path As New GraphicsPath, br As New SolidBrush(Color.FromArgb(255 - d.Series.View.Transparency, pal.ColorAt(i)))
                        path.AddPie(box, start, sweep)
                        Using region As New Region(path)
                            If hole Then
                                Using innerPath As New GraphicsPath
                                    innerPath.AddEllipse(inner)
                                    region.Exclude(innerPath)
                                End Using
                            End If
                            g.FillRegion(br, region)
                        End Using
                        g.DrawPath(Pens.White, path)
                    End Using
                    If d.Series.Label.Visible Then
                        Dim mid As Double = (start + sweep / 2) * Math.PI / 180
                        Dim radius As Double = If(hole, size * 3 / 8, size * 0.3)
                        Dim c As New PointF(CSng(box.X + size / 2 + radius * Math.Cos(mid)), CSng(box.Y + size / 2 + radius * Math.Sin(mid)))
                        DrawLabel(g, d.Series.Label, d.Labels(i), c)
                    End If
                    start += sweep
                Next
            Next
        End Sub

        ''' <summary>A point's label centred on the given place, with its back colour and border.</summary>
        Friend Shared Sub DrawLabel(ByVal g As Graphics, ByVal label As SeriesLabelBase, ByVal text As String, ByVal center As PointF)
            If String.IsNullOrEmpty(text) Then Return
            Dim size As SizeF = g.MeasureString(text, label.Font)
            Dim r As New RectangleF(center.X - size.Width / 2 - 2, center.Y - size.Height / 2 - 1, size.Width + 4, size.Height + 2)
            If label.BackColor.A > 0 Then
                Using br As New SolidBrush(label.BackColor)
                    g.FillRectangle(br, r)
                End Using
            End If
            If label.Border.Visible Then g.DrawRectangle(Pens.Gray, r.X, r.Y, r.Width, r.Height)
            g.DrawString(text, label.Font, Brushes.Black, r.X + 2, r.Y + 1)
        End Sub
#End Region

        ''' <summary>The XY diagram's drawing: arguments along the X axis (by category, number or date), values along
        ''' the Y axis; rotated swaps them.</summary>
        Private Class XYPlot
            Private ReadOnly m_Chart As ChartControl
            Private ReadOnly m_Drawn As List(Of DrawnSeries)
            Private ReadOnly m_AxisX As Axis
            Private ReadOnly m_AxisY As Axis
            Private ReadOnly m_Rotated As Boolean
            Private ReadOnly m_Categories As New List(Of String)
            Private ReadOnly m_CategoryValues As New List(Of Object)
            Private m_ScaleType As ScaleType = ScaleType.Qualitative
            Private m_XMin, m_XMax, m_YMin, m_YMax, m_Slot As Double
            Private m_Plot As Rectangle

            Public Sub New(ByVal chart As ChartControl, ByVal diagram As XYDiagram, ByVal drawn As List(Of DrawnSeries))
                m_Chart = chart
                m_Drawn = drawn
                If diagram Is Nothing Then diagram = New XYDiagram
                m_AxisX = diagram.AxisX
                m_AxisY = diagram.AxisY
                m_Rotated = diagram.Rotated
                ScaleArguments()
                ScaleValues()
            End Sub

            Private Shared Function IsBar(ByVal kind As ViewType) As Boolean
                Return kind = ViewType.Bar OrElse kind = ViewType.Bar3D OrElse kind = ViewType.StackedBar OrElse kind = ViewType.FullStackedBar
            End Function

            Private Shared Function IsStacked(ByVal kind As ViewType) As Boolean
                Return kind = ViewType.StackedBar OrElse kind = ViewType.FullStackedBar
            End Function

            Private Shared Function IsArea(ByVal kind As ViewType) As Boolean
                Return kind = ViewType.Area OrElse kind = ViewType.Area3D OrElse kind = ViewType.SplineArea
            End Function

            ''' <summary>Numbers and dates lie on a continuous axis when the series asks for it; else arguments are categories.</summary>
            Private Sub ScaleArguments()
                Dim wanted As ScaleType = m_Drawn(0).Series.ArgumentScaleType
                If wanted <> ScaleType.Qualitative Then
                    m_ScaleType = wanted
                    For Each d As DrawnSeries In m_Drawn
                        For Each p As SeriesPoint In d.Points
                            Dim x As Double
                            If Not ArgumentNumber(p, x) Then m_ScaleType = ScaleType.Qualitative
                        Next
                    Next
                End If
                Dim xs As New List(Of Double)
                For Each d As DrawnSeries In m_Drawn
                    For Each p As SeriesPoint In d.Points
                        If m_ScaleType = ScaleType.Qualitative Then
                            If Not m_Categories.Contains(p.Argument) Then
                                m_Categories.Add(p.Argument)
                                m_CategoryValues.Add(p.ArgumentValue)
                            End If
                        Else
                            Dim x As Double
                            ArgumentNumber(p, x)
                            If Not xs.Contains(x) Then xs.Add(x)
                        End If
                    Next
                Next
                If m_ScaleType = ScaleType.Qualitative Then
                    m_Slot = 1
                    m_XMin = -0.5 : m_XMax = Math.Max(0, m_Categories.Count - 1) + 0.5
                    Return
                End If
                xs.Sort()
                m_Slot = 1
                For i As Integer = 1 To xs.Count - 1
                    If i = 1 OrElse xs(i) - xs(i - 1) < m_Slot Then m_Slot = xs(i) - xs(i - 1)
                Next
                If xs.Count = 0 Then xs.Add(0)
                m_XMin = xs(0) : m_XMax = xs(xs.Count - 1)
                If m_AxisX.Range.SideMarginsEnabled OrElse m_XMin = m_XMax Then m_XMin -= m_Slot / 2 : m_XMax += m_Slot / 2
                If Not m_AxisX.Range.Auto Then
                    Dim v As Double
                    If ToNumber(m_AxisX.Range.MinValue, v) Then m_XMin = v
                    If ToNumber(m_AxisX.Range.MaxValue, v) Then m_XMax = v
                End If
            End Sub

            Private Function ArgumentNumber(ByVal p As SeriesPoint, ByRef x As Double) As Boolean
                If m_ScaleType = ScaleType.DateTime Then
                    If TypeOf p.ArgumentValue Is Date Then x = CDate(p.ArgumentValue).ToOADate() : Return True
                    Dim d As Date
                    If Date.TryParse(p.Argument, d) Then x = d.ToOADate() : Return True
                    Return False
                End If
                If TypeOf p.ArgumentValue Is Date OrElse TypeOf p.ArgumentValue Is String Then Return Double.TryParse(p.Argument, x)
                Return ToNumber(p.ArgumentValue, x)
            End Function

            Private Function X(ByVal p As SeriesPoint) As Double
                If m_ScaleType = ScaleType.Qualitative Then Return m_Categories.IndexOf(p.Argument)
                Dim v As Double
                ArgumentNumber(p, v)
                Return v
            End Function

            ''' <summary>The value range: all values (stacked views: their sums), zero for bars and areas, or the axis' own range.</summary>
            Private Sub ScaleValues()
                Dim first As Boolean = True
                Dim stackUp As New Dictionary(Of Double, Double), stackDown As New Dictionary(Of Double, Double)
                For Each d As DrawnSeries In m_Drawn
                    Dim kind As ViewType = d.Series.View.Kind
                    If IsBar(kind) OrElse IsArea(kind) Then Widen(0, first)
                    For Each p As SeriesPoint In d.Points
                        If kind = ViewType.FullStackedBar Then
                            Widen(If(p.Value < 0, -1, 1), first)
                        ElseIf IsStacked(kind) Then
                            Dim sums As Dictionary(Of Double, Double) = If(p.Value < 0, stackDown, stackUp)
                            Dim sum As Double = 0
                            sums.TryGetValue(X(p), sum)
                            sum += p.Value
                            sums(X(p)) = sum
                            Widen(sum, first)
                        Else
                            Widen(p.Value, first)
                        End If
                    Next
                Next
                If first Then m_YMin = 0 : m_YMax = 1
                If Not m_AxisY.Range.Auto Then
                    Dim v As Double
                    If ToNumber(m_AxisY.Range.MinValue, v) Then m_YMin = v
                    If ToNumber(m_AxisY.Range.MaxValue, v) Then m_YMax = v
                Else
                    Dim span As Double = m_YMax - m_YMin
                    If span = 0 Then span = Math.Max(1, Math.Abs(m_YMax))
                    Dim stp As Double = NiceStep(span, 5)
                    m_YMin = Math.Floor(m_YMin / stp) * stp
                    m_YMax = Math.Ceiling(m_YMax / stp) * stp
                    If m_YMax = m_YMin Then m_YMax += stp
                End If
                If m_YMax = m_YMin Then m_YMax = m_YMin + 1
            End Sub

            Private Sub Widen(ByVal v As Double, ByRef first As Boolean)
                If first Then
                    m_YMin = v : m_YMax = v : first = False
                Else
                    m_YMin = Math.Min(m_YMin, v) : m_YMax = Math.Max(m_YMax, v)
                End If
            End Sub

            Private Shared Function NiceStep(ByVal span As Double, ByVal count As Integer) As Double
                If span <= 0 Then Return 1
                Dim raw As Double = span / count
                Dim mag As Double = Math.Pow(10, Math.Floor(Math.Log10(raw)))
                Dim f As Double = raw / mag
                Return If(f <= 1, 1, If(f <= 2, 2, If(f <= 5, 5, 10))) * mag
            End Function

            ''' <summary>Screen point of an argument and a value.</summary>
            Private Function Map(ByVal xv As Double, ByVal yv As Double) As PointF
                Dim xf As Double = (xv - m_XMin) / (m_XMax - m_XMin)
                Dim yf As Double = (yv - m_YMin) / (m_YMax - m_YMin)
                If m_AxisX.Reverse Then xf = 1 - xf
                If m_AxisY.Reverse Then yf = 1 - yf
                If m_Rotated Then Return New PointF(CSng(m_Plot.X + yf * m_Plot.Width), CSng(m_Plot.Bottom - xf * m_Plot.Height))
                Return New PointF(CSng(m_Plot.X + xf * m_Plot.Width), CSng(m_Plot.Bottom - yf * m_Plot.Height))
            End Function

            ''' <summary>The tick marks of the argument axis as (argument, text).</summary>
            Private Function ArgumentTicks() As List(Of KeyValuePair(Of Double, String))
                Dim ticks As New List(Of KeyValuePair(Of Double, String))
                If m_ScaleType = ScaleType.Qualitative Then
                    For i As Integer = 0 To m_Categories.Count - 1
                        Dim v As Object = m_CategoryValues(i)
                        Dim text As String = m_Categories(i)
                        If TypeOf v Is Date Then
                            text = m_AxisX.DateTimeOptions.ToText(CDate(v))
                        ElseIf v IsNot Nothing AndAlso Not TypeOf v Is String Then
                            Dim n As Double
                            If ToNumber(v, n) Then text = m_AxisX.NumericOptions.ToText(n)
                        End If
                        ticks.Add(New KeyValuePair(Of Double, String)(i, text))
                    Next
                ElseIf m_ScaleType = ScaleType.DateTime Then
                    Dim first As Date = Date.FromOADate(Math.Ceiling(m_XMin))
                    Dim last As Date = Date.FromOADate(m_XMax)
                    Dim spacing As Integer = CInt(Math.Max(1, Math.Round(m_AxisX.GridSpacing)))
                    If m_AxisX.GridSpacingAuto Then
                        spacing = CInt(Math.Max(1, NiceStep(m_XMax - m_XMin, 8)))
                        DateTicks(ticks, first, last, DateTimeMeasurementUnit.Day, spacing)
                    Else
                        DateTicks(ticks, first, last, m_AxisX.DateTimeMeasureUnit, spacing)
                    End If
                Else
                    Dim stp As Double = If(m_AxisX.GridSpacingAuto, NiceStep(m_XMax - m_XMin, 8), Math.Max(m_AxisX.GridSpacing, (m_XMax - m_XMin) / 50))
                    Dim v As Double = Math.Ceiling(m_XMin / stp) * stp
                    While v <= m_XMax
                        ticks.Add(New KeyValuePair(Of Double, String)(v, m_AxisX.NumericOptions.ToText(Math.Round(v, 10))))
                        v += stp
                    End While
                End If
                Return ticks
            End Function

            Private Sub DateTicks(ByVal ticks As List(Of KeyValuePair(Of Double, String)), ByVal first As Date, ByVal last As Date, ByVal unit As DateTimeMeasurementUnit, ByVal spacing As Integer)
                Dim d As Date = first.Date
                Select Case unit
                    Case DateTimeMeasurementUnit.Month : d = New Date(d.Year, d.Month, 1)
                    Case DateTimeMeasurementUnit.Quarter : d = New Date(d.Year, ((d.Month - 1) \ 3) * 3 + 1, 1)
                    Case DateTimeMeasurementUnit.Year : d = New Date(d.Year, 1, 1)
                End Select
                While d < first
                    d = NextDate(d, unit, 1)
                End While
                While d <= last AndAlso ticks.Count < 100
                    ticks.Add(New KeyValuePair(Of Double, String)(d.ToOADate(), m_AxisX.DateTimeOptions.ToText(d)))
                    d = NextDate(d, unit, spacing)
                End While
            End Sub

            Private Shared Function NextDate(ByVal d As Date, ByVal unit As DateTimeMeasurementUnit, ByVal count As Integer) As Date
                Select Case unit
                    Case DateTimeMeasurementUnit.Week : Return d.AddDays(7 * count)
                    Case DateTimeMeasurementUnit.Month : Return d.AddMonths(count)
                    Case DateTimeMeasurementUnit.Quarter : Return d.AddMonths(3 * count)
                    Case DateTimeMeasurementUnit.Year : Return d.AddYears(count)
                    Case Else : Return d.AddDays(count)
                End Select
            End Function

            ''' <summary>The tick marks of the value axis: its custom labels, or round steps in its number format.</summary>
            Private Function ValueTicks() As List(Of KeyValuePair(Of Double, String))
                Dim ticks As New List(Of KeyValuePair(Of Double, String))
                If m_AxisY.CustomLabels.Count > 0 Then
                    For Each c As CustomAxisLabel In m_AxisY.CustomLabels
                        Dim v As Double
                        If ToNumber(c.AxisValue, v) AndAlso v >= m_YMin AndAlso v <= m_YMax Then ticks.Add(New KeyValuePair(Of Double, String)(v, c.Text))
                    Next
                    Return ticks
                End If
                Dim full As Boolean = m_Drawn(0).Series.View.Kind = ViewType.FullStackedBar
                Dim stp As Double = NiceStep(m_YMax - m_YMin, 5)
                Dim y As Double = Math.Ceiling(m_YMin / stp - 0.000001) * stp
                While y <= m_YMax + stp * 0.000001
                    Dim text As String = If(full, y.ToString("P0"), m_AxisY.NumericOptions.ToText(Math.Round(y, 10)))
                    ticks.Add(New KeyValuePair(Of Double, String)(y, text))
                    y += stp
                End While
                Return ticks
            End Function

            Public Sub Draw(ByVal g As Graphics, ByVal area As Rectangle)
                Dim font As Font = m_Chart.Font
                Dim xTicks As List(Of KeyValuePair(Of Double, String)) = ArgumentTicks()
                Dim yTicks As List(Of KeyValuePair(Of Double, String)) = ValueTicks()
                ' The bottom axis is the argument axis, or the value axis when rotated.
                Dim bottomAxis As Axis = If(m_Rotated, m_AxisY, m_AxisX), leftAxis As Axis = If(m_Rotated, m_AxisX, m_AxisY)
                Dim bottomTicks = If(m_Rotated, yTicks, xTicks), leftTicks = If(m_Rotated, xTicks, yTicks)
                Dim lineH As Single = font.GetHeight(g)
                Dim leftW As Single = 0, bottomH As Single = 0
                If leftAxis.Label.Visible Then
                    For Each t In leftTicks
                        leftW = Math.Max(leftW, LabelExtent(g, t.Value, font, leftAxis.Label.Angle, False))
                    Next
                End If
                If bottomAxis.Label.Visible Then
                    For Each t In bottomTicks
                        bottomH = Math.Max(bottomH, LabelExtent(g, t.Value, font, bottomAxis.Label.Angle, True))
                    Next
                    If bottomAxis.Label.Staggered Then bottomH += lineH
                End If
                Dim left As Integer = area.X + CInt(leftW) + 6 + If(leftAxis.Title.Visible, CInt(leftAxis.Title.Font.GetHeight(g)) + 4, 0)
                Dim bottom As Integer = area.Bottom - CInt(bottomH) - 6 - If(bottomAxis.Title.Visible, CInt(bottomAxis.Title.Font.GetHeight(g)) + 4, 0)
                m_Plot = New Rectangle(left, area.Y + CInt(lineH / 2), Math.Max(1, area.Right - left - 8), Math.Max(1, bottom - area.Y - CInt(lineH / 2)))

                ' grid, axes, labels and titles
                For Each t In yTicks
                    Dim a As PointF = Map(m_XMin, t.Key), b As PointF = Map(m_XMax, t.Key)
                    g.DrawLine(Pens.Gainsboro, a, b)
                Next
                g.DrawRectangle(Pens.Gray, m_Plot)
                If leftAxis.Label.Visible Then
                    For Each t In leftTicks
                        Dim p As PointF = If(m_Rotated, Map(t.Key, m_YMin), Map(m_XMin, t.Key))
                        DrawAxisText(g, t.Value, font, leftAxis.Label, New PointF(m_Plot.X - 4, p.Y), False)
                    Next
                End If
                If bottomAxis.Label.Visible Then
                    Dim i As Integer = 0
                    For Each t In bottomTicks
                        Dim p As PointF = If(m_Rotated, Map(m_XMin, t.Key), Map(t.Key, m_YMin))
                        Dim y As Single = m_Plot.Bottom + 3 + If(bottomAxis.Label.Staggered AndAlso i Mod 2 = 1, lineH, 0)
                        DrawAxisText(g, t.Value, font, bottomAxis.Label, New PointF(p.X, y), True)
                        i += 1
                    Next
                End If
                If bottomAxis.Title.Visible Then
                    Using br As New SolidBrush(bottomAxis.Title.TextColor), sf As New StringFormat With {.Alignment = StringAlignment.Center}
                        Dim h As Single = bottomAxis.Title.Font.GetHeight(g)
                        g.DrawString(bottomAxis.Title.Text, bottomAxis.Title.Font, br, New RectangleF(m_Plot.X, area.Bottom - h, m_Plot.Width, h), sf)
                    End Using
                End If
                If leftAxis.Title.Visible Then
                    Using br As New SolidBrush(leftAxis.Title.TextColor), sf As New StringFormat With {.Alignment = StringAlignment.Center}
                        Dim state As GraphicsState = g.Save()
                        g.TranslateTransform(area.X, m_Plot.Bottom)
                        g.RotateTransform(-90)
                        g.DrawString(leftAxis.Title.Text, leftAxis.Title.Font, br, New RectangleF(0, 0, m_Plot.Height, leftAxis.Title.Font.GetHeight(g)), sf)
                        g.Restore(state)
                    End Using
                End If

                ' series
                Dim state2 As GraphicsState = g.Save()
                g.SetClip(m_Plot)
                Dim barSeries As New List(Of DrawnSeries)
                For Each d As DrawnSeries In m_Drawn
                    If d.Series.View.Kind = ViewType.Bar OrElse d.Series.View.Kind = ViewType.Bar3D Then barSeries.Add(d)
                Next
                Dim stackUp As New Dictionary(Of Double, Double), stackDown As New Dictionary(Of Double, Double)
                For Each d As DrawnSeries In m_Drawn
                    Dim kind As ViewType = d.Series.View.Kind
                    If IsBar(kind) Then
                        DrawBars(g, d, barSeries, stackUp, stackDown)
                    Else
                        DrawLine(g, d)
                    End If
                Next
                g.Restore(state2)
                For Each d As DrawnSeries In m_Drawn
                    If Not d.Series.Label.Visible Then Continue For
                    If IsStacked(d.Series.View.Kind) Then Continue For
                    For i As Integer = 0 To d.Points.Count - 1
                        Dim p As PointF = Map(X(d.Points(i)), d.Points(i).Value)
                        ChartControl.DrawLabel(g, d.Series.Label, d.Labels(i), New PointF(p.X, p.Y - lineH))
                    Next
                Next
            End Sub

            Private Shared Function LabelExtent(ByVal g As Graphics, ByVal text As String, ByVal font As Font, ByVal angle As Integer, ByVal vertical As Boolean) As Single
                Dim size As SizeF = g.MeasureString(text, font)
                Dim rad As Double = angle * Math.PI / 180
                If vertical Then Return CSng(Math.Abs(size.Width * Math.Sin(rad)) + Math.Abs(size.Height * Math.Cos(rad)))
                Return CSng(Math.Abs(size.Width * Math.Cos(rad)) + Math.Abs(size.Height * Math.Sin(rad)))
            End Function

            ''' <summary>An axis label at its tick: under it (bottom axis) or left of it, turned by the label's angle.</summary>
            Private Shared Sub DrawAxisText(ByVal g As Graphics, ByVal text As String, ByVal font As Font, ByVal label As AxisLabel, ByVal at As PointF, ByVal bottom As Boolean)
                Dim size As SizeF = g.MeasureString(text, font)
                Dim state As GraphicsState = g.Save()
                g.TranslateTransform(at.X, at.Y)
                Using br As New SolidBrush(label.TextColor)
                    If label.Angle <> 0 Then
                        ' turned text ends at its tick, and hangs below the bottom axis
                        g.RotateTransform(If(bottom, -Math.Abs(label.Angle), -label.Angle))
                        g.DrawString(text, font, br, -size.Width, -size.Height / 2)
                    ElseIf bottom Then
                        g.DrawString(text, font, br, -size.Width / 2, 0)
                    Else
                        g.DrawString(text, font, br, -size.Width, -size.Height / 2)
                    End If
                End Using
                g.Restore(state)
            End Sub

            Private Sub DrawBars(ByVal g As Graphics, ByVal d As DrawnSeries, ByVal barSeries As List(Of DrawnSeries), ByVal stackUp As Dictionary(Of Double, Double), ByVal stackDown As Dictionary(Of Double, Double))
                Dim kind As ViewType = d.Series.View.Kind
                Dim share As Double() = If(kind = ViewType.FullStackedBar, Shares(m_Drawn, d), Nothing)
                Using br As New SolidBrush(Color.FromArgb(255 - d.Series.View.Transparency, d.Color))
                    For i As Integer = 0 To d.Points.Count - 1
                        Dim p As SeriesPoint = d.Points(i)
                        Dim xv As Double = X(p)
                        Dim x0, x1, y0, y1 As Double
                        If IsStacked(kind) Then
                            Dim v As Double = If(share IsNot Nothing, share(i), p.Value)
                            Dim sums As Dictionary(Of Double, Double) = If(v < 0, stackDown, stackUp)
                            Dim baseValue As Double = 0
                            sums.TryGetValue(xv, baseValue)
                            y0 = baseValue : y1 = baseValue + v
                            sums(xv) = y1
                            x0 = xv - m_Slot * 0.35 : x1 = xv + m_Slot * 0.35
                        Else
                            Dim w As Double = m_Slot * 0.7 / Math.Max(1, barSeries.Count)
                            x0 = xv - m_Slot * 0.35 + barSeries.IndexOf(d) * w : x1 = x0 + w
                            y0 = Math.Max(0, m_YMin) : y1 = p.Value
                        End If
                        Dim a As PointF = Map(x0, y0), b As PointF = Map(x1, y1)
                        Dim r As RectangleF = RectangleF.FromLTRB(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Max(a.X, b.X), Math.Max(a.Y, b.Y))
                        g.FillRectangle(br, r)
                        g.DrawRectangle(Pens.White, r.X, r.Y, r.Width, r.Height)
                        If IsStacked(kind) AndAlso d.Series.Label.Visible Then
                            Dim c As PointF = Map(xv, (y0 + y1) / 2)
                            ChartControl.DrawLabel(g, d.Series.Label, d.Labels(i), c)
                        End If
                    Next
                End Using
            End Sub

            ''' <summary>Lines, splines, step lines, areas and points, in argument order; markers where the view shows them.</summary>
            Private Sub DrawLine(ByVal g As Graphics, ByVal d As DrawnSeries)
                Dim kind As ViewType = d.Series.View.Kind
                Dim sorted As New List(Of SeriesPoint)(d.Points)
                sorted.Sort(Function(a, b) X(a).CompareTo(X(b)))
                Dim pts As New List(Of PointF)
                Dim stepped As Boolean = kind = ViewType.StepLine OrElse kind = ViewType.StepLine3D
                For i As Integer = 0 To sorted.Count - 1
                    If stepped AndAlso i > 0 Then pts.Add(Map(X(sorted(i)), sorted(i - 1).Value))
                    pts.Add(Map(X(sorted(i)), sorted(i).Value))
                Next
                If pts.Count = 0 Then Return
                Dim spline As Boolean = kind = ViewType.Spline OrElse kind = ViewType.Spline3D OrElse kind = ViewType.SplineArea
                If IsArea(kind) Then
                    Using path As New GraphicsPath, br As New SolidBrush(Color.FromArgb(Math.Min(170, 255 - d.Series.View.Transparency), d.Color))
                        Dim zero As Double = Math.Min(Math.Max(0, m_YMin), m_YMax)
                        path.AddLine(Map(X(sorted(0)), zero), pts(0))
                        If spline AndAlso pts.Count > 2 Then path.AddCurve(pts.ToArray()) Else path.AddLines(pts.ToArray())
                        path.AddLine(pts(pts.Count - 1), Map(X(sorted(sorted.Count - 1)), zero))
                        path.CloseFigure()
                        g.FillPath(br, path)
                    End Using
                ElseIf kind <> ViewType.Point AndAlso pts.Count > 1 Then
                    Using pen As New Pen(d.Color, 2)
                        If spline AndAlso pts.Count > 2 Then g.DrawCurve(pen, pts.ToArray()) Else g.DrawLines(pen, pts.ToArray())
                    End Using
                End If
                Dim marker As MarkerBase = Nothing
                Dim lineView As LineSeriesView = TryCast(d.Series.View, LineSeriesView)
                If lineView IsNot Nothing AndAlso lineView.LineMarkerOptions.Visible Then marker = lineView.LineMarkerOptions
                If kind = ViewType.Point Then marker = New MarkerBase
                If marker Is Nothing Then Return
                For Each p As SeriesPoint In sorted
                    DrawMarker(g, marker.Kind, Map(X(p), p.Value), 8, d.Color)
                Next
            End Sub
        End Class

        Private Shared Sub DrawMarker(ByVal g As Graphics, ByVal kind As MarkerKind, ByVal c As PointF, ByVal size As Single, ByVal color As Color)
            Dim r As Single = size / 2
            Using br As New SolidBrush(color), pen As New Pen(color, 2)
                Select Case kind
                    Case MarkerKind.Square
                        g.FillRectangle(br, c.X - r, c.Y - r, size, size)
                    Case MarkerKind.Diamond
                        g.FillPolygon(br, Polygon(c, r, 4, 0, 1))
                    Case MarkerKind.Triangle
                        g.FillPolygon(br, Polygon(c, r, 3, 0, 1))
                    Case MarkerKind.InvertedTriangle
                        g.FillPolygon(br, Polygon(c, r, 3, 180, 1))
                    Case MarkerKind.Pentagon
                        g.FillPolygon(br, Polygon(c, r, 5, 0, 1))
                    Case MarkerKind.Hexagon
                        g.FillPolygon(br, Polygon(c, r, 6, 0, 1))
                    Case MarkerKind.Star
                        g.FillPolygon(br, Polygon(c, r, 5, 0, 0.45F))
                    Case MarkerKind.Cross
                        g.DrawLine(pen, c.X - r, c.Y - r, c.X + r, c.Y + r)
                        g.DrawLine(pen, c.X - r, c.Y + r, c.X + r, c.Y - r)
                    Case MarkerKind.Plus
                        g.DrawLine(pen, c.X - r, c.Y, c.X + r, c.Y)
                        g.DrawLine(pen, c.X, c.Y - r, c.X, c.Y + r)
                    Case Else
                        g.FillEllipse(br, c.X - r, c.Y - r, size, size)
                End Select
            End Using
        End Sub

        ''' <summary>A regular polygon of n corners from the top (turned by startAngle); an inner ratio below 1 makes a star.</summary>
        Private Shared Function Polygon(ByVal c As PointF, ByVal r As Single, ByVal n As Integer, ByVal startAngle As Single, ByVal inner As Single) As PointF()
            Dim pts As New List(Of PointF)
            Dim steps As Integer = If(inner < 1, n * 2, n)
            For i As Integer = 0 To steps - 1
                Dim radius As Single = If(inner < 1 AndAlso i Mod 2 = 1, r * inner, r)
                Dim a As Double = (startAngle - 90 + i * 360.0 / steps) * Math.PI / 180
                pts.Add(New PointF(CSng(c.X + radius * Math.Cos(a)), CSng(c.Y + radius * Math.Sin(a))))
            Next
            Return pts.ToArray()
        End Function
    End Class

    ''' <summary>The chart's series or titles: a change redraws the chart, and rebinds it for series.</summary>
    Public Class ChartCollection(Of T)
        Inherits System.Collections.ObjectModel.Collection(Of T)
        Private ReadOnly m_Owner As ChartControl

        Friend Sub New(ByVal owner As ChartControl)
            m_Owner = owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As T)
            Dim s As Series = TryCast(item, Series)
            If s IsNot Nothing Then s.Owner = m_Owner
            MyBase.InsertItem(index, item)
            Changed()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each s As Series In Items.OfType(Of Series)()
                s.Owner = Nothing
            Next
            MyBase.ClearItems()
            Changed()
        End Sub

        Private Sub Changed()
            If GetType(T) Is GetType(Series) Then m_Owner.OnBindingChanged() Else m_Owner.Invalidate()
        End Sub
    End Class
End Namespace
