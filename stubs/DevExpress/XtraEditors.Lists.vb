' Stand-in for the DevExpress.XtraEditors list, memo, picture, spin, radio, progress and panel editors (no registry
' serves DevExpress): each derives from the nearest Windows Forms control and holds and returns what the code puts in it.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors
    Public Enum HighlightStyle
        [Default]
        Standard
        Skinned
    End Enum

    Public Enum HotTrackSelectMode
        SelectItemOnHotTrack
        SelectItemOnClick
        SelectItemOnHotTrackEx
    End Enum

    Public Class ListBoxDrawItemEventArgs
        Inherits EventArgs
        Public Sub New(item As Object, index As Integer, appearance As AppearanceObject)
            Me.Item = item
            Me.Index = index
            Me.Appearance = appearance
        End Sub
        Public ReadOnly Property Item As Object
        Public ReadOnly Property Index As Integer
        Public ReadOnly Property Appearance As AppearanceObject
    End Class

    Public Delegate Sub ListBoxDrawItemEventHandler(sender As Object, e As ListBoxDrawItemEventArgs)

    ''' <summary>A list box; a DrawItem handler may set each item's colours and font through e.Appearance.</summary>
    Public Class ListBoxControl
        Inherits ListBox
        Implements ISupportInitialize
        Public Shadows Event DrawItem As ListBoxDrawItemEventHandler
        Public ReadOnly Property Appearance As New AppearanceObject
        Public Property HighlightedItemStyle As HighlightStyle = HighlightStyle.Default
        Public Property HotTrackSelectMode As HotTrackSelectMode = HotTrackSelectMode.SelectItemOnClick

        Public Sub New()
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub

        ''' <summary>The selected item's value: in a list filled with items (no data source), the item itself.</summary>
        Public Shadows Property SelectedValue As Object
            Get
                Return If(DataSource Is Nothing, SelectedItem, MyBase.SelectedValue)
            End Get
            Set(value As Object)
                If DataSource Is Nothing Then SelectedItem = value Else MyBase.SelectedValue = value
            End Set
        End Property

        ''' <summary>With a DrawItem handler the list draws its own items.</summary>
        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            If DrawItemEvent IsNot Nothing Then DrawMode = DrawMode.OwnerDrawFixed
            MyBase.OnHandleCreated(e)
        End Sub

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index < 0 OrElse e.Index >= Items.Count Then Return
            Dim selected As Boolean = (e.State And DrawItemState.Selected) = DrawItemState.Selected
            Dim ap As New AppearanceObject With {.Font = e.Font, .ForeColor = e.ForeColor}
            RaiseEvent DrawItem(Me, New ListBoxDrawItemEventArgs(Items(e.Index), e.Index, ap))
            TextRenderer.DrawText(e.Graphics, GetItemText(Items(e.Index)), ap.Font, e.Bounds, If(selected, e.ForeColor, ap.ForeColor), TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            e.DrawFocusRectangle()
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public ReadOnly Property ItemCount As Integer
            Get
                Return Items.Count
            End Get
        End Property

        ''' <summary>The editors' border styles: no border, or the list box's own.</summary>
        Public Shadows Property BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles
            Get
                Return m_BorderStyle
            End Get
            Set(value As DevExpress.XtraEditors.Controls.BorderStyles)
                m_BorderStyle = value
                MyBase.BorderStyle = If(value = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.Fixed3D)
            End Set
        End Property
        Private m_BorderStyle As DevExpress.XtraEditors.Controls.BorderStyles = DevExpress.XtraEditors.Controls.BorderStyles.Default

        Public Property SortOrder As System.Windows.Forms.SortOrder
            Get
                Return If(Sorted, System.Windows.Forms.SortOrder.Ascending, System.Windows.Forms.SortOrder.None)
            End Get
            Set(value As System.Windows.Forms.SortOrder)
                Sorted = (value <> System.Windows.Forms.SortOrder.None)
            End Set
        End Property
    End Class

    ''' <summary>Items are ImageListBoxItem objects; each is drawn with its image from ImageList.</summary>
    Public Class ImageListBoxControl
        Inherits ListBox
        Implements ISupportInitialize
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
        Public Shadows ReadOnly Property Items As New ImageListBoxItemCollection(Me)
        ''' <summary>An ImageList or an ImageCollection.</summary>
        Public Property ImageList As Object
        Public Property HighlightedItemStyle As HighlightStyle = HighlightStyle.Default
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return m_BorderStyle
            End Get
            Set(value As BorderStyles)
                m_BorderStyle = value
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.Fixed3D)
            End Set
        End Property
        Private m_BorderStyle As BorderStyles = BorderStyles.Default

        Public Sub New()
            DrawMode = DrawMode.OwnerDrawFixed
        End Sub

        Friend ReadOnly Property BaseItems As ListBox.ObjectCollection
            Get
                Return MyBase.Items
            End Get
        End Property

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index < 0 OrElse e.Index >= MyBase.Items.Count Then Return
            Dim it As ImageListBoxItem = TryCast(MyBase.Items(e.Index), ImageListBoxItem)
            Dim left As Integer = e.Bounds.Left + 2
            Dim il As ImageList = ImageCollection.ToImageList(ImageList)
            If it IsNot Nothing AndAlso il IsNot Nothing AndAlso it.ImageIndex >= 0 AndAlso it.ImageIndex < il.Images.Count Then
                e.Graphics.DrawImage(il.Images(it.ImageIndex), left, e.Bounds.Top + (e.Bounds.Height - il.ImageSize.Height) \ 2)
                left += il.ImageSize.Width + 4
            End If
            TextRenderer.DrawText(e.Graphics, MyBase.Items(e.Index).ToString(), e.Font, New Rectangle(left, e.Bounds.Top, e.Bounds.Right - left, e.Bounds.Height), e.ForeColor, TextFormatFlags.VerticalCenter)
            e.DrawFocusRectangle()
        End Sub
    End Class

    Public Class MemoEdit
        Inherits TextBox
        Public ReadOnly Property Properties As RepositoryItemMemoEdit
        Public Event EditValueChanged As EventHandler

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            RaiseEvent EditValueChanged(Me, e)
            If Properties IsNot Nothing Then Properties.RaiseEditValueChanged(Me)
        End Sub

        Public Sub New()
            Multiline = True
            Properties = New RepositoryItemMemoEdit(Me)
        End Sub

        Public Property EditValue As Object
            Get
                Return Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing, "", value.ToString())
            End Set
        End Property
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize
        Public ReadOnly Property Appearance As New AppearanceObject
        Public ReadOnly Property LookAndFeel As New DevExpress.LookAndFeel.UserLookAndFeel

        Public Sub New()
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return m_BorderStyle
            End Get
            Set(value As BorderStyles)
                m_BorderStyle = value
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property
        Private m_BorderStyle As BorderStyles = BorderStyles.Default
    End Class

    ''' <summary>Shows the image held in EditValue.</summary>
    Public Class PictureEdit
        Inherits PictureBox
        Public ReadOnly Property Properties As New RepositoryItemPictureEdit
        Public Property SuperTip As SuperToolTip

        Public Sub New()
            SizeMode = PictureBoxSizeMode.CenterImage
        End Sub

        Public Property EditValue As Object
            Get
                Return Image
            End Get
            Set(value As Object)
                Image = TryCast(value, Image)
            End Set
        End Property
    End Class

    Public Class ProgressBarControl
        Inherits ProgressBar
        Public ReadOnly Property Properties As New RepositoryItemProgressBar
        Public Property ShowToolTips As Boolean

        Public Property Position As Integer
            Get
                Return Value
            End Get
            Set(v As Integer)
                Value = Math.Max(Minimum, Math.Min(Maximum, v))
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return Value
            End Get
            Set(v As Object)
                If v IsNot Nothing AndAlso IsNumeric(v) Then Position = CInt(v)
            End Set
        End Property
    End Class

    ''' <summary>One radio button a RadioGroupItem; EditValue is the Value of the checked item.</summary>
    Public Class RadioGroup
        Inherits Panel
        Public Event SelectedIndexChanged As EventHandler
        Public ReadOnly Property Properties As RepositoryItemRadioGroup
        Private m_SelectedIndex As Integer = -1
        Private m_PendingValue As Object
        Private m_Building As Boolean

        Public Sub New()
            Properties = New RepositoryItemRadioGroup(Me, AddressOf BuildButtons)
        End Sub

        Private Sub BuildButtons()
            Controls.Clear()
            Dim cols As Integer = Math.Max(1, Properties.Columns)
            Dim colWidth As Integer = Math.Max(1, (Width - 8) \ cols)
            For i As Integer = 0 To Properties.Items.Count - 1
                Dim idx As Integer = i
                Dim rb As New RadioButton With {.Text = Properties.Items(i).Description, .Left = 4 + (i Mod cols) * colWidth, .Top = 2 + (i \ cols) * 22, .AutoSize = True, .Tag = i}
                AddHandler rb.CheckedChanged, Sub(s, e) If rb.Checked Then SelectedIndex = idx
                Controls.Add(rb)
            Next
            ' the new buttons show the value given before them; adding items raises no SelectedIndexChanged
            m_Building = True
            If m_PendingValue IsNot Nothing Then EditValue = m_PendingValue
            m_Building = False
        End Sub

        Public Property SelectedIndex As Integer
            Get
                Return m_SelectedIndex
            End Get
            Set(value As Integer)
                If value = m_SelectedIndex Then Return
                m_SelectedIndex = value
                For Each rb As RadioButton In Controls
                    rb.Checked = (CInt(rb.Tag) = value)
                Next
                If Not m_Building Then RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property EditValue As Object
            Get
                If m_SelectedIndex < 0 OrElse m_SelectedIndex >= Properties.Items.Count Then Return m_PendingValue
                Return Properties.Items(m_SelectedIndex).Value
            End Get
            Set(value As Object)
                m_PendingValue = value
                For i As Integer = 0 To Properties.Items.Count - 1
                    If Object.Equals(Properties.Items(i).Value, value) Then SelectedIndex = i
                Next
            End Set
        End Property
    End Class

    Public Class SpinEdit
        Inherits NumericUpDown
        Public ReadOnly Property Properties As RepositoryItemSpinEdit

        Public Sub New()
            Properties = New RepositoryItemSpinEdit(Me)
        End Sub

        Public Property EditValue As Object
            Get
                Return Value
            End Get
            Set(v As Object)
                If v IsNot Nothing AndAlso IsNumeric(v) Then Value = Math.Max(Minimum, Math.Min(Maximum, CDec(v)))
            End Set
        End Property
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Class ImageListBoxItem
        Public Sub New(value As Object, imageIndex As Integer)
            Me.Value = value
            Me.ImageIndex = imageIndex
        End Sub
        Public Property Value As Object
        Public Property ImageIndex As Integer

        Public Overrides Function ToString() As String
            Return If(Value Is Nothing, "", Value.ToString())
        End Function
    End Class

    Public Class ImageListBoxItemCollection
        Private ReadOnly m_Owner As ImageListBoxControl
        Friend Sub New(owner As ImageListBoxControl)
            m_Owner = owner
        End Sub
        Public Sub Add(value As Object, imageIndex As Integer)
            m_Owner.BaseItems.Add(New ImageListBoxItem(value, imageIndex))
        End Sub
        Public Sub AddRange(items() As ImageListBoxItem)
            m_Owner.BaseItems.AddRange(items)
        End Sub
        Public Sub Clear()
            m_Owner.BaseItems.Clear()
        End Sub
        Public Sub Remove(item As Object)
            m_Owner.BaseItems.Remove(item)
        End Sub
        Public ReadOnly Property Count As Integer
            Get
                Return m_Owner.BaseItems.Count
            End Get
        End Property
        Default Public ReadOnly Property Item(index As Integer) As ImageListBoxItem
            Get
                Return CType(m_Owner.BaseItems(index), ImageListBoxItem)
            End Get
        End Property
    End Class

    Public Class RadioGroupItem
        Public Sub New(value As Object, description As String)
            Me.Value = value
            Me.Description = description
        End Sub
        Public Property Value As Object
        Public Property Description As String
    End Class

    Public Class RadioGroupItemCollection
        Inherits List(Of RadioGroupItem)
        Private ReadOnly m_Changed As Action
        Friend Sub New(changed As Action)
            m_Changed = changed
        End Sub
        Public Shadows Sub AddRange(items() As RadioGroupItem)
            MyBase.AddRange(items)
            If m_Changed IsNot Nothing Then m_Changed()
        End Sub
    End Class

    Public Class ButtonPressedEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub ButtonPressedEventHandler(sender As Object, e As ButtonPressedEventArgs)

    Public Class SpinEventArgs
        Inherits EventArgs
        Public Property Handled As Boolean
    End Class

    Public Delegate Sub SpinEventHandler(sender As Object, e As SpinEventArgs)

    Public Enum DateEditCalendarViewType
        MonthInfo
        YearInfo
        YearsGroupInfo
        CenturyInfo
    End Enum
End Namespace

Namespace DevExpress.XtraEditors.Repository
    Public Class RepositoryItemMemoEdit
        Inherits RepositoryItemTextEdit

        Public Sub New()
        End Sub
        Friend Sub New(owner As TextBox)
            MyBase.New(owner)
        End Sub

        Public Property AcceptsTab As Boolean
            Get
                Return m_Owner IsNot Nothing AndAlso m_Owner.AcceptsTab
            End Get
            Set(value As Boolean)
                If m_Owner IsNot Nothing Then m_Owner.AcceptsTab = value
            End Set
        End Property

        Public Property ScrollBars As ScrollBars
            Get
                Return If(m_Owner Is Nothing, ScrollBars.None, m_Owner.ScrollBars)
            End Get
            Set(value As ScrollBars)
                If m_Owner IsNot Nothing Then m_Owner.ScrollBars = value
            End Set
        End Property

        Public Property WordWrap As Boolean
            Get
                Return m_Owner Is Nothing OrElse m_Owner.WordWrap
            End Get
            Set(value As Boolean)
                If m_Owner IsNot Nothing Then m_Owner.WordWrap = value
            End Set
        End Property
    End Class

    Public Class RepositoryItemPictureEdit
        Inherits RepositoryItem
        Public Property NullText As String = ""
    End Class

    Public Class RepositoryItemRadioGroup
        Inherits RepositoryItem
        Private ReadOnly m_Changed As Action
        Private m_Columns As Integer
        Public ReadOnly Property Items As RadioGroupItemCollection
        Public Sub New()
            Items = New RadioGroupItemCollection(Nothing)
        End Sub
        Friend Sub New(owner As Control, changed As Action)
            MyBase.New(owner)
            m_Changed = changed
            Items = New RadioGroupItemCollection(changed)
        End Sub

        ''' <summary>How many buttons stand side by side (0: one a row).</summary>
        Public Property Columns As Integer
            Get
                Return m_Columns
            End Get
            Set(value As Integer)
                m_Columns = value
                If m_Changed IsNot Nothing Then m_Changed()
            End Set
        End Property

        Public Property Enabled As Boolean
            Get
                Return OwnerControl Is Nothing OrElse OwnerControl.Enabled
            End Get
            Set(value As Boolean)
                If OwnerControl IsNot Nothing Then OwnerControl.Enabled = value
            End Set
        End Property
    End Class

    Public Class RepositoryItemSpinEdit
        Inherits RepositoryItem
        Private ReadOnly m_Owner As NumericUpDown
        Public Sub New()
        End Sub
        Friend Sub New(owner As NumericUpDown)
            m_Owner = owner
        End Sub
        Public Property MaxValue As Decimal
            Get
                Return If(m_Owner Is Nothing, 0D, m_Owner.Maximum)
            End Get
            Set(value As Decimal)
                If m_Owner IsNot Nothing Then m_Owner.Maximum = value
            End Set
        End Property
        Public Property MinValue As Decimal
            Get
                Return If(m_Owner Is Nothing, 0D, m_Owner.Minimum)
            End Get
            Set(value As Decimal)
                If m_Owner IsNot Nothing Then m_Owner.Minimum = value
            End Set
        End Property
    End Class

    ''' <summary>A grid cell editor with buttons (the grid's cells are plain text cells, so ButtonClick and ButtonPressed are
    ''' not raised).</summary>
    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItem
        Public Event ButtonClick As ButtonPressedEventHandler
        Public Event ButtonPressed As ButtonPressedEventHandler
    End Class

    ''' <summary>A grid cell calculator editor (the grid's cells are plain text cells, so Spin is not raised).</summary>
    Public Class RepositoryItemCalcEdit
        Inherits RepositoryItem
        Public Event Spin As SpinEventHandler
    End Class
End Namespace
