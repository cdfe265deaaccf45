' Stand-in for the DevExpress.XtraEditors colour, track bar, look-up, image combo, button, drop-down button, popup
' container, split container and scrollable editors (no registry serves DevExpress): each derives from the nearest
' Windows Forms control, holds and returns its EditValue and raises EditValueChanged.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors
    ''' <summary>Shows its colour; a click opens a colour dialog. EditValue is the Color.</summary>
    Public Class ColorEdit
        Inherits Button
        Private m_Color As Color = Color.Empty
        Public Event EditValueChanged As EventHandler
        Public ReadOnly Property Properties As New RepositoryItemColorEdit

        Public Sub New()
            FlatStyle = FlatStyle.Flat
        End Sub

        Public Property Color As Color
            Get
                Return m_Color
            End Get
            Set(value As Color)
                If value = m_Color Then Return
                m_Color = value
                BackColor = If(value = Color.Empty, SystemColors.Window, value)
                Text = If(value = Color.Empty, "", ColorTranslator.ToHtml(value))
                RaiseEvent EditValueChanged(Me, EventArgs.Empty)
                Properties.RaiseEditValueChanged(Me)
            End Set
        End Property

        Public Property EditValue As Object
            Get
                Return m_Color
            End Get
            Set(value As Object)
                Color = If(TypeOf value Is Color, DirectCast(value, Color), Color.Empty)
            End Set
        End Property

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            Using dlg As New ColorDialog With {.Color = m_Color, .FullOpen = True}
                If dlg.ShowDialog(FindForm()) = DialogResult.OK Then Color = dlg.Color
            End Using
        End Sub
    End Class

    ''' <summary>A track bar; EditValue is its Value.</summary>
    Public Class ZoomTrackBarControl
        Inherits TrackBar
        Public Event EditValueChanged As EventHandler
        Public ReadOnly Property Properties As RepositoryItemZoomTrackBar

        Public Sub New()
            Properties = New RepositoryItemZoomTrackBar(Me)
        End Sub

        Public Property EditValue As Object
            Get
                Return Value
            End Get
            Set(v As Object)
                If v IsNot Nothing AndAlso IsNumeric(v) Then Value = Math.Max(Minimum, Math.Min(Maximum, CInt(v)))
            End Set
        End Property

        Protected Overrides Sub OnValueChanged(e As EventArgs)
            MyBase.OnValueChanged(e)
            RaiseEvent EditValueChanged(Me, e)
        End Sub
    End Class

    ''' <summary>The panel a popup container editor drops down.</summary>
    Public Class PopupContainerControl
        Inherits Panel
        ''' <summary>The editor whose popup shows this panel now, or Nothing.</summary>
        Public ReadOnly Property OwnerEdit As PopupBaseEdit
    End Class

    ''' <summary>A text editor with a popup; the base holds no popup of its own, so ClosePopup and CancelPopup have nothing to close.</summary>
    Public Class PopupBaseEdit
        Inherits TextEdit
        Public Overridable Sub ClosePopup()
        End Sub

        Public Overridable Sub CancelPopup()
        End Sub
    End Class

    ''' <summary>A text box with buttons; a click on one raises ButtonClick.</summary>
    Public Class ButtonEdit
        Inherits TextEdit
        Public Event ButtonClick As ButtonPressedEventHandler
        Private ReadOnly m_Button As New Button With {.Text = "...", .Dock = DockStyle.Right, .Width = 22, .Cursor = Cursors.Default}

        Public Sub New()
            Controls.Add(m_Button)
            AddHandler m_Button.Click, Sub() RaiseEvent ButtonClick(Me, New ButtonPressedEventArgs)
        End Sub
    End Class

    ''' <summary>Its drop-down control (a bar popup menu) opens below it on a click.</summary>
    Public Class DropDownButton
        Inherits SimpleButton
        Public Property DropDownControl As DevExpress.XtraBars.PopupMenu
        Public Property MenuManager As Object

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            If DropDownControl IsNot Nothing Then DropDownControl.Menu().Show(Me, New Point(0, Height))
        End Sub
    End Class

    ''' <summary>A drop-down list of ImageComboBoxItems drawn with their images; EditValue is the chosen item's Value.</summary>
    Public Class ImageComboBoxEdit
        Inherits ComboBox
        Public ReadOnly Property Properties As RepositoryItemImageComboBox

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            DrawMode = DrawMode.OwnerDrawFixed
            Properties = New RepositoryItemImageComboBox(AddressOf Fill)
        End Sub

        Private Sub Fill()
            Items.Clear()
            For Each it As ImageComboBoxItem In Properties.Items
                Items.Add(it)
            Next
        End Sub

        Public Property EditValue As Object
            Get
                Dim it As ImageComboBoxItem = TryCast(SelectedItem, ImageComboBoxItem)
                Return If(it Is Nothing, Nothing, it.Value)
            End Get
            Set(value As Object)
                SelectedItem = Properties.Items.GetItem(value)
            End Set
        End Property

        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            e.DrawBackground()
            If e.Index < 0 Then Return
            Dim it As ImageComboBoxItem = DirectCast(Items(e.Index), ImageComboBoxItem)
            Dim images As ImageList = ImageCollection.ToImageList(Properties.SmallImages)
            Dim left As Integer = e.Bounds.Left + 2
            If images IsNot Nothing AndAlso it.ImageIndex >= 0 AndAlso it.ImageIndex < images.Images.Count Then
                e.Graphics.DrawImage(images.Images(it.ImageIndex), left, e.Bounds.Top)
                left += images.ImageSize.Width + 2
            End If
            TextRenderer.DrawText(e.Graphics, it.Description, e.Font, New Point(left, e.Bounds.Top), e.ForeColor)
        End Sub
    End Class

    ''' <summary>A drop-down list of the DataSource's rows, showing DisplayMember; EditValue is the ValueMember.</summary>
    Public Class LookUpEdit
        Inherits ComboBox
        Public ReadOnly Property Properties As RepositoryItemLookUpEdit

        Public Sub New()
            DropDownStyle = ComboBoxStyle.DropDownList
            Properties = New RepositoryItemLookUpEdit
        End Sub

        Public Property EditValue As Object
            Get
                Return If(String.IsNullOrEmpty(ValueMember), SelectedItem, SelectedValue)
            End Get
            Set(value As Object)
                If String.IsNullOrEmpty(ValueMember) Then SelectedItem = value Else SelectedValue = value
            End Set
        End Property
    End Class

    ''' <summary>Two panels with a splitter.</summary>
    Public Class SplitContainerControl
        Inherits SplitContainer
        Public Property SplitterPosition As Integer
            Get
                Return SplitterDistance
            End Get
            Set(value As Integer)
                SplitterDistance = value
            End Set
        End Property
    End Class

    ''' <summary>A panel that scrolls when its content is larger than it.</summary>
    Public Class XtraScrollableControl
        Inherits Panel
        Public ReadOnly Property Appearance As New AppearanceObject

        Public Sub New()
            AutoScroll = True
            AddHandler Appearance.Changed, Sub() Appearance.ApplyTo(Me)
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum ShowDropDown
        Never
        SingleClick
        DoubleClick
    End Enum

    Public Class QueryResultValueEventArgs
        Inherits EventArgs
        Public Property Value As Object
    End Class

    Public Delegate Sub QueryResultValueEventHandler(sender As Object, e As QueryResultValueEventArgs)

    Public Class LookUpColumnInfo
        Public Sub New(fieldName As String)
            Me.FieldName = fieldName
        End Sub
        Public Property FieldName As String
    End Class

    Public Class LookUpColumnInfoCollection
        Inherits List(Of LookUpColumnInfo)
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    Public Enum ScrollThumbStyle
        Rectangle
        ArrowDownRight
    End Enum

    Public Class RepositoryItemColorEdit
        Inherits RepositoryItem
    End Class

    ''' <summary>Track bar settings; those of an editor's own Properties act on the editor.</summary>
    Public Class RepositoryItemTrackBar
        Inherits RepositoryItem
        Protected ReadOnly m_Owner As TrackBar
        Private ReadOnly m_Own As New TrackBar With {.Maximum = 10}
        Public Property AutoSize As Boolean = True
        Public Property ScrollThumbStyle As ScrollThumbStyle = ScrollThumbStyle.Rectangle

        Public Sub New()
        End Sub
        Friend Sub New(owner As TrackBar)
            MyBase.New(owner)
            m_Owner = owner
        End Sub

        Private ReadOnly Property Bar As TrackBar
            Get
                Return If(m_Owner, m_Own)
            End Get
        End Property

        Public Property Minimum As Integer
            Get
                Return Bar.Minimum
            End Get
            Set(value As Integer)
                Bar.Minimum = value
            End Set
        End Property
        Public Property Maximum As Integer
            Get
                Return Bar.Maximum
            End Get
            Set(value As Integer)
                Bar.Maximum = value
            End Set
        End Property
        Public Property LargeChange As Integer
            Get
                Return Bar.LargeChange
            End Get
            Set(value As Integer)
                Bar.LargeChange = value
            End Set
        End Property
        Public Property SmallChange As Integer
            Get
                Return Bar.SmallChange
            End Get
            Set(value As Integer)
                Bar.SmallChange = value
            End Set
        End Property
        Public Property TickFrequency As Integer
            Get
                Return Bar.TickFrequency
            End Get
            Set(value As Integer)
                Bar.TickFrequency = value
            End Set
        End Property
        Public Property TickStyle As TickStyle
            Get
                Return Bar.TickStyle
            End Get
            Set(value As TickStyle)
                Bar.TickStyle = value
            End Set
        End Property
    End Class

    Public Class RepositoryItemZoomTrackBar
        Inherits RepositoryItemTrackBar
        Public Sub New()
        End Sub
        Friend Sub New(owner As TrackBar)
            MyBase.New(owner)
        End Sub
    End Class

    Public Class RepositoryItemLookUpEdit
        Inherits RepositoryItem
        Public ReadOnly Property Columns As New LookUpColumnInfoCollection
        Public Property ShowFooter As Boolean = True
        Public Property ShowHeader As Boolean = True
        Public Property DropDownRows As Integer = 7
        Public Property HideSelection As Boolean = True
        Public Property PopupWidth As Integer
    End Class

    ''' <summary>A cell editor that drops down its PopupControl (the cells here are plain text cells, so it is not
    ''' dropped down and QueryPopUp and QueryResultValue are not raised).</summary>
    Public Class RepositoryItemPopupContainerEdit
        Inherits RepositoryItemButtonEdit
        Public Event QueryPopUp As CancelEventHandler
        Public Event QueryResultValue As QueryResultValueEventHandler
        Public Property PopupControl As DevExpress.XtraEditors.PopupContainerControl
        Public Property PopupFormSize As Size
        Public Property PopupFormMinSize As Size
        Public Property ShowDropDown As ShowDropDown = ShowDropDown.SingleClick
        Public Property ShowPopupShadow As Boolean = True
        Public Property CloseUpKey As KeyShortcut
        Public Property TextEditStyle As TextEditStyles = TextEditStyles.Standard
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Mask
    Public Enum MaskType
        None
        Numeric
    End Enum

    Public Class MaskProperties
        Public Property MaskType As MaskType = MaskType.None
        Public Property UseMaskAsDisplayFormat As Boolean
    End Class
End Namespace
