' Stand-in for Infragistics.Win.UltraWinDock (no registry serves Infragistics): the dock manager hosts each dock area's
' panes in a docking area on its host control (a caption with the pane's text and a close box over the pane's control,
' a splitter to size it), shows and hides the panes, raises PaneDeactivate when a pane loses the focus, and saves and
' loads the panes' state and size as XML.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml
Imports Infragistics.Win

Namespace Infragistics.Win.UltraWinDock

    Public Enum DockedLocation
        DockedLeft
    End Enum

    Public Enum CaptionStyle
        [Default]
    End Enum

    Public Class PaneSettings
        Public Property AllowClose As DefaultableBoolean
    End Class

    ''' <summary>A pane of the dock manager: a dock area, or a pane that shows a control.</summary>
    Public MustInherit Class DockablePaneBase
        Private m_Size As Size
        Friend Manager As UltraDockManager

        Public Property Size As Size
            Get
                Return m_Size
            End Get
            Set(value As Size)
                m_Size = value
                SizeChanged()
            End Set
        End Property

        Friend Overridable Sub SizeChanged()
        End Sub
    End Class

    Public Class DockableControlPane
        Inherits DockablePaneBase

        Private m_Text As String
        Private m_Closed As Boolean
        Friend Window As DockableWindow

        Public Property Control As Control
        Public Property OriginalControlBounds As Rectangle
        Public Property DockAreaPane As DockAreaPane

        ''' <summary>A pane as the designer writes it: its id, its dock area's id, and places the stand-in does not use.</summary>
        Public Sub New(id As Guid, dockAreaId As Guid, index As Integer, floatingId As Guid, floatingIndex As Integer)
        End Sub

        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(value As String)
                m_Text = value
                If Window IsNot Nothing Then Window.Invalidate()
            End Set
        End Property

        Public Property Closed As Boolean
            Get
                Return m_Closed
            End Get
            Set(value As Boolean)
                m_Closed = value
                If DockAreaPane IsNot Nothing Then DockAreaPane.ShowState()
            End Set
        End Property

        Public ReadOnly Property IsVisible As Boolean
            Get
                Return Not m_Closed AndAlso Window IsNot Nothing AndAlso DockAreaPane IsNot Nothing AndAlso DockAreaPane.Area IsNot Nothing AndAlso DockAreaPane.Area.Visible
            End Get
        End Property
    End Class

    Public Class DockablePanesCollection
        Private ReadOnly m_Owner As DockAreaPane
        Friend ReadOnly Items As New List(Of DockablePaneBase)

        Friend Sub New(owner As DockAreaPane)
            m_Owner = owner
        End Sub

        Public Sub AddRange(panes() As DockablePaneBase)
            For Each p As DockablePaneBase In panes
                Items.Add(p)
                Dim cp As DockableControlPane = TryCast(p, DockableControlPane)
                If cp IsNot Nothing Then cp.DockAreaPane = m_Owner
            Next
        End Sub
    End Class

    ''' <summary>A dock area: panes docked together at one side of the host.</summary>
    Public Class DockAreaPane
        Inherits DockablePaneBase

        Friend Area As WindowDockingArea
        Friend Splitter As Splitter

        Public Property FloatingLocation As Point
        Friend ReadOnly DockedLocation As DockedLocation
        Public ReadOnly Property Panes As DockablePanesCollection

        Public Sub New(location As DockedLocation, id As Guid)
            DockedLocation = location
            Panes = New DockablePanesCollection(Me)
        End Sub

        Friend Sub ShowState()
            If Area Is Nothing Then Return
            Dim shown As Boolean = False
            For Each p As DockablePaneBase In Panes.Items
                Dim cp As DockableControlPane = TryCast(p, DockableControlPane)
                If cp Is Nothing OrElse cp.Window Is Nothing Then Continue For
                cp.Window.Visible = Not cp.Closed
                If Not cp.Closed Then shown = True
            Next
            Area.Visible = shown
            Splitter.Visible = shown
        End Sub

        Friend Overrides Sub SizeChanged()
            If Area IsNot Nothing AndAlso Size.Width > 0 Then Area.Width = Size.Width
        End Sub
    End Class

    Public Class DockAreasCollection
        Friend ReadOnly Items As New List(Of DockAreaPane)

        Public Sub AddRange(areas() As DockAreaPane)
            Items.AddRange(areas)
        End Sub
    End Class

    Public Class ControlPanesCollection
        Private ReadOnly m_Manager As UltraDockManager

        Friend Sub New(manager As UltraDockManager)
            m_Manager = manager
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As DockableControlPane
            Get
                Return m_Manager.AllControlPanes()(index)
            End Get
        End Property
    End Class

    Public Class ControlPaneEventArgs
        Inherits EventArgs

        Friend ReadOnly Pane As DockableControlPane

        Friend Sub New(pane As DockableControlPane)
            Me.Pane = pane
        End Sub
    End Class

    ''' <summary>The manager's controls the designer writes; each tells its manager it is there through Owner.</summary>
    Public Class DockManagerControl
        Inherits Panel

        Private m_Owner As UltraDockManager

        Public Property Owner As UltraDockManager
            Get
                Return m_Owner
            End Get
            Set(value As UltraDockManager)
                m_Owner = value
                If value IsNot Nothing Then value.Register(Me)
            End Set
        End Property
    End Class

    Public Class UnpinnedTabArea
        Inherits DockManagerControl
    End Class

    Public Class AutoHideControl
        Inherits DockManagerControl
    End Class

    ''' <summary>The area docked at a side of the host that holds a dock area's panes.</summary>
    Public Class WindowDockingArea
        Inherits DockManagerControl
    End Class

    ''' <summary>One pane on the screen: its caption (text and close box) over the pane's control.</summary>
    Public Class DockableWindow
        Inherits DockManagerControl

        Friend Pane As DockableControlPane

        Public Sub New()
            DoubleBuffered = True
        End Sub

        Friend ReadOnly Property CaptionHeight As Integer
            Get
                Return Font.Height + 4
            End Get
        End Property

        Private ReadOnly Property CloseBox As Rectangle
            Get
                Return New Rectangle(Width - CaptionHeight, 2, CaptionHeight - 4, CaptionHeight - 4)
            End Get
        End Property

        Private ReadOnly Property CanClose As Boolean
            Get
                Return Owner Is Nothing OrElse Owner.DefaultPaneSettings.AllowClose <> DefaultableBoolean.False
            End Get
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim r As New Rectangle(0, 0, Width, CaptionHeight)
            e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, r)
            Dim text As String = If(Pane Is Nothing, "", Pane.Text)
            TextRenderer.DrawText(e.Graphics, text, Font, New Rectangle(4, 0, Width - CaptionHeight - 8, CaptionHeight), SystemColors.ActiveCaptionText, TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.EndEllipsis Or TextFormatFlags.NoPrefix)
            If CanClose Then
                Dim b As Rectangle = CloseBox
                Using p As New Pen(SystemColors.ActiveCaptionText, 1.5F)
                    e.Graphics.DrawLine(p, b.Left + 2, b.Top + 2, b.Right - 2, b.Bottom - 2)
                    e.Graphics.DrawLine(p, b.Right - 2, b.Top + 2, b.Left + 2, b.Bottom - 2)
                End Using
            End If
        End Sub

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If Pane IsNot Nothing AndAlso CanClose AndAlso CloseBox.Contains(e.Location) Then
                Pane.Closed = True
                If Owner IsNot Nothing Then Owner.OnPaneDeactivate(Pane)
            End If
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            MyBase.OnLeave(e)
            If Pane IsNot Nothing AndAlso Owner IsNot Nothing Then Owner.OnPaneDeactivate(Pane)
        End Sub
    End Class

    ''' <summary>Docks the panes of its dock areas on its host control when the designer ends its initialisation.</summary>
    Public Class UltraDockManager
        Inherits Component
        Implements ISupportInitialize

        Private ReadOnly m_Registered As New List(Of DockManagerControl)
        Private m_Host As Control
        Private m_Built As Boolean

        Public Property CaptionButtonStyle As UIElementButtonStyle
        Public Property CaptionStyle As CaptionStyle
        Public ReadOnly Property DefaultPaneSettings As New PaneSettings
        Public ReadOnly Property DockAreas As New DockAreasCollection
        Public ReadOnly Property ControlPanes As ControlPanesCollection

        Public Event PaneDeactivate As EventHandler(Of ControlPaneEventArgs)

        Public Sub New()
            ControlPanes = New ControlPanesCollection(Me)
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Public Property HostControl As Control
            Get
                Return m_Host
            End Get
            Set(value As Control)
                If m_Host IsNot Nothing Then RemoveHandler m_Host.ControlAdded, AddressOf Host_ControlAdded
                m_Host = value
                If m_Host IsNot Nothing Then AddHandler m_Host.ControlAdded, AddressOf Host_ControlAdded
            End Set
        End Property

        Friend Sub Register(c As DockManagerControl)
            If Not m_Registered.Contains(c) Then m_Registered.Add(c)
        End Sub

        Friend Function AllControlPanes() As List(Of DockableControlPane)
            Dim result As New List(Of DockableControlPane)
            For Each a As DockAreaPane In DockAreas.Items
                For Each p As DockablePaneBase In a.Panes.Items
                    If TypeOf p Is DockableControlPane Then result.Add(DirectCast(p, DockableControlPane))
                Next
            Next
            Return result
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Build()
        End Sub

        ''' <summary>
        ''' Puts each dock area in a docking area (the designer's own, in order, or a new one) docked on the host, each
        ''' pane in a window (the one holding its control, or a new one), and shows the panes that are not closed.
        ''' </summary>
        Private Sub Build()
            If m_Built OrElse m_Host Is Nothing Then Return
            m_Built = True
            Dim areas As List(Of DockManagerControl) = m_Registered.FindAll(Function(c) TypeOf c Is WindowDockingArea)
            Dim windows As List(Of DockManagerControl) = m_Registered.FindAll(Function(c) TypeOf c Is DockableWindow)
            For i As Integer = 0 To DockAreas.Items.Count - 1
                Dim a As DockAreaPane = DockAreas.Items(i)
                a.Area = If(i < areas.Count, DirectCast(areas(i), WindowDockingArea), New WindowDockingArea With {.Owner = Me})
                a.Area.Dock = DockStyle.Left
                If a.Size.Width > 0 Then a.Area.Width = a.Size.Width
                For Each p As DockablePaneBase In a.Panes.Items
                    Dim cp As DockableControlPane = TryCast(p, DockableControlPane)
                    If cp Is Nothing Then Continue For
                    Dim w As DockableWindow = Nothing
                    For Each c As DockManagerControl In windows
                        If cp.Control IsNot Nothing AndAlso c.Contains(cp.Control) Then w = DirectCast(c, DockableWindow)
                    Next
                    If w Is Nothing Then
                        w = New DockableWindow With {.Owner = Me}
                        If cp.Control IsNot Nothing Then w.Controls.Add(cp.Control)
                    End If
                    w.Pane = cp
                    cp.Window = w
                    w.Dock = DockStyle.Fill
                    w.Padding = New Padding(0, w.CaptionHeight, 0, 0)
                    If cp.Control IsNot Nothing Then cp.Control.Dock = DockStyle.Fill
                    If w.Parent IsNot a.Area Then a.Area.Controls.Add(w)
                Next
                a.Splitter = New Splitter With {.Dock = DockStyle.Left, .Width = 4}
                m_Host.Controls.Add(a.Area)
                m_Host.Controls.Add(a.Splitter)
                a.ShowState()
            Next
            DockFirst()
        End Sub

        Private Sub Host_ControlAdded(sender As Object, e As ControlEventArgs)
            If m_Built AndAlso Not TypeOf e.Control Is DockManagerControl AndAlso Not TypeOf e.Control Is Splitter Then DockFirst()
        End Sub

        ''' <summary>Keeps the docking areas docked before the host's other controls, so that a Fill control takes the rest.</summary>
        Private Sub DockFirst()
            For Each a As DockAreaPane In DockAreas.Items
                If a.Area Is Nothing Then Continue For
                a.Splitter.SendToBack()
                a.Area.SendToBack()
            Next
        End Sub

        Public Sub ShowAll()
            For Each p As DockableControlPane In AllControlPanes()
                p.Closed = False
            Next
        End Sub

        Public Sub HideAll()
            For Each p As DockableControlPane In AllControlPanes()
                p.Closed = True
            Next
        End Sub

        Friend Sub OnPaneDeactivate(pane As DockableControlPane)
            RaiseEvent PaneDeactivate(Me, New ControlPaneEventArgs(pane))
        End Sub

        ''' <summary>Writes each pane's text, state and size (and its dock area's size) as XML to the stream, left open.</summary>
        Public Sub SaveAsXML(stream As IO.Stream)
            Using w As XmlWriter = XmlWriter.Create(stream, New XmlWriterSettings With {.Indent = True, .CloseOutput = False})
                w.WriteStartElement("DockManager")
                Dim panes As List(Of DockableControlPane) = AllControlPanes()
                For i As Integer = 0 To panes.Count - 1
                    Dim p As DockableControlPane = panes(i)
                    Dim areaSize As Size = If(p.DockAreaPane IsNot Nothing AndAlso p.DockAreaPane.Area IsNot Nothing, p.DockAreaPane.Area.Size, p.Size)
                    w.WriteStartElement("Pane")
                    w.WriteAttributeString("Index", i.ToString())
                    w.WriteAttributeString("Text", If(p.Text, ""))
                    w.WriteAttributeString("Closed", p.Closed.ToString())
                    w.WriteAttributeString("Width", p.Size.Width.ToString())
                    w.WriteAttributeString("Height", p.Size.Height.ToString())
                    w.WriteAttributeString("AreaWidth", areaSize.Width.ToString())
                    w.WriteAttributeString("AreaHeight", areaSize.Height.ToString())
                    w.WriteEndElement()
                Next
                w.WriteEndElement()
            End Using
        End Sub

        ''' <summary>Applies the state and sizes SaveAsXML wrote to the panes with the same index.</summary>
        Public Sub LoadFromXML(stream As IO.Stream)
            Dim doc As New XmlDocument
            doc.Load(stream)
            Dim panes As List(Of DockableControlPane) = AllControlPanes()
            For Each n As XmlElement In doc.SelectNodes("/DockManager/Pane")
                Dim i As Integer = CInt(n.GetAttribute("Index"))
                If i < 0 OrElse i >= panes.Count Then Continue For
                Dim p As DockableControlPane = panes(i)
                p.Size = New Size(CInt(n.GetAttribute("Width")), CInt(n.GetAttribute("Height")))
                If p.DockAreaPane IsNot Nothing Then p.DockAreaPane.Size = New Size(CInt(n.GetAttribute("AreaWidth")), CInt(n.GetAttribute("AreaHeight")))
                p.Text = n.GetAttribute("Text")
                p.Closed = Boolean.Parse(n.GetAttribute("Closed"))
            Next
        End Sub
    End Class

End Namespace
