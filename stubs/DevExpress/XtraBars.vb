' Stand-in for DevExpress.XtraBars (no registry serves DevExpress): a bar manager that builds one ToolStrip per bar
' in the dock control on the bar's side (the status bar a StatusStrip); buttons raise ItemClick, check items toggle
' and raise CheckedChanged, sub items and popup menus open drop-downs of their links, edit items host their editor.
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

    <Flags>
    Public Enum BarCanDockStyle
        None = 0
        Left = 2
        Top = 4
        Right = 8
        Bottom = 16
        All = 63
    End Enum

    Public Enum BarItemVisibility
        Always
        Never
    End Enum

    Public Enum BarItemPaintStyle
        Standard
        Caption
        CaptionInMenu
        CaptionGlyph
    End Enum

    Public Enum BarItemLinkAlignment
        [Default]
        Left
        Right
    End Enum

    Public Enum BarButtonStyle
        [Default]
        Check
    End Enum

    <Flags>
    Public Enum BarLinkUserDefines
        None = 0
        Width = 8
    End Enum

    ''' <summary>A key combination that runs an item.</summary>
    Public Class BarShortcut
        Inherits DevExpress.Utils.KeyShortcut
        Public Sub New(key As Keys)
            MyBase.New(key)
        End Sub
    End Class

    Public Class ItemClickEventArgs
        Inherits EventArgs
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
        Public Sub New(item As BarItem, link As BarItemLink)
            Me.Item = item
            Me.Link = link
        End Sub
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property Link As BarItemLink
    End Class

    Public Delegate Sub ItemClickEventHandler(sender As Object, e As ItemClickEventArgs)

    Public Class HighlightedLinkChangedEventArgs
        Inherits EventArgs
        Public Sub New(link As BarItemLink)
            Me.Link = link
        End Sub
        Public ReadOnly Property Link As BarItemLink
    End Class

    Public Delegate Sub HighlightedLinkChangedEventHandler(sender As Object, e As HighlightedLinkChangedEventArgs)

    ''' <summary>One place an item stands in a bar, sub menu or popup menu.</summary>
    Public Class BarItemLink
        Friend Sub New(item As BarItem, beginGroup As Boolean)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub
        Public ReadOnly Property Item As BarItem
        Public Property BeginGroup As Boolean
        Friend Property Width As Integer

        Public ReadOnly Property Caption As String
            Get
                Return Item.Caption
            End Get
        End Property
    End Class

    Public Class BarCheckItemLink
        Inherits BarItemLink
        Friend Sub New(item As BarItem, beginGroup As Boolean)
            MyBase.New(item, beginGroup)
        End Sub
    End Class

    ''' <summary>The links of a bar or menu; a link added after the bars are built is shown at once.</summary>
    Public Class BarItemLinkCollection
        Implements IEnumerable
        Private ReadOnly m_Links As New List(Of BarItemLink)
        Friend Event LinkAdded(link As BarItemLink)

        Public ReadOnly Property Count As Integer
            Get
                Return m_Links.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As BarItemLink
            Get
                Return m_Links(index)
            End Get
        End Property

        Public Function Add(item As BarItem) As BarItemLink
            Return Add(item, False)
        End Function

        Public Function Add(item As BarItem, beginGroup As Boolean) As BarItemLink
            Dim link As BarItemLink = If(TypeOf item Is BarCheckItem, New BarCheckItemLink(item, beginGroup), New BarItemLink(item, beginGroup))
            m_Links.Add(link)
            RaiseEvent LinkAdded(link)
            Return link
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Links.GetEnumerator()
        End Function
    End Class

    ''' <summary>How the designer lists a link: adding one adds the link to the owner's ItemLinks.</summary>
    Public Class LinkPersistInfo
        Public Sub New(item As BarItem)
            Me.Item = item
        End Sub
        Public Sub New(item As BarItem, beginGroup As Boolean)
            Me.Item = item
            Me.BeginGroup = beginGroup
        End Sub
        Public Sub New(userDefines As BarLinkUserDefines, item As BarItem, keyTip As String, beginGroup As Boolean, visible As Boolean, mostRecentlyUsed As Boolean, width As Integer)
            Me.Item = item
            Me.BeginGroup = beginGroup
            If (userDefines And BarLinkUserDefines.Width) <> 0 Then Me.Width = width
        End Sub
        Public ReadOnly Property Item As BarItem
        Public ReadOnly Property BeginGroup As Boolean
        Friend ReadOnly Property Width As Integer
    End Class

    Public Class LinksInfo
        Private ReadOnly m_Links As BarItemLinkCollection
        Friend Sub New(links As BarItemLinkCollection)
            m_Links = links
        End Sub
        Public Sub Add(info As LinkPersistInfo)
            m_Links.Add(info.Item, info.BeginGroup).Width = info.Width
        End Sub
        Public Sub AddRange(infos As LinkPersistInfo())
            For Each info As LinkPersistInfo In infos
                Add(info)
            Next
        End Sub
    End Class

    Public MustInherit Class BarItem
        Inherits Component
        Private m_Caption As String = ""
        Private m_Enabled As Boolean = True
        Private m_Visibility As BarItemVisibility = BarItemVisibility.Always
        Private m_Hint As String = ""
        Private m_SuperTip As DevExpress.Utils.SuperToolTip
        Private m_Manager As BarManager
        Friend ReadOnly ToolItems As New List(Of ToolStripItem)
        Public Event ItemClick As ItemClickEventHandler
        Public Event ItemDoubleClick As ItemClickEventHandler
        Public Property Name As String = ""
        Public Property Id As Integer
        Public Property ImageIndex As Integer = -1
        Public Property ImageIndexDisabled As Integer = -1
        Public Property LargeImageIndex As Integer = -1
        Public Property LargeImageIndexDisabled As Integer = -1
        Public Property PaintStyle As BarItemPaintStyle = BarItemPaintStyle.Standard
        Public Property Alignment As BarItemLinkAlignment = BarItemLinkAlignment.Default
        Public Property ItemShortcut As BarShortcut
        Public Property RibbonStyle As Ribbon.RibbonItemStyles = Ribbon.RibbonItemStyles.Default

        Protected Sub New()
        End Sub
        Protected Sub New(manager As BarManager, caption As String)
            m_Caption = caption
            Me.Manager = manager
        End Sub

        ''' <summary>The manager whose bars show the item; setting it lists the item in the manager's Items.</summary>
        Friend Property Manager As BarManager
            Get
                Return m_Manager
            End Get
            Set(value As BarManager)
                m_Manager = value
                If value IsNot Nothing AndAlso Not value.Items.Contains(Me) Then value.Items.Add(Me)
            End Set
        End Property

        Public Property Caption As String
            Get
                Return m_Caption
            End Get
            Set(value As String)
                m_Caption = value
                For Each t As ToolStripItem In ToolItems
                    If TypeOf t Is ToolStripButton OrElse TypeOf t Is ToolStripMenuItem OrElse TypeOf t Is ToolStripDropDownItem OrElse TypeOf t Is ToolStripLabel Then t.Text = value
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

        Public Property Visibility As BarItemVisibility
            Get
                Return m_Visibility
            End Get
            Set(value As BarItemVisibility)
                m_Visibility = value
                For Each t As ToolStripItem In ToolItems
                    t.Visible = (value <> BarItemVisibility.Never)
                Next
            End Set
        End Property

        Public Property Hint As String
            Get
                Return m_Hint
            End Get
            Set(value As String)
                m_Hint = value
                For Each t As ToolStripItem In ToolItems
                    t.ToolTipText = TipText
                Next
            End Set
        End Property

        Public Property SuperTip As DevExpress.Utils.SuperToolTip
            Get
                Return m_SuperTip
            End Get
            Set(value As DevExpress.Utils.SuperToolTip)
                m_SuperTip = value
                Hint = m_Hint
            End Set
        End Property

        Private ReadOnly Property TipText As String
            Get
                If m_SuperTip IsNot Nothing AndAlso m_SuperTip.ToString() <> "" Then Return m_SuperTip.ToString()
                Return m_Hint
            End Get
        End Property

        Public Sub PerformClick()
            OnClick(Nothing)
        End Sub

        ''' <summary>Raises ItemClick on the item, then on its manager.</summary>
        Friend Overridable Sub OnClick(link As BarItemLink)
            Dim e As New ItemClickEventArgs(Me, link)
            RaiseEvent ItemClick(Me, e)
            If m_Manager IsNot Nothing Then m_Manager.OnItemClick(e)
        End Sub

        Friend Sub OnDoubleClick(link As BarItemLink)
            RaiseEvent ItemDoubleClick(Me, New ItemClickEventArgs(Me, link))
        End Sub

        Friend MustOverride Function MakeToolItem(images As ImageList) As ToolStripItem

        ''' <summary>The item as a drop-down entry; by default the same as on a bar.</summary>
        Friend Overridable Function MakeMenuItem(images As ImageList) As ToolStripItem
            Return MakeToolItem(images)
        End Function

        ''' <summary>Makes the item's tool item for a link, on a bar or in a menu, and keeps it in step with the item.</summary>
        Friend Function CreateToolItem(link As BarItemLink, images As ImageList, inMenu As Boolean) As ToolStripItem
            Dim t As ToolStripItem = If(inMenu, MakeMenuItem(images), MakeToolItem(images))
            t.Tag = link
            t.Enabled = m_Enabled
            t.Visible = (m_Visibility <> BarItemVisibility.Never)
            t.ToolTipText = TipText
            If Alignment = BarItemLinkAlignment.Right Then t.Alignment = ToolStripItemAlignment.Right
            If images IsNot Nothing AndAlso ImageIndex >= 0 AndAlso ImageIndex < images.Images.Count AndAlso t.Image Is Nothing AndAlso
               (inMenu OrElse PaintStyle <> BarItemPaintStyle.Caption) Then t.Image = images.Images(ImageIndex)
            If Not inMenu AndAlso t.Image IsNot Nothing AndAlso PaintStyle = BarItemPaintStyle.CaptionInMenu Then t.DisplayStyle = ToolStripItemDisplayStyle.Image
            If link IsNot Nothing AndAlso link.Width > 0 Then t.Width = link.Width
            Dim mi As ToolStripMenuItem = TryCast(t, ToolStripMenuItem)
            If mi IsNot Nothing AndAlso ItemShortcut IsNot Nothing Then mi.ShortcutKeys = ItemShortcut.Key
            AddHandler t.MouseEnter, Sub() If m_Manager IsNot Nothing Then m_Manager.OnHighlightedLinkChanged(TryCast(t.Tag, BarItemLink))
            AddHandler t.DoubleClick, Sub() OnDoubleClick(TryCast(t.Tag, BarItemLink))
            ToolItems.Add(t)
            Return t
        End Function
    End Class

    ''' <summary>A button that shows a pressed state on a bar (a checked entry in a menu).</summary>
    Public MustInherit Class BarBaseButtonItem
        Inherits BarItem
        Private m_Pressed As Boolean

        Protected Sub New()
        End Sub
        Protected Sub New(manager As BarManager, caption As String)
            MyBase.New(manager, caption)
        End Sub

        Public Property Down As Boolean
            Get
                Return Pressed
            End Get
            Set(value As Boolean)
                Pressed = value
            End Set
        End Property

        Friend Property Pressed As Boolean
            Get
                Return m_Pressed
            End Get
            Set(value As Boolean)
                m_Pressed = value
                For Each t As ToolStripItem In ToolItems
                    Dim b As ToolStripButton = TryCast(t, ToolStripButton)
                    If b IsNot Nothing Then b.Checked = value
                    Dim m As ToolStripMenuItem = TryCast(t, ToolStripMenuItem)
                    If m IsNot Nothing Then m.Checked = value
                Next
            End Set
        End Property

        Friend Overrides Function MakeToolItem(images As ImageList) As ToolStripItem
            Dim b As New ToolStripButton(Caption) With {.Checked = m_Pressed}
            AddHandler b.Click, Sub() OnClick(TryCast(b.Tag, BarItemLink))
            Return b
        End Function

        Friend Overrides Function MakeMenuItem(images As ImageList) As ToolStripItem
            Dim m As New ToolStripMenuItem(Caption) With {.Checked = m_Pressed}
            AddHandler m.Click, Sub() OnClick(TryCast(m.Tag, BarItemLink))
            Return m
        End Function
    End Class

    Public Class BarButtonItem
        Inherits BarBaseButtonItem
        Public Sub New()
        End Sub
        Public Sub New(manager As BarManager, caption As String)
            MyBase.New(manager, caption)
        End Sub
        ''' <summary>Check: the button stays down after a click and comes up on the next.</summary>
        Public Property ButtonStyle As BarButtonStyle = BarButtonStyle.Default


        Friend Overrides Sub OnClick(link As BarItemLink)
            If ButtonStyle = BarButtonStyle.Check Then Down = Not Down
            MyBase.OnClick(link)
        End Sub
    End Class

    ''' <summary>A button that toggles Checked on each click and raises CheckedChanged before ItemClick.</summary>
    Public Class BarCheckItem
        Inherits BarBaseButtonItem
        Public Event CheckedChanged As ItemClickEventHandler

        Public Sub New()
        End Sub
        Public Sub New(manager As BarManager)
            MyBase.New(manager, "")
        End Sub

        Public Property Checked As Boolean
            Get
                Return Pressed
            End Get
            Set(value As Boolean)
                If value = Pressed Then Return
                Pressed = value
                RaiseEvent CheckedChanged(Me, New ItemClickEventArgs(Me))
            End Set
        End Property

        Friend Overrides Sub OnClick(link As BarItemLink)
            Checked = Not Checked
            MyBase.OnClick(link)
        End Sub
    End Class

    ''' <summary>A caption on a bar (a status text) in its appearance's font and colours.</summary>
    Public Class BarStaticItem
        Inherits BarItem
        Public Property TextAlignment As StringAlignment = StringAlignment.Near
        Public Property LeftIndent As Integer
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject

        Friend Overrides Function MakeToolItem(images As ImageList) As ToolStripItem
            Dim l As New ToolStripLabel(Caption)
            If Appearance.Font IsNot Nothing Then l.Font = Appearance.Font
            If Appearance.ForeColor <> Color.Empty Then l.ForeColor = Appearance.ForeColor
            If LeftIndent > 0 Then l.Margin = New Padding(LeftIndent, l.Margin.Top, l.Margin.Right, l.Margin.Bottom)
            Return l
        End Function
    End Class

    ''' <summary>An item that holds links of other items and shows them as a drop-down.</summary>
    Public MustInherit Class BarCustomContainerItem
        Inherits BarItem
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
        Public ReadOnly Property LinksPersistInfo As LinksInfo

        Protected Sub New()
            LinksPersistInfo = New LinksInfo(ItemLinks)
            AddHandler ItemLinks.LinkAdded, AddressOf LinkAdded
        End Sub
        Protected Sub New(manager As BarManager, caption As String)
            MyBase.New(manager, caption)
            LinksPersistInfo = New LinksInfo(ItemLinks)
            AddHandler ItemLinks.LinkAdded, AddressOf LinkAdded
        End Sub

        Private Sub LinkAdded(link As BarItemLink)
            For Each t As ToolStripItem In ToolItems
                Dim d As ToolStripDropDownItem = TryCast(t, ToolStripDropDownItem)
                If d IsNot Nothing Then AddEntry(d.DropDownItems, link, ImagesOf(d))
            Next
        End Sub

        Private Shared Function ImagesOf(d As ToolStripItem) As ImageList
            Return If(d.Owner Is Nothing, Nothing, d.Owner.ImageList)
        End Function

        Friend Shared Sub AddEntry(items As ToolStripItemCollection, link As BarItemLink, images As ImageList)
            If link.BeginGroup AndAlso items.Count > 0 Then items.Add(New ToolStripSeparator)
            items.Add(link.Item.CreateToolItem(link, images, True))
        End Sub

        Private Function Fill(d As ToolStripDropDownItem, images As ImageList) As ToolStripItem
            d.DropDown.ImageList = images
            For Each link As BarItemLink In ItemLinks
                AddEntry(d.DropDownItems, link, images)
            Next
            Return d
        End Function

        Friend Overrides Function MakeToolItem(images As ImageList) As ToolStripItem
            Return Fill(New ToolStripDropDownButton(Caption), images)
        End Function

        Friend Overrides Function MakeMenuItem(images As ImageList) As ToolStripItem
            Return Fill(New ToolStripMenuItem(Caption), images)
        End Function
    End Class

    Public Class BarSubItem
        Inherits BarCustomContainerItem
        Public Sub New()
        End Sub
        Public Sub New(manager As BarManager, caption As String)
            MyBase.New(manager, caption)
        End Sub
    End Class

    Public Class BarEditItem
        Inherits BarItem
        Private m_EditValue As Object
        Private m_Setting As Boolean
        Public Event EditValueChanged As EventHandler
        Public Property Edit As RepositoryItem
        Public Property Width As Integer = 100
        Public Property EditHeight As Integer = -1

        Public Property EditValue As Object
            Get
                Return m_EditValue
            End Get
            Set(value As Object)
                If Object.Equals(value, m_EditValue) Then Return
                m_EditValue = value
                ShowValue()
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>Puts EditValue into the tool items.</summary>
        Private Sub ShowValue()
            m_Setting = True
            Try
                For Each t As ToolStripItem In ToolItems
                    Dim pb As ToolStripProgressBar = TryCast(t, ToolStripProgressBar)
                    Dim host As ToolStripControlHost = TryCast(t, ToolStripControlHost)
                    If pb IsNot Nothing Then
                        pb.Value = Math.Max(pb.Minimum, Math.Min(pb.Maximum, CInt(Val(m_EditValue & ""))))
                    ElseIf host IsNot Nothing AndAlso TypeOf host.Control Is TrackBar Then
                        Dim tb As TrackBar = DirectCast(host.Control, TrackBar)
                        tb.Value = Math.Max(tb.Minimum, Math.Min(tb.Maximum, CInt(Val(m_EditValue & ""))))
                    Else
                        t.Text = m_EditValue & ""
                    End If
                Next
            Finally
                m_Setting = False
            End Try
        End Sub

        ''' <summary>The user's change: the repository item may refuse it (EditValueChanging, which puts the value back),
        ''' then it is kept.</summary>
        Private Sub UserChanged(value As Object)
            If m_Setting Then Return
            If Edit IsNot Nothing AndAlso Not Edit.RaiseChanging(Me, m_EditValue, value) Then
                ShowValue()
                Return
            End If
            EditValue = value
            If Edit IsNot Nothing Then Edit.RaiseEditValueChanged(Me)
        End Sub

        Friend Overrides Function MakeToolItem(images As ImageList) As ToolStripItem
            Dim t As ToolStripItem
            If TypeOf Edit Is RepositoryItemProgressBar Then
                t = New ToolStripProgressBar With {.Maximum = DirectCast(Edit, RepositoryItemProgressBar).Maximum}
            ElseIf TypeOf Edit Is RepositoryItemTrackBar Then
                Dim rt As RepositoryItemTrackBar = DirectCast(Edit, RepositoryItemTrackBar)
                Dim tb As New TrackBar With {.Minimum = rt.Minimum, .Maximum = rt.Maximum, .LargeChange = rt.LargeChange,
                    .SmallChange = rt.SmallChange, .TickFrequency = rt.TickFrequency, .TickStyle = rt.TickStyle, .AutoSize = False}
                If EditHeight > 0 Then tb.Height = EditHeight
                tb.Value = Math.Max(tb.Minimum, Math.Min(tb.Maximum, CInt(Val(m_EditValue & ""))))
                AddHandler tb.ValueChanged, Sub() UserChanged(tb.Value)
                t = New ToolStripControlHost(tb)
            ElseIf TypeOf Edit Is RepositoryItemComboBox OrElse TypeOf Edit Is RepositoryItemLookUpEdit Then
                Dim cb As New ToolStripComboBox
                Dim rc As RepositoryItemComboBox = TryCast(Edit, RepositoryItemComboBox)
                If rc IsNot Nothing AndAlso rc.TextEditStyle <> DevExpress.XtraEditors.Controls.TextEditStyles.Standard Then cb.DropDownStyle = ComboBoxStyle.DropDownList
                Dim fill As Action = Sub()
                                         cb.Items.Clear()
                                         For Each o As Object In Edit.ListItems()
                                             cb.Items.Add(o)
                                         Next
                                     End Sub
                fill()
                AddHandler cb.DropDown, Sub() fill()
                cb.Text = m_EditValue & ""
                ' The repository item's handlers get the in-place editor, a ComboBoxEdit holding the choice, as sender.
                AddHandler cb.SelectedIndexChanged, Sub()
                                                        UserChanged(cb.SelectedItem)
                                                        Edit.RaiseSelectedIndexChanged(New DevExpress.XtraEditors.ComboBoxEdit With {.EditValue = cb.SelectedItem})
                                                    End Sub
                t = cb
            Else
                Dim tx As New ToolStripTextBox With {.Text = m_EditValue & ""}
                AddHandler tx.TextChanged, Sub() UserChanged(tx.Text)
                t = tx
            End If
            t.AutoSize = False
            t.Width = Width
            Return t
        End Function
    End Class

    Public Class BarOptions
        Public Property AllowRename As Boolean
        Public Property MultiLine As Boolean
        Public Property UseWholeRow As Boolean
        Public Property AllowQuickCustomization As Boolean = True
        Public Property DisableClose As Boolean
        Public Property DisableCustomization As Boolean
        Public Property DrawDragBorder As Boolean = True
    End Class

    Public Class Bar
        Private m_DockStyle As BarDockStyle = BarDockStyle.Top
        Private m_Visible As Boolean = True
        Friend Strip As ToolStrip
        Public Event DockChanged As EventHandler

        Public Sub New()
            LinksPersistInfo = New LinksInfo(ItemLinks)
            AddHandler ItemLinks.LinkAdded, AddressOf LinkAdded
        End Sub
        Public Sub New(manager As BarManager)
            Me.New()
            manager.Bars.Add(Me)
        End Sub
        Public Property BarName As String = ""
        Public Property Text As String = ""
        Public Property DockCol As Integer
        Public Property DockRow As Integer
        Public Property FloatLocation As Point
        Public Property CanDockStyle As BarCanDockStyle = BarCanDockStyle.All
        Public Property BarItemHorzIndent As Integer
        Public ReadOnly Property OptionsBar As New BarOptions
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
        Public ReadOnly Property LinksPersistInfo As LinksInfo
        Public ReadOnly Property Appearance As New DevExpress.Utils.AppearanceObject

        Public Property DockStyle As BarDockStyle
            Get
                Return m_DockStyle
            End Get
            Set(value As BarDockStyle)
                If value = m_DockStyle Then Return
                m_DockStyle = value
                RaiseEvent DockChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                If Strip IsNot Nothing Then Strip.Visible = value
            End Set
        End Property

        Private Sub LinkAdded(link As BarItemLink)
            If Strip Is Nothing Then Return
            If link.BeginGroup Then Strip.Items.Add(New ToolStripSeparator)
            Strip.Items.Add(link.Item.CreateToolItem(link, Strip.ImageList, False))
        End Sub
    End Class

    Public Class BarDockControl
        Inherits Panel
        Public Sub New()
            AutoSize = True
            AutoSizeMode = Windows.Forms.AutoSizeMode.GrowOnly
        End Sub
    End Class

    ''' <summary>Holds the bars and items of a form; EndInit builds the bars.</summary>
    Public Class BarManager
        Inherits Component
        Implements ISupportInitialize
        Private m_Built As Boolean
        Public Event ItemClick As ItemClickEventHandler
        Public Event HighlightedLinkChanged As HighlightedLinkChangedEventHandler
        Public Event CloseButtonClick As EventHandler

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
        Public Property LargeImages As Object
        Public Property MainMenu As Bar
        Public Property StatusBar As Bar
        Public Property MaxItemId As Integer

        Friend ReadOnly Property ImageList As ImageList
            Get
                Return DevExpress.Utils.ImageCollection.ToImageList(Images)
            End Get
        End Property

        Friend Sub OnItemClick(e As ItemClickEventArgs)
            RaiseEvent ItemClick(Me, e)
        End Sub

        Friend Sub OnHighlightedLinkChanged(link As BarItemLink)
            RaiseEvent HighlightedLinkChanged(Me, New HighlightedLinkChangedEventArgs(link))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>Builds the bars: each one a ToolStrip in the dock control on its side, ordered by DockRow.</summary>
        Public Sub EndInit() Implements ISupportInitialize.EndInit
            If m_Built OrElse Form Is Nothing Then Return
            m_Built = True
            For Each it As BarItem In Items
                If it.Manager Is Nothing Then it.Manager = Me
            Next
            Dim il As ImageList = ImageList
            Dim ordered As New List(Of Bar)(Bars)
            ordered.Sort(Function(a, b) b.DockRow.CompareTo(a.DockRow))
            For Each bar As Bar In ordered
                Dim ts As ToolStrip = If(bar Is MainMenu, New MenuStrip, If(bar Is StatusBar, New StatusStrip, New ToolStrip))
                ts.Text = bar.Text
                ts.GripStyle = ToolStripGripStyle.Hidden
                ' A bar stays on its own form: Mono merges an MDI child's menu strip into the parent's when the child is
                ' maximized and throws taking it back, as its edit and static items are no menu items.
                ts.AllowMerge = False
                ts.ImageList = il
                ts.Visible = bar.Visible
                bar.Strip = ts
                For Each link As BarItemLink In bar.ItemLinks
                    If link.BeginGroup AndAlso ts.Items.Count > 0 Then ts.Items.Add(New ToolStripSeparator)
                    ts.Items.Add(link.Item.CreateToolItem(link, il, False))
                Next
                Dim side As DockStyle = CType([Enum].Parse(GetType(DockStyle), If(bar.DockStyle = BarDockStyle.Standalone OrElse bar.DockStyle = BarDockStyle.None, "Top", bar.DockStyle.ToString())), DockStyle)
                ts.Dock = side
                Dim host As Control = Form
                For Each dc As BarDockControl In DockControls
                    If dc.Dock = side Then host = dc
                Next
                host.Controls.Add(ts)
            Next
            Dim xf As DevExpress.XtraEditors.XtraForm = TryCast(Form, DevExpress.XtraEditors.XtraForm)
            If xf IsNot Nothing Then xf.BarManagers.Add(Me)
        End Sub

        ''' <summary>Runs the enabled, visible item whose shortcut the keys are (the form asks before its own key
        ''' handling, so the key goes no further).</summary>
        Friend Function RunShortcut(keys As Keys) As Boolean
            For Each it As BarItem In Items
                If it.ItemShortcut IsNot Nothing AndAlso it.ItemShortcut.Key = keys AndAlso it.Enabled AndAlso it.Visibility <> BarItemVisibility.Never Then
                    it.PerformClick()
                    Return True
                End If
            Next
            Return False
        End Function
    End Class

    ''' <summary>A context menu of item links, shown by a drop-down button that names it.</summary>
    Public Class PopupMenu
        Inherits Component
        Implements ISupportInitialize
        Private m_Menu As ContextMenuStrip
        Public ReadOnly Property ItemLinks As New BarItemLinkCollection
        Public Property Name As String = ""

        Public Sub New()
            AddHandler ItemLinks.LinkAdded, Sub(link) If m_Menu IsNot Nothing Then BarCustomContainerItem.AddEntry(m_Menu.Items, link, Nothing)
        End Sub
        Public Sub New(container As IContainer)
            Me.New()
            container.Add(Me)
        End Sub

        ''' <summary>The menu, made on first use and kept in step with ItemLinks.</summary>
        Friend Function Menu() As ContextMenuStrip
            If m_Menu Is Nothing Then
                m_Menu = New ContextMenuStrip
                For Each link As BarItemLink In ItemLinks
                    BarCustomContainerItem.AddEntry(m_Menu.Items, link, Nothing)
                Next
            End If
            Return m_Menu
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraBars.Ribbon
    <Flags>
    Public Enum RibbonItemStyles
        [Default] = 0
        Large = 1
    End Enum
End Namespace
