' Stand-in for DevExpress.Utils.Menu (no registry serves DevExpress): the context menus that grids and pivot grids
' hand to their menu events; the items run their click handlers and shown as a ContextMenuStrip.
Imports System.Windows.Forms

Namespace DevExpress.Utils.Menu
    Public Class DXMenuItem
        Private ReadOnly m_Click As EventHandler
        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            Me.Caption = caption
        End Sub
        Public Sub New(caption As String, click As EventHandler)
            Me.Caption = caption
            m_Click = click
        End Sub
        Public Property Caption As String = ""
        Public Property Tag As Object
        Public Property Visible As Boolean = True
        Public Property Enabled As Boolean = True
        Public Property BeginGroup As Boolean

        ''' <summary>Runs the item's click handler with the item as sender.</summary>
        Public Overridable Sub PerformClick()
            If m_Click IsNot Nothing Then m_Click(Me, EventArgs.Empty)
        End Sub

        Friend Overridable Function MakeToolItem() As ToolStripItem
            Dim t As New ToolStripMenuItem(Caption) With {.Visible = Visible, .Enabled = Enabled}
            AddHandler t.Click, Sub() PerformClick()
            Return t
        End Function
    End Class

    Public Class DXMenuItemCollection
        Inherits List(Of DXMenuItem)
    End Class

    Public Class DXSubMenuItem
        Inherits DXMenuItem
        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            MyBase.New(caption)
        End Sub
        Public ReadOnly Property Items As New DXMenuItemCollection

        Friend Overrides Function MakeToolItem() As ToolStripItem
            Dim t As ToolStripMenuItem = DirectCast(MyBase.MakeToolItem(), ToolStripMenuItem)
            AddEntries(t.DropDownItems, Items)
            Return t
        End Function

        Friend Shared Sub AddEntries(target As ToolStripItemCollection, items As DXMenuItemCollection)
            For Each it As DXMenuItem In items
                If it.BeginGroup AndAlso target.Count > 0 Then target.Add(New ToolStripSeparator)
                target.Add(it.MakeToolItem())
            Next
        End Sub
    End Class

    ''' <summary>A context menu; a control shows it with Show after its menu event has filled it.</summary>
    Public Class DXPopupMenu
        Inherits DXSubMenuItem
        Public Sub New()
        End Sub
        Public Sub New(caption As String)
            MyBase.New(caption)
        End Sub

        ''' <summary>Shows the visible items at a point of a control.</summary>
        Friend Sub Show(control As Control, pos As System.Drawing.Point)
            Dim menu As New ContextMenuStrip
            AddEntries(menu.Items, Items)
            menu.Show(control, pos)
        End Sub
    End Class
End Namespace
