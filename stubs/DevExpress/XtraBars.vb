' Stand-in for DevExpress.XtraBars (no registry serves DevExpress): a bar manager that builds one ToolStrip per bar
' in the dock control on the bar's side; bar buttons raise ItemClick and an edit item shows its progress value.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraBars
    Public Enum BarDockStyle
        None
        Left
        Top
        Right
        Bottom
        Standalone
    End Enum

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
        Public ReadOnly Property Item As BarItem
    End Class

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public MustInherit Class BarItem
        Inherits Component
        Private m_Caption As String = ""
        Private m_Enabled As Boolean = True
        Friend ReadOnly ToolItems As New List(Of ToolStripItem)
        Public Event ItemClick As ItemClickEventHandler
        Public Property Name As String = ""
        Public Property Id As Integer
        Public Property ImageIndex As Integer = -1

        Public Property Caption As String
            Get
                Return m_Caption
            End Get
            Set(value As String)
                m_Caption = value
                For Each t As ToolStripItem In ToolItems
                    If Not TypeOf t Is ToolStripProgressBar Then t.Text = value
                Next
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return m_Enabled
            End Get
            Set(value As Boolean)
                m_Enabled = value
                For Each t As ToolStripItem In ToolItems
                    t.Enabled = value
                Next
            End Set
        End Property

        Public Sub PerformClick()
            RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
        End Sub

        Friend MustOverride Function MakeToolItem(images As ImageList) As ToolStripItem
    End Class

    Public Class BarButtonItem
        Inherits BarItem
        Friend Overrides Function MakeToolItem(images As ImageList) As ToolStripItem
            Dim b As New ToolStripButton(Caption) With {.Enabled = Enabled}
            If images IsNot Nothing AndAlso ImageIndex >= 0 AndAlso ImageIndex < images.Images.Count Then b.Image = images.Images(ImageIndex)
            AddHandler b.Click, Sub() PerformClick()
            Return b
        End Function
        Public Property ImageIndexDisabled As Integer = -1
        Public Property LargeImageIndex As Integer = -1
        Public Property LargeImageIndexDisabled As Integer = -1
        Public Property SuperTip As DevExpress.Utils.SuperToolTip
    End Class

    Public Class BarEditItem
        Inherits BarItem
        Private m_EditValue As Object
        Public Property Edit As RepositoryItem
        Public Property Width As Integer = 100

        Public Property EditValue As Object
            Get
                Return m_EditValue
            End Get
            Set(value As Object)
                m_EditValue = value
                For Each t As ToolStripItem In ToolItems
                    Dim pb As ToolStripProgressBar = TryCast(t, ToolStripProgressBar)
                    If pb IsNot Nothing Then
                        pb.Value = Math.Max(pb.Minimum, Math.Min(pb.Maximum, CInt(Val(value & ""))))
                    Else
                        t.Text = value & ""
                    End If
                Next
            End Set
        End Property

        Friend Overrides Function MakeToolItem(images As ImageList) As ToolStripItem
            Dim pe As RepositoryItemProgressBar = TryCast(Edit, RepositoryItemProgressBar)
            Dim t As ToolStripItem
            If pe IsNot Nothing Then
                t = New ToolStripProgressBar With {.Maximum = pe.Maximum}
            Else
                t = New ToolStripTextBox
            End If
            t.Width = Width
            t.Enabled = Enabled
            Return t
        End Function
    End Class

    Public Class LinkPersistInfo
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
        Public Sub New(item As BarItem, beginGroup As Boolean)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property BeginGroup As Boolean
    End Class

    Public Class BarOptions
        Public Property AllowRename As Boolean
        Public Property MultiLine As Boolean
        Public Property UseWholeRow As Boolean
        Public Property AllowQuickCustomization As Boolean = True
        Public Property DisableClose As Boolean
        Public Property DisableCustomization As Boolean
    End Class

    Public Class Bar
        Public Sub New()
        End Sub
        Public Sub New(manager As BarManager)
            manager.Bars.Add(Me)
        End Sub
        Public Property BarName As String = ""
        Public Property Text As String = ""
        Public Property DockCol As Integer
        Public Property DockRow As Integer
        Public Property DockStyle As BarDockStyle = BarDockStyle.Top
        Public Property FloatLocation As Point
        Public Property Visible As Boolean = True
        Public ReadOnly Property OptionsBar As New BarOptions
        Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject
    End Class

    Public Class BarDockControl
        Inherits Panel
        Public Sub New()
            AutoSize = True
            AutoSizeMode = Windows.Forms.AutoSizeMode.GrowOnly
        End Sub
    End Class

    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize
        Private m_Built As Boolean

        Public Sub New()
        End Sub
        Public Sub New(container As IContainer)
            container.Add(Me)
        End Sub

        Public ReadOnly Property Bars As New List(Of Bar)
        Public ReadOnly Property DockControls As New List(Of BarDockControl)
        Public ReadOnly Property Items As New List(Of BarItem)
        Public ReadOnly Property RepositoryItems As New RepositoryItemCollection
        Public Property Form As Control
        Public Property Images As Object
        Public Property MainMenu As Bar
        Public Property MaxItemId As Integer

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>Builds the bars: each one a ToolStrip in the dock control on its side, ordered by DockRow.</summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If m_Built OrElse Form Is Nothing Then Return
            m_Built = True
            Dim il As ImageList = TryCast(Images, ImageList)
            Dim ordered As New List(Of Bar)(Bars)
            ordered.Sort(Function(a, b) b.DockRow.CompareTo(a.DockRow))
            For Each bar As Bar In ordered
                If Not bar.Visible Then Continue For
                Dim ts As ToolStrip = If(bar Is MainMenu, New MenuStrip, New ToolStrip)
                ts.Text = bar.Text
                ts.GripStyle = ToolStripGripStyle.Hidden
                ts.ImageList = il
                For Each link As LinkPersistInfo In bar.LinksPersistInfo
                    If link.BeginGroup Then ts.Items.Add(New ToolStripSeparator)
                    Dim t As ToolStripItem = link.Item.MakeToolItem(il)
                    link.Item.ToolItems.Add(t)
                    ts.Items.Add(t)
                Next
                Dim side As DockStyle = CType([Enum].Parse(GetType(DockStyle), If(bar.DockStyle = BarDockStyle.Standalone OrElse bar.DockStyle = BarDockStyle.None, "Top", bar.DockStyle.ToString())), DockStyle)
                ts.Dock = side
                Dim host As Control = Form
                For Each dc As BarDockControl In DockControls
                    If dc.Dock = side Then host = dc
                Next
                host.Controls.Add(ts)
            Next
        End Sub
        Public Property LargeImages As Object
    End Class
End Namespace
